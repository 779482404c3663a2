' Holds the record classes for several lists of an element file: a lottery, two unnamed lists,
' title attributes, a single special-definition record, and four esper records. Each Read pulls
' one record's fields from the file's shared BinaryReader in a fixed order. Write emits the same
' fields in the same order through the shared BinaryWriter, after noting the starting stream
' offset in _position. Values the code gives no name are appended to UnknownIntegers or
' UnknownFloats as they are read and written back by index, so Read and Write of a class must
' change together. Clone copies an instance field by field, appends the copy to ElementList and
' returns it; the Esper and SpecialDefinition layouts also depend on Version.
Option Strict On

Namespace Element

''' <summary>
''' Lottery record: after the common item header come two type values, sixteen fixed-width name and
''' icon pairs, 144 unnamed integers, then the price and trade fields shared with the other item
''' records.
''' </summary>
Class Lottery : Inherits ElementItem
    ''' <summary>
    ''' Companion value to _LotteryType2. The LotteryType setter keeps it at 3 for SlotMachine and 0
    ''' otherwise, but Read loads it straight from the file, so a file can hold other pairings,
    ''' which Write reproduces unchanged.
    ''' </summary>
    Public _LotteryType1 As Integer
    ''' <summary>
    ''' Filled from the file by a cast with no range check, so numbers other than 0 and 1 survive
    ''' and are written back as read.
    ''' </summary>
    Public _LotteryType2 As LotteryTypes
    Enum LotteryTypes As Integer
        SlotMachine = 0
        Roulette = 1
    End Enum
    ''' <summary>
    ''' Holds sixteen entries after Read or Clone; Write and Clone index 0 to 15 and fail with an
    ''' index or null error if the array is shorter or has empty slots.
    ''' </summary>
    Private _Items() As Item
    ''' <summary>
    ''' One lottery slot: a name stored in a 16-character field and an icon path ID.
    ''' </summary>
    Class Item
        Private _Name As String
        Private _IconPathID As Integer
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                ' Every assignment passes through FixString, including the character array Read
                ' supplies.
                _Name = FixString(value)
            End Set
        End Property
        Public Property IconPathID() As Integer
            Get
                Return _IconPathID
            End Get
            Set(ByVal value As Integer)
                _IconPathID = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Tags the instance with ListType.Lottery; the data fields keep their defaults until Read or
    ''' Clone fills them.
    ''' </summary>
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Lottery
    End Sub
    ''' <summary>
    ''' Builds a new Lottery on the same ElementFile with every field copied. The sixteen slots get
    ''' fresh Item objects, so editing the copy's slots leaves the source untouched. The copy keeps
    ''' the source's ID and is appended to ElementList before it is returned.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewL As New Lottery(ElementFile)
        NewL.ID = ID
        NewL.Name = Name
        NewL.DropPathID = DropPathID
        NewL.IconPathID = IconPathID
        NewL._LotteryType1 = _LotteryType1
        NewL._LotteryType2 = _LotteryType2
        ' ReDim through the property stores a new 16-element array, indices 0 to 15, in the copy.
        ReDim NewL.Items(15)
        For i As Integer = 1 To 16
            Dim NewI As New Item()
            NewI.Name = Items(i - 1).Name
            NewI.IconPathID = Items(i - 1).IconPathID
            NewL.Items(i - 1) = NewI
        Next

        NewL.SellPrice = SellPrice
        NewL.BuyPrice = BuyPrice
        NewL.StackAmount = StackAmount
        NewL.TradeBehavior = TradeBehavior
        ' A new list rather than the same reference, so later edits to either element's unnamed
        ' values stay separate.
        NewL.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewL)
        Return NewL
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    ''' <summary>
    ''' Consumes one record in file order: ID, a 32-character name, drop and icon path IDs, both
    ''' type values, 16 items of 16 characters plus an integer, 144 unnamed integers, then price,
    ''' stack and trade fields. ReadChars counts characters, so the byte width of each text field
    ''' depends on the reader's encoding.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        _LotteryType1 = BinaryReader.ReadInt32()
        _LotteryType2 = CType(BinaryReader.ReadInt32(), LotteryTypes)
        ' ReDim on the property assigns a fresh array through the setter, so the loop below can
        ' fill _Items directly.
        ReDim Items(15)
        For i As Integer = 1 To 16
            Dim L As New Item()
            ' The item name width of 16 must match the WriteString width in Write.
            L.Name = BinaryReader.ReadChars(16)
            L.IconPathID = BinaryReader.ReadInt32()
            _Items(i - 1) = L
        Next
        ' Values are appended, not replaced, so Read expects UnknownIntegers to start empty; Write
        ' takes entries 0 to 143 for this block.
        For i As Integer = 1 To 144
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        Next
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    ''' <summary>
    ''' Mirrors Read field for field. A field added to one must be added to the other at the same
    ''' position, or every later record in the file shifts.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        ' Stores the offset where this record begins, before any of its bytes are written.
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        BinaryWriter.Write(_LotteryType1)
        BinaryWriter.Write(CType(_LotteryType2, Integer))
        For i As Integer = 1 To 16
            WriteString(BinaryWriter, 16, Items(i - 1).Name)
            BinaryWriter.Write(Items(i - 1).IconPathID)
        Next
        ' Writes exactly 144 entries even if the list holds more; a list of fewer than 144 raises
        ' an index error.
        For i As Integer = 1 To 144
            BinaryWriter.Write(UnknownIntegers(i - 1))
        Next
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
    ''' <summary>
    ''' The getter reports only _LotteryType2. The setter also rewrites the companion value: setting
    ''' SlotMachine stores 0 and 3, setting Roulette stores 1 and 0.
    ''' </summary>
    Public Property LotteryType() As LotteryTypes
        Get
            Return _LotteryType2
        End Get
        Set(ByVal value As LotteryTypes)
            If value = LotteryTypes.SlotMachine Then
                _LotteryType2 = value
                _LotteryType1 = 3
            Else
                _LotteryType2 = value
                _LotteryType1 = 0
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Editor attribute makes a property grid open FixedCollectionEditor for this array instead
    ''' of the default collection editor.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Items() As Item()
        Get
            Return _Items
        End Get
        Set(ByVal value As Item())
            _Items = value
        End Set
    End Property
End Class
''' <summary>
''' Item record with only the shared header and trade fields: ID, a 32-character name, drop and icon
''' path IDs, sell and buy price, stack amount and trade behavior.
''' </summary>
Class UnknownList19 : Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList19
    End Sub
    ''' <summary>
    ''' Copies all eight stored fields; there is no unnamed list to copy, because Read keeps none
    ''' for this record.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewViewList As New UnknownList19(ElementFile)
        NewViewList.ID = ID
        NewViewList.Name = Name
        NewViewList.DropPathID = DropPathID
        NewViewList.IconPathID = IconPathID
        NewViewList.SellPrice = SellPrice
        NewViewList.BuyPrice = BuyPrice
        NewViewList.StackAmount = StackAmount
        NewViewList.TradeBehavior = Me.TradeBehavior

        ElementList.Add(NewViewList)
        Return NewViewList
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    ''' <summary>
    ''' The read order is the file layout, and Write below keeps the same order.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        ' Cast with no range check, so an unlisted value is kept and written back as read.
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
End Class
''' <summary>
''' Derives from Element rather than ElementItem, so it has no path, price or trade fields. Its
''' record is an ID, a 32-character name, Title, AddedAttribute and two unnamed integers.
''' </summary>
Class TitleAttribute : Inherits Element
    Private _Title As Integer
    Private _AddedAttribute As Integer
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.TitleAttribute
    End Sub
    ''' <summary>
    ''' The copy keeps the source's ID, gets its own copy of the unnamed integers, and is added to
    ''' ElementList.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewElement As New TitleAttribute(ElementFile)
        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.Title = Title
        NewElement.AddedAttribute = AddedAttribute
        NewElement.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewElement)
        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        Title = BinaryReader.ReadInt32()
        AddedAttribute = BinaryReader.ReadInt32()
        ' The two trailing integers become entries 0 and 1 of UnknownIntegers, which Write emits
        ' in that order.
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownIntegers.Add(BinaryReader.ReadInt32())
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(Title)
        BinaryWriter.Write(AddedAttribute)
        ' Needs at least two entries, which Read provides.
        BinaryWriter.Write(UnknownIntegers(0))
        BinaryWriter.Write(UnknownIntegers(1))

    End Sub
    Public Property Title() As Integer
        Get
            Return _Title
        End Get
        Set(ByVal value As Integer)
            _Title = value
        End Set
    End Property
    ''' <summary>
    ''' The ListValidate attribute names the AddedAttribute list, and ListValidateEditor is set as
    ''' the property grid editor. The stored value itself is a plain integer that is not checked
    ''' here.
    ''' </summary>
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> <System.ComponentModel.Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property AddedAttribute() As Integer
        Get
            Return _AddedAttribute
        End Get
        Set(ByVal value As Integer)
            _AddedAttribute = value
        End Set
    End Property
End Class
''' <summary>
''' Record of named item IDs and prices with unnamed values interleaved between them; it can be
''' neither cloned nor deleted.
''' </summary>
Class SpecialDefinition : Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.SpecialDefinition
    End Sub
    ''' <summary>
    ''' Shows a message box and returns Nothing without touching ElementList, so callers of Clone
    ''' must allow for a missing result.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        MsgBox("This item cannot be cloned.")
        Return Nothing
    End Function
    ''' <summary>
    ''' The only record in this file that reports it may not be deleted.
    ''' </summary>
    Friend Overrides Function CanDelete() As Boolean
        Return False
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    ''' <summary>
    ''' Unnamed values are appended as they occur, so the UnknownIntegers indices follow file order.
    ''' Entry 0 comes after the name, 1 and 2 after UsedPortalCharm, 3 and 4 after EsperCleanseItem,
    ''' 5 and 6 after MajorDecomposeOrbItem, and 7 and 8 only when Version is 130 or more. The
    ''' single float after entry 0 is UnknownFloats(0).
    ''' </summary>
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownFloats.Add(BinaryReader.ReadSingle())
        DroppedMoneyItem = BinaryReader.ReadInt32()
        WorldChatItem = BinaryReader.ReadInt32()
        DestroyingItem = BinaryReader.ReadInt32()
        UsedPortalCharm = BinaryReader.ReadInt32()
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        EsperCleanseItem = BinaryReader.ReadInt32()
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        SiegeStoneOffenseItem = BinaryReader.ReadInt32()
        SiegeStoneDefenseItem = BinaryReader.ReadInt32()
        PetTamePrice = BinaryReader.ReadInt32()
        PetReleasePrice = BinaryReader.ReadInt32()
        PetTrainPrice = BinaryReader.ReadInt32()
        PetRenamePrice = BinaryReader.ReadInt32()
        SiegeStatueNPCMale = BinaryReader.ReadInt32()
        SiegeStatueNPCFemale = BinaryReader.ReadInt32()
        MountTrainingItem = BinaryReader.ReadInt32()
        LockGearPrice = BinaryReader.ReadInt32()
        UnlockGearPrice = BinaryReader.ReadInt32()
        GearUnlockItem = BinaryReader.ReadInt32()
        LockedItem = BinaryReader.ReadInt32()
        BrokenItem = BinaryReader.ReadInt32()
        RepairingItem = BinaryReader.ReadInt32()
        BloodbondItem = BinaryReader.ReadInt32()
        SoulRestorePrice = BinaryReader.ReadInt32()
        MinorDecomposeOrbItem = BinaryReader.ReadInt32()
        MajorDecomposeOrbItem = BinaryReader.ReadInt32()
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        MakeoverItem = BinaryReader.ReadInt32()
        ' From Version 130 two more integers end the record; below 130 the list holds seven
        ' entries.
        If Version >= 130 Then
            UnknownIntegers.Add(BinaryReader.ReadInt32())
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        End If
    End Sub
    ''' <summary>
    ''' Uses the same index map as Read. The Version test must match Read's, so that the two extra
    ''' integers are written only when they were read.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(UnknownIntegers(0))
        BinaryWriter.Write(UnknownFloats(0))
        BinaryWriter.Write(DroppedMoneyItem)
        BinaryWriter.Write(WorldChatItem)
        BinaryWriter.Write(DestroyingItem)
        BinaryWriter.Write(UsedPortalCharm)
        BinaryWriter.Write(UnknownIntegers(1))
        BinaryWriter.Write(UnknownIntegers(2))
        BinaryWriter.Write(EsperCleanseItem)
        BinaryWriter.Write(UnknownIntegers(3))
        BinaryWriter.Write(UnknownIntegers(4))
        BinaryWriter.Write(SiegeStoneOffenseItem)
        BinaryWriter.Write(SiegeStoneDefenseItem)
        BinaryWriter.Write(PetTamePrice)
        BinaryWriter.Write(PetReleasePrice)
        BinaryWriter.Write(PetTrainPrice)
        BinaryWriter.Write(PetRenamePrice)
        BinaryWriter.Write(SiegeStatueNPCMale)
        BinaryWriter.Write(SiegeStatueNPCFemale)
        BinaryWriter.Write(MountTrainingItem)
        BinaryWriter.Write(LockGearPrice)
        BinaryWriter.Write(UnlockGearPrice)
        BinaryWriter.Write(GearUnlockItem)
        BinaryWriter.Write(LockedItem)
        BinaryWriter.Write(BrokenItem)
        BinaryWriter.Write(RepairingItem)
        BinaryWriter.Write(BloodbondItem)
        BinaryWriter.Write(SoulRestorePrice)
        BinaryWriter.Write(MinorDecomposeOrbItem)
        BinaryWriter.Write(MajorDecomposeOrbItem)
        BinaryWriter.Write(UnknownIntegers(5))
        BinaryWriter.Write(UnknownIntegers(6))
        BinaryWriter.Write(MakeoverItem)
        ' At Version 130 or above, Write needs entries 7 and 8; a list holding only seven entries
        ' raises an index error here.
        If Version >= 130 Then
            BinaryWriter.Write(UnknownIntegers(7))
            BinaryWriter.Write(UnknownIntegers(8))
        End If
    End Sub
    ''' <summary>
    ''' The declaration order of these fields, like that of the properties, has no bearing on the
    ''' file layout, which Read and Write alone define.
    ''' </summary>
    Private _DroppedMoneyItem As Integer
    Private _WorldChatItem As Integer
    Private _DestroyingItem As Integer
    Private _UsedPortalCharm As Integer
    Private _EsperCleanseItem As Integer
    Private _SiegeStoneOffenseItem As Integer
    Private _SiegeStoneDefenseItem As Integer
    Private _PetTamePrice As Integer
    Private _PetReleasePrice As Integer
    Private _PetTrainPrice As Integer
    Private _PetRenamePrice As Integer
    Private _SiegeStatueNPCMale As Integer
    Private _SiegeStatueNPCFemale As Integer
    Private _MountTrainingItem As Integer
    Private _LockGearPrice As Integer
    Private _UnlockGearPrice As Integer
    Private _GearUnlockItem As Integer
    Private _LockedItem As Integer
    Private _BrokenItem As Integer
    Private _RepairingItem As Integer
    Private _BloodbondItem As Integer
    Private _SoulRestorePrice As Integer
    Private _MinorDecomposeOrbItem As Integer
    Private _MajorDecomposeOrbItem As Integer
    Private _MakeoverItem As Integer
    Public Property DroppedMoneyItem() As Integer
        Get
            Return _DroppedMoneyItem
        End Get
        Set(ByVal value As Integer)
            _DroppedMoneyItem = value
        End Set
    End Property
    Public Property WorldChatItem() As Integer
        Get
            Return _WorldChatItem
        End Get
        Set(ByVal value As Integer)
            _WorldChatItem = value
        End Set
    End Property
    Public Property DestroyingItem() As Integer
        Get
            Return _DestroyingItem
        End Get
        Set(ByVal value As Integer)
            _DestroyingItem = value
        End Set
    End Property
    Public Property UsedPortalCharm() As Integer
        Get
            Return _UsedPortalCharm
        End Get
        Set(ByVal value As Integer)
            _UsedPortalCharm = value
        End Set
    End Property
    Public Property EsperCleanseItem() As Integer
        Get
            Return _EsperCleanseItem
        End Get
        Set(ByVal value As Integer)
            _EsperCleanseItem = value
        End Set
    End Property
    Public Property SiegeStoneOffenseItem() As Integer
        Get
            Return _SiegeStoneOffenseItem
        End Get
        Set(ByVal value As Integer)
            _SiegeStoneOffenseItem = value
        End Set
    End Property
    Public Property SiegeStoneDefenseItem() As Integer
        Get
            Return _SiegeStoneDefenseItem
        End Get
        Set(ByVal value As Integer)
            _SiegeStoneDefenseItem = value
        End Set
    End Property
    Public Property PetTamePrice() As Integer
        Get
            Return _PetTamePrice
        End Get
        Set(ByVal value As Integer)
            _PetTamePrice = value
        End Set
    End Property
    Public Property PetReleasePrice() As Integer
        Get
            Return _PetReleasePrice
        End Get
        Set(ByVal value As Integer)
            _PetReleasePrice = value
        End Set
    End Property
    Public Property PetTrainPrice() As Integer
        Get
            Return _PetTrainPrice
        End Get
        Set(ByVal value As Integer)
            _PetTrainPrice = value
        End Set
    End Property
    Public Property PetRenamePrice() As Integer
        Get
            Return _PetRenamePrice
        End Get
        Set(ByVal value As Integer)
            _PetRenamePrice = value
        End Set
    End Property
    Public Property SiegeStatueNPCMale() As Integer
        Get
            Return _SiegeStatueNPCMale
        End Get
        Set(ByVal value As Integer)
            _SiegeStatueNPCMale = value
        End Set
    End Property
    Public Property SiegeStatueNPCFemale() As Integer
        Get
            Return _SiegeStatueNPCFemale
        End Get
        Set(ByVal value As Integer)
            _SiegeStatueNPCFemale = value
        End Set
    End Property
    Public Property MountTrainingItem() As Integer
        Get
            Return _MountTrainingItem
        End Get
        Set(ByVal value As Integer)
            _MountTrainingItem = value
        End Set
    End Property
    ''' <summary>
    ''' Declared before LockGearPrice, but the file stores LockGearPrice first, as Read and Write
    ''' show.
    ''' </summary>
    Public Property UnlockGearPrice() As Integer
        Get
            Return _UnlockGearPrice
        End Get
        Set(ByVal value As Integer)
            _UnlockGearPrice = value
        End Set
    End Property
    Public Property LockGearPrice() As Integer
        Get
            Return _LockGearPrice
        End Get
        Set(ByVal value As Integer)
            _LockGearPrice = value
        End Set
    End Property
    Public Property GearUnlockItem() As Integer
        Get
            Return _GearUnlockItem
        End Get
        Set(ByVal value As Integer)
            _GearUnlockItem = value
        End Set
    End Property
    Public Property LockedItem() As Integer
        Get
            Return _LockedItem
        End Get
        Set(ByVal value As Integer)
            _LockedItem = value
        End Set
    End Property
    Public Property BrokenItem() As Integer
        Get
            Return _BrokenItem
        End Get
        Set(ByVal value As Integer)
            _BrokenItem = value
        End Set
    End Property
    Public Property RepairingItem() As Integer
        Get
            Return _RepairingItem
        End Get
        Set(ByVal value As Integer)
            _RepairingItem = value
        End Set
    End Property
    Public Property BloodbondItem() As Integer
        Get
            Return _BloodbondItem
        End Get
        Set(ByVal value As Integer)
            _BloodbondItem = value
        End Set
    End Property
    Public Property SoulRestorePrice() As Integer
        Get
            Return _SoulRestorePrice
        End Get
        Set(ByVal value As Integer)
            _SoulRestorePrice = value
        End Set
    End Property
    Public Property MinorDecomposeOrbItem() As Integer
        Get
            Return _MinorDecomposeOrbItem
        End Get
        Set(ByVal value As Integer)
            _MinorDecomposeOrbItem = value
        End Set
    End Property
    Public Property MajorDecomposeOrbItem() As Integer
        Get
            Return _MajorDecomposeOrbItem
        End Get
        Set(ByVal value As Integer)
            _MajorDecomposeOrbItem = value
        End Set
    End Property
    Public Property MakeoverItem() As Integer
        Get
            Return _MakeoverItem
        End Get
        Set(ByVal value As Integer)
            _MakeoverItem = value
        End Set
    End Property
End Class
''' <summary>
''' Record of an ID, a 32-character name and 137 unnamed integers.
''' </summary>
Class UnknownList20 : Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList20
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewL As New UnknownList20(ElementFile)
        NewL.ID = ID
        NewL.Name = Name
        NewL.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewL)
        Return NewL
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        ' All 137 values land in UnknownIntegers at indices 0 to 136, which Write emits in the
        ' same order.
        For i As Integer = 1 To 137
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)
        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        ' Needs at least 137 entries; any extra entries are not written.
        For i As Integer = 1 To 137
            BinaryWriter.Write(UnknownIntegers(i - 1))
        Next
    End Sub
End Class
''' <summary>
''' Item record whose layout depends on Version. From 123 it carries four more unnamed integers
''' after Type and a RequiredRace value after the four faction slots.
''' </summary>
Class Esper : Inherits ElementItem
    ''' <summary>
    ''' Four view path IDs held as public fields and stored in the file right after Name, in this
    ''' order.
    ''' </summary>
    Public View1PathID As Integer
    Public View2PathID As Integer
    Public View3PathID As Integer
    Public View4PathID As Integer
    Private _Type As String
    Private _RequiredLevel As Integer
    ''' <summary>
    ''' The faction fields are stored as Integer and exposed as Factions through casts in their
    ''' properties.
    ''' </summary>
    Private _RequiredFaction As Integer
    Private _RequiredLastFaction As Integer
    Private _RequiredLastLastFaction As Integer
    Private _RequiredLastLastLastFaction As Integer
    ''' <summary>
    ''' Read leaves this at its default of 0 when Version is below 123, because the value is not in
    ''' the file then and Write does not emit it either.
    ''' </summary>
    Private _RequiredRace As Integer
    Private _RequiredTier As Integer
    Private _IsFlightEsper As YesNo
    Private _BaseFlightSpeed As Single
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Esper
    End Sub
    ''' <summary>
    ''' The copy keeps the source's ID and gets new lists for both unnamed floats and integers, so
    ''' their positional layout carries over intact.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewE As New Esper(ElementFile)
        NewE.ID = ID
        NewE.Name = Name
        NewE.View1PathID = View1PathID
        NewE.View2PathID = View2PathID
        NewE.View3PathID = View3PathID
        NewE.View4PathID = View4PathID
        NewE.DropPathID = DropPathID
        NewE.IconPathID = IconPathID
        NewE.Type = Type
        NewE.RequiredLevel = RequiredLevel
        NewE.RequiredFaction = RequiredFaction
        NewE.RequiredLastFaction = RequiredLastFaction
        NewE.RequiredLastLastFaction = RequiredLastLastFaction
        NewE.RequiredLastLastLastFaction = RequiredLastLastLastFaction
        NewE.RequiredTier = RequiredTier
        NewE.RequiredRace = RequiredRace
        NewE.IsFlightEsper = IsFlightEsper
        NewE.BaseFlightSpeed = BaseFlightSpeed
        NewE.SellPrice = SellPrice
        NewE.BuyPrice = BuyPrice
        NewE.StackAmount = StackAmount
        NewE.TradeBehavior = TradeBehavior
        NewE.UnknownFloats = New List(Of Single)(UnknownFloats)
        NewE.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewE)
        Return NewE
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    ''' <summary>
    ''' UnknownIntegers collects 17 integers below Version 123 and 21 from 123, and UnknownFloats
    ''' collects four singles. Write depends on these exact counts and positions.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        View1PathID = BinaryReader.ReadInt32()
        View2PathID = BinaryReader.ReadInt32()
        View3PathID = BinaryReader.ReadInt32()
        View4PathID = BinaryReader.ReadInt32()
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        ' A 16-character field, matched by width 16 in Write.
        Type = BinaryReader.ReadChars(16)
        ' These become UnknownIntegers 0 to 6.
        For i As Integer = 1 To 7
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        Next
        ' Indices 7 to 10 when present.
        If Version >= 123 Then
            For i As Integer = 1 To 4
                UnknownIntegers.Add(BinaryReader.ReadInt32())
            Next
        End If
        RequiredLevel = BinaryReader.ReadInt32()
        ' The file integer is cast to Factions and then converted back to Integer by the property
        ' setter for storage.
        RequiredFaction = CType(BinaryReader.ReadInt32(), Factions)
        RequiredLastFaction = CType(BinaryReader.ReadInt32(), Factions)
        RequiredLastLastFaction = CType(BinaryReader.ReadInt32(), Factions)
        RequiredLastLastLastFaction = CType(BinaryReader.ReadInt32(), Factions)
        If Version >= 123 Then
            RequiredRace = CType(BinaryReader.ReadInt32(), Race)
        End If
        RequiredTier = BinaryReader.ReadInt32()
        ' Indices 7 to 11 below Version 123, or 11 to 15 from 123.
        For i As Integer = 1 To 5
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        Next
        ' UnknownFloats 0 to 2.
        For i As Integer = 1 To 3
            UnknownFloats.Add(BinaryReader.ReadSingle())
        Next
        ' Indices 12 to 14 below Version 123, or 16 to 18 from 123.
        For i As Integer = 1 To 3
            UnknownIntegers.Add(BinaryReader.ReadInt32())
        Next
        IsFlightEsper = CType(BinaryReader.ReadInt32(), YesNo)
        BaseFlightSpeed = BinaryReader.ReadSingle()
        ' Index 15 or 19, followed by UnknownFloats(3) and then index 16 or 20.
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        UnknownFloats.Add(BinaryReader.ReadSingle())
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    ''' <summary>
    ''' Must emit exactly what Read consumed under the same Version; if the two disagree, the
    ''' integer positions no longer line up.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(View1PathID)
        BinaryWriter.Write(View2PathID)
        BinaryWriter.Write(View3PathID)
        BinaryWriter.Write(View4PathID)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        WriteString(BinaryWriter, 16, Type)
        ' Unknown integers 0 to 6 sit between Type and RequiredLevel, in the order Read appended
        ' them.
        ' From version 123 four more follow, and the indices of the later ones move up by o.
        Dim o As Integer = If(Version >= 123, 4, 0)
        For i As Integer = 1 To 7 + o
            BinaryWriter.Write(UnknownIntegers(i - 1))
        Next
        BinaryWriter.Write(RequiredLevel)
        BinaryWriter.Write(CType(RequiredFaction, Integer))
        BinaryWriter.Write(CType(RequiredLastFaction, Integer))
        BinaryWriter.Write(CType(RequiredLastLastFaction, Integer))
        BinaryWriter.Write(CType(RequiredLastLastLastFaction, Integer))
        ' RequiredRace sits between the faction slots and RequiredTier from version 123.
        If Version >= 123 Then BinaryWriter.Write(CType(RequiredRace, Integer))
        BinaryWriter.Write(RequiredTier)
        ' With Version 123, o is 4, so i from 7 to 11 writes entries 11 to 15, the five integers
        ' Read took after RequiredTier.
        For i As Integer = 7 To 11
            BinaryWriter.Write(UnknownIntegers(i + o))
        Next
        For i As Integer = 1 To 3
            BinaryWriter.Write(UnknownFloats(i - 1))
        Next
        ' With o at 0 these are entries 12 to 14; with o at 4 they are 16 to 18.
        For i As Integer = 12 To 14
            BinaryWriter.Write(UnknownIntegers(i + o))
        Next
        BinaryWriter.Write(CType(IsFlightEsper, Integer))
        BinaryWriter.Write(BaseFlightSpeed)
        ' Entry 15 + o is the integer after BaseFlightSpeed and 16 + o the one after
        ' UnknownFloats(3): 15 and 16 below Version 123, 19 and 20 from it.
        BinaryWriter.Write(UnknownIntegers(15 + o))
        BinaryWriter.Write(UnknownFloats(3))
        BinaryWriter.Write(UnknownIntegers(16 + o))
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
    ''' <summary>
    ''' Every assignment passes through FixString, including the 16 characters from Read.
    ''' </summary>
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = FixString(value)
        End Set
    End Property
    Public Property RequiredLevel() As Integer
        Get
            Return _RequiredLevel
        End Get
        Set(ByVal value As Integer)
            _RequiredLevel = value
        End Set
    End Property
    Public Property RequiredFaction() As Factions
        Get
            Return CType(_RequiredFaction, Factions)
        End Get
        Set(ByVal value As Factions)
            _RequiredFaction = CType(value, Integer)
        End Set
    End Property
    Public Property RequiredLastFaction() As Factions
        Get
            Return CType(_RequiredLastFaction, Factions)
        End Get
        Set(ByVal value As Factions)
            _RequiredLastFaction = CType(value, Integer)
        End Set
    End Property
    Public Property RequiredLastLastFaction() As Factions
        Get
            Return CType(_RequiredLastLastFaction, Factions)
        End Get
        Set(ByVal value As Factions)
            _RequiredLastLastFaction = CType(value, Integer)
        End Set
    End Property
    Public Property RequiredLastLastLastFaction() As Factions
        Get
            Return CType(_RequiredLastLastLastFaction, Factions)
        End Get
        Set(ByVal value As Factions)
            _RequiredLastLastLastFaction = CType(value, Integer)
        End Set
    End Property
    Public Property RequiredRace() As Race
        Get
            Return CType(_RequiredRace, Race)
        End Get
        Set(ByVal value As Race)
            _RequiredRace = CType(value, Integer)
        End Set
    End Property
    Public Property RequiredTier() As Integer
        Get
            Return _RequiredTier
        End Get
        Set(ByVal value As Integer)
            _RequiredTier = value
        End Set
    End Property
    Public Property IsFlightEsper() As YesNo
        Get
            Return _IsFlightEsper
        End Get
        Set(ByVal value As YesNo)
            _IsFlightEsper = value
        End Set
    End Property
    Public Property BaseFlightSpeed() As Single
        Get
            Return _BaseFlightSpeed
        End Get
        Set(ByVal value As Single)
            _BaseFlightSpeed = value
        End Set
    End Property
End Class
''' <summary>
''' Item record with EsperProficiency and EsperType between the icon path ID and the price fields.
''' </summary>
Class EsperCatalyst : Inherits ElementItem
    ''' <summary>
    ''' The members match the integers stored in the file. Read casts without a range check, so
    ''' other numbers pass through and are written back unchanged.
    ''' </summary>
    Enum EsperTypes As Integer
        Normal = 0
        Skyblade = 1
        Both = 2
    End Enum
    Private _EsperProficiency As Integer
    Private _EsperType As EsperTypes
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.EsperCatalyst
    End Sub
    ''' <summary>
    ''' Copies all ten stored fields; Read keeps no unnamed values for this record, so there is no
    ''' list to copy.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewElement As New EsperCatalyst(ElementFile)
        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.EsperProficiency = EsperProficiency
        NewElement.EsperType = EsperType
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior

        ElementList.Add(NewElement)
        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        EsperProficiency = BinaryReader.ReadInt32()
        EsperType = CType(BinaryReader.ReadInt32(), EsperTypes)
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        BinaryWriter.Write(EsperProficiency)
        BinaryWriter.Write(CType(EsperType, Integer))
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
    Public Property EsperProficiency() As Integer
        Get
            Return _EsperProficiency
        End Get
        Set(ByVal value As Integer)
            _EsperProficiency = value
        End Set
    End Property
    Public Property EsperType() As EsperTypes
        Get
            Return _EsperType
        End Get
        Set(ByVal value As EsperTypes)
            _EsperType = value
        End Set
    End Property
End Class
''' <summary>
''' Item record with only the shared header and trade fields, laid out like UnknownList19.
''' </summary>
Class EsperMedium : Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.EsperMedium
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewList As New EsperMedium(ElementFile)
        NewList.ID = ID
        NewList.Name = Name
        NewList.DropPathID = DropPathID
        NewList.IconPathID = IconPathID
        NewList.SellPrice = SellPrice
        NewList.BuyPrice = BuyPrice
        NewList.StackAmount = StackAmount
        NewList.TradeBehavior = TradeBehavior

        ElementList.Add(NewList)
        Return NewList
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
End Class
''' <summary>
''' Item record with EnergyAmount and one unnamed integer between the icon path ID and the price
''' fields.
''' </summary>
Class EsperEnergy : Inherits ElementItem
    Private _EnergyAmount As Integer
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.EsperEnergy
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewEE As New EsperEnergy(ElementFile)
        NewEE.ID = ID
        NewEE.Name = Name
        NewEE.DropPathID = DropPathID
        NewEE.IconPathID = IconPathID
        NewEE.EnergyAmount = EnergyAmount
        NewEE.SellPrice = SellPrice
        NewEE.BuyPrice = BuyPrice
        NewEE.StackAmount = StackAmount
        NewEE.TradeBehavior = TradeBehavior
        NewEE.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewEE)
        Return NewEE
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
    End Sub
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Read()
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        ID = BinaryReader.ReadInt32()
        Name = BinaryReader.ReadChars(32)
        DropPathID = BinaryReader.ReadInt32()
        IconPathID = BinaryReader.ReadInt32()
        EnergyAmount = BinaryReader.ReadInt32()
        ' Kept as UnknownIntegers(0) and written back right after EnergyAmount.
        UnknownIntegers.Add(BinaryReader.ReadInt32())
        SellPrice = BinaryReader.ReadInt32()
        BuyPrice = BinaryReader.ReadInt32()
        StackAmount = BinaryReader.ReadInt32()
        TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
    End Sub
    Friend Overrides Sub Write()
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        _position = CType(BinaryWriter.BaseStream.Position, Integer)

        BinaryWriter.Write(ID)
        WriteString(BinaryWriter, 32, Name)
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        BinaryWriter.Write(EnergyAmount)
        ' Needs the single entry that Read or Clone puts in the list.
        BinaryWriter.Write(UnknownIntegers(0))
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)
        BinaryWriter.Write(StackAmount)
        BinaryWriter.Write(CType(TradeBehavior, Integer))
    End Sub
    Public Property EnergyAmount() As Integer
        Get
            Return _EnergyAmount
        End Get
        Set(ByVal value As Integer)
            _EnergyAmount = value
        End Set
    End Property
End Class
End Namespace
