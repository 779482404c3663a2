' Defines record classes for several lists in a binary element file. Each class's Read pulls its
' fields in a fixed order from the ElementFile's shared BinaryReader, and its Write pushes the
' same fields back in the same order through the ElementFile's BinaryWriter, so the two methods
' must stay in step field for field. Values the classes do not model go into the inherited
' UnknownIntegers list in the order they are read, and Write puts them back by index at their
' original positions. Clone builds a new instance of the same class with copied values and appends
' it to ElementList, while Export and Import do nothing.
Imports System.IO
Imports System.ComponentModel

Namespace Element

''' <summary>
''' An item record with three unmodelled integers between IconPathID and SellPrice, which makes ten
''' Int32 values in all plus the 32-character name.
''' </summary>
Class UnknownList15
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList15
    End Sub
    ''' <summary>
    ''' The unknown values are copied into a new list, so later edits to the clone's UnknownIntegers
    ''' do not change this record.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim F As New UnknownList15(ElementFile) With {.ID = ID, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID,
                                                      .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior,
                                                      .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ElementList.Add(F)
        Return F
    End Function
    ''' <summary>
    ''' Deletion is allowed without any check of other records.
    ''' </summary>
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    ''' <summary>
    ''' The field order here is the on-disk layout, and Write must follow it exactly or every later
    ''' record in the stream is read misaligned.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        ' Exactly 32 chars are read, and nothing is trimmed, so any padding after the text stays
        ' in Name and is written back as it is.
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        ' Each value is appended, so this assumes UnknownIntegers was empty before Read; Write
        ' takes indices 0 to 2 as the three values read here.
        For i = 1 To 3
            UnknownIntegers.Add(Reader.ReadInt32)
        Next
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        ' Records where this record starts in the output stream before any of its bytes are
        ' written.
        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        ' Name goes through WriteString with width 32, to match the 32 chars that Read consumed.
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        ' The loop runs i from 1 to 3, so it reads list indices 0, 1 and 2, the same slots filled
        ' in Read.
        For i = 1 To 3
            Writer.Write(UnknownIntegers(i - 1))
        Next
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
End Class

''' <summary>
''' A minimal record holding only an ID and a 32-character name; CraftRecipe.Type is validated
''' against this list.
''' </summary>
Class CraftRecipeType
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.CraftRecipeType
    End Sub
    ''' <summary>
    ''' The clone gets only the two fields this record has and is appended to ElementList before it
    ''' is returned.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim F As New CraftRecipeType(ElementFile) With {.ID = ID, .Name = Name}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ' An ID followed by a 32-character name, with no further fields.
        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
    End Sub
    ''' <summary>
    ''' Unlike most Write methods in this file, this one does not set _Position.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        Writer.Write(ID)
        WriteString(Writer, 32, Name)
    End Sub
End Class

''' <summary>
''' Has the same two-field layout as CraftRecipeType; CraftRecipe.SubType is validated against this
''' list.
''' </summary>
Class CraftRecipeSubtype
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.CraftRecipeSubtype
    End Sub
    ''' <summary>
    ''' Copies ID and Name into a new record and adds it to ElementList.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim F As New CraftRecipeSubtype(ElementFile) With {.ID = ID, .Name = Name}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        Writer.Write(ID)
        WriteString(Writer, 32, Name)
    End Sub
End Class

''' <summary>
''' An item record with three list references, Type, SubType and CraftingID, and no unknown
''' integers.
''' </summary>
Class CraftRecipe
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.CraftRecipe
    End Sub
    ''' <summary>
    ''' Every stored field is copied one by one; there is no UnknownIntegers list to duplicate for
    ''' this class.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim F As New CraftRecipe(ElementFile) With {.ID = ID, .Type = [Type], .SubType = SubType, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID, .CraftingID = CraftingID,
                                                    .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ' Type and SubType come before Name in this layout, unlike the other item records, where
        ' Name follows ID directly.
        ID = Reader.ReadInt32
        [Type] = Reader.ReadInt32
        SubType = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        CraftingID = Reader.ReadInt32
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    ''' <summary>
    ''' Writes the eleven values and the name in Read's order, and like the other craft lists it
    ''' does not set _Position.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        Writer.Write(ID)
        Writer.Write([Type])
        Writer.Write(SubType)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(CraftingID)
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
#Region "Properties"
    Private _Type As Integer
    ''' <summary>
    ''' The ListValidate attribute ties this value to the CraftRecipeType list, and the Editor
    ''' attribute has the property grid open ListValidateEditor for it. The brackets let a property
    ''' be named after the Type keyword.
    ''' </summary>
    <UITypeEditor.ListValidate(ListType.CraftRecipeType), Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property [Type] As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property
    Private _Subtype As Integer
    ''' <summary>
    ''' Validated against the CraftRecipeSubtype list through the same editor as Type.
    ''' </summary>
    <UITypeEditor.ListValidate(ListType.CraftRecipeSubtype), Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property SubType As Integer
        Get
            Return _Subtype
        End Get
        Set(ByVal value As Integer)
            _Subtype = value
        End Set
    End Property
    Private _CraftingID As Integer
    ''' <summary>
    ''' Validated against the Crafting list through the same editor.
    ''' </summary>
    <UITypeEditor.ListValidate(ListType.Crafting), Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property CraftingID As Integer
        Get
            Return _CraftingID
        End Get
        Set(ByVal value As Integer)
            _CraftingID = value
        End Set
    End Property
#End Region
End Class

''' <summary>
''' A record with a set size, twelve equipment slots, one unknown integer, twelve added attributes
''' and 36 further unknown integers: 63 Int32 values, or 252 bytes, after the name.
''' </summary>
Class EquipmentSet
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.EquipmentSet
    End Sub
    Friend Overrides Function Clone() As Element
        ' New Integer(11) {} gives twelve elements, indices 0 to 11, because VB array bounds are
        ' inclusive. New arrays are allocated so that the clone does not share storage with this
        ' record.
        Dim F As New EquipmentSet(ElementFile) With {.ID = ID, .Name = Name, .SetSize = SetSize, ._SetAddedAttribute = New Integer(11) {},
                                                     ._SetEquipment = New Integer(11) {}, .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ' This copy assumes both source arrays were filled by Read; if either were still Nothing,
        ' the indexing would throw.
        For i = 1 To 12
            F._SetAddedAttribute(i - 1) = _SetAddedAttribute(i - 1)
        Next
        For i = 1 To 12
            F._SetEquipment(i - 1) = _SetEquipment(i - 1)
        Next
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    ''' <summary>
    ''' Values are read in the order equipment slots, one unknown value, added attributes, then 36
    ''' unknown values, so UnknownIntegers ends up with 37 entries.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        SetSize = Reader.ReadInt32
        ' ReDim replaces any earlier array with a new one of twelve zeros before it is filled.
        ReDim _SetEquipment(11)
        For i = 1 To 12
            _SetEquipment(i - 1) = Reader.ReadInt32
        Next
        ' This single value becomes UnknownIntegers(0), and Write emits it between the two arrays.
        UnknownIntegers.Add(Reader.ReadInt32)
        ReDim _SetAddedAttribute(11)
        For i = 1 To 12
            _SetAddedAttribute(i - 1) = Reader.ReadInt32
        Next
        ' These become indices 1 to 36, which is why Write's trailing loop uses i directly rather
        ' than i - 1.
        For i = 1 To 36
            UnknownIntegers.Add(Reader.ReadInt32)
        Next
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(SetSize)
        For i = 1 To 12
            Writer.Write(_SetEquipment(i - 1))
        Next
        ' Index 0 is the lone value that sits between the equipment slots and the added
        ' attributes.
        Writer.Write(UnknownIntegers(0))
        For i = 1 To 12
            Writer.Write(_SetAddedAttribute(i - 1))
        Next
        ' For i = 1 to 36 this writes indices 1 to 36, so the list must hold at least 37 entries,
        ' as Read leaves it.
        For i = 1 To 36
            Writer.Write(UnknownIntegers(i))
        Next
    End Sub
#Region "Properties"
    ''' <summary>
    ''' These are plain private fields rather than properties, so they are reached only through
    ''' Read, Write and Clone in this class.
    ''' </summary>
    Private SetSize As Integer
    Private _SetEquipment() As Integer
    Private _SetAddedAttribute() As Integer
#End Region
End Class

''' <summary>
''' An item record with one extra field, DoubleExpTime, between IconPathID and SellPrice, and no
''' unknown integers.
''' </summary>
Class DoubleExpItem
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.DoubleExpItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New DoubleExpItem(ElementFile) With {.ID = ID, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID,
                                                      .DoubleExpTime = DoubleExpTime, .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        ' DoubleExpTime is a raw Int32 stored between the icon reference and the price fields.
        DoubleExpTime = Reader.ReadInt32
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(DoubleExpTime)
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
#Region "Properties"
    ''' <summary>
    ''' Holds the value exactly as read; no unit or range is applied here.
    ''' </summary>
    Private _DoubleExpTime As Integer
    Public Property DoubleExpTime As Integer
        Get
            Return _DoubleExpTime
        End Get
        Set(ByVal value As Integer)
            _DoubleExpTime = value
        End Set
    End Property
#End Region
End Class

''' <summary>
''' Only the common item fields are stored, giving eight Int32 values plus the name.
''' CoupleTeleportItem uses the same layout.
''' </summary>
Class SpecialStatusItem
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.SpecialStatusItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New SpecialStatusItem(ElementFile) With {.ID = ID, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID,
                                                          .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
End Class

''' <summary>
''' An ID, a 32-character name and two unmodelled integers. UnknownList17 and UnknownList18 share
''' this layout exactly.
''' </summary>
Class UnknownList16
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList16
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New UnknownList16(ElementFile) With {.ID = ID, .Name = Name, .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        ' Appended in order, so these become indices 0 and 1, and Write depends on that order.
        UnknownIntegers.Add(Reader.ReadInt32)
        UnknownIntegers.Add(Reader.ReadInt32)
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        ' This assumes that Read, or a Clone of a record that was read, has put at least two
        ' entries in the list.
        Writer.Write(UnknownIntegers(0))
        Writer.Write(UnknownIntegers(1))
    End Sub
End Class

''' <summary>
''' Same layout as UnknownList16: two unknown integers after the name.
''' </summary>
Class UnknownList17
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList17
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New UnknownList17(ElementFile) With {.ID = ID, .Name = Name, .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        UnknownIntegers.Add(Reader.ReadInt32)
        UnknownIntegers.Add(Reader.ReadInt32)
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(UnknownIntegers(0))
        Writer.Write(UnknownIntegers(1))
    End Sub
End Class

''' <summary>
''' Same layout as UnknownList16: two unknown integers after the name.
''' </summary>
Class UnknownList18
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList18
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New UnknownList18(ElementFile) With {.ID = ID, .Name = Name, .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        UnknownIntegers.Add(Reader.ReadInt32)
        UnknownIntegers.Add(Reader.ReadInt32)
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(UnknownIntegers(0))
        Writer.Write(UnknownIntegers(1))
    End Sub
End Class

''' <summary>
''' An item record whose known buff fields are interleaved with four unknown integers, so the
''' unknown values sit at fixed places inside the record rather than as a block.
''' </summary>
Class BuffItem
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.BuffItem
    End Sub
    Friend Overrides Function Clone() As Element
        ' UnknownIntegers is copied into a new list so that the clone keeps all four interleaved
        ' values without sharing them with this record.
        Dim F As New BuffItem(ElementFile) With {.ID = ID, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID,
                                                 .RequiredLevel = RequiredLevel, .BuffID = BuffID, .BuffStrength = BuffStrength, .BattlefieldOnly = BattlefieldOnly,
                                                 .MultipleUse = MultipleUse, .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior,
                                                 .UnknownIntegers = New List(Of Integer)(UnknownIntegers)}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    ''' <summary>
    ''' Unknown values are appended as they turn up: index 0 after RequiredLevel, 1 after
    ''' BattlefieldOnly, 2 and 3 after MultipleUse.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        RequiredLevel = Reader.ReadInt32
        UnknownIntegers.Add(Reader.ReadInt32)
        BuffID = Reader.ReadInt32
        BuffStrength = Reader.ReadInt32
        ' BattlefieldOnly is read as a raw Int32 and stored as a YesNo.
        BattlefieldOnly = Reader.ReadInt32
        UnknownIntegers.Add(Reader.ReadInt32)
        MultipleUse = Reader.ReadInt32
        UnknownIntegers.Add(Reader.ReadInt32)
        UnknownIntegers.Add(Reader.ReadInt32)
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(RequiredLevel)
        ' Each UnknownIntegers index here must match the slot from which Read took it, or values
        ' change places on save.
        Writer.Write(UnknownIntegers(0))
        Writer.Write(BuffID)
        Writer.Write(BuffStrength)
        Writer.Write(BattlefieldOnly)
        Writer.Write(UnknownIntegers(1))
        Writer.Write(MultipleUse)
        Writer.Write(UnknownIntegers(2))
        Writer.Write(UnknownIntegers(3))
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
#Region "Properties"
    Private _RequiredLevel As Integer
    Public Property RequiredLevel As Integer
        Get
            Return _RequiredLevel
        End Get
        Set(ByVal value As Integer)
            _RequiredLevel = value
        End Set
    End Property
    Private _BuffID As Integer
    Public Property BuffID As Integer
        Get
            Return _BuffID
        End Get
        Set(ByVal value As Integer)
            _BuffID = value
        End Set
    End Property
    Private _BuffStrength As Integer
    Public Property BuffStrength As Integer
        Get
            Return _BuffStrength
        End Get
        Set(ByVal value As Integer)
            _BuffStrength = value
        End Set
    End Property
    ''' <summary>
    ''' A YesNo value that is stored on disk as an Int32.
    ''' </summary>
    Private _BattlefieldOnly As YesNo
    Public Property BattlefieldOnly As YesNo
        Get
            Return _BattlefieldOnly
        End Get
        Set(ByVal value As YesNo)
            _BattlefieldOnly = value
        End Set
    End Property
    Private _MultipleUse As YesNo
    Public Property MultipleUse As YesNo
        Get
            Return _MultipleUse
        End Get
        Set(ByVal value As YesNo)
            _MultipleUse = value
        End Set
    End Property
#End Region
End Class

''' <summary>
''' A mount item record with fixed fields, four chance values, a block of 20 attribute/chance pairs
''' and, for Version 123 or later, one more integer before the price fields.
''' </summary>
Class Mount
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Mount
    End Sub
    Friend Overrides Function Clone() As Element
        ' The object initializer covers only the scalar fields; TrainAttributes and the item
        ' fields are filled in after it.
        Dim F As New Mount(ElementFile) With {.ID = ID, .Name = Name, .PathID = PathID, .DropPathID = DropPathID, .IconPathID = IconPathID, .RequiredLevel = RequiredLevel, .CanLoseOnDeath = CanLoseOnDeath,
                                              .MultiRide = MultiRide, .MovementSpeed = MovementSpeed, .AutoTrain = AutoTrain, .AttribCount1Chance = AttribCount1Chance, .AttribCount2Chance = AttribCount2Chance,
                                              .AttribCount3Chance = AttribCount3Chance, .AttribCount4Chance = AttribCount4Chance}
        ' ReDim with bound 19 gives twenty slots, which are then filled with new TrainAttribute
        ' objects so that the clone's pairs can be edited on their own.
        ReDim F.TrainAttributes(19)
        For i = 1 To 20
            Dim NewTrain As New TrainAttribute
            ' This assumes this record's TrainAttributes holds 20 entries, as Read leaves it.
            NewTrain.Attribute = TrainAttributes(i - 1).Attribute
            NewTrain.Chance = TrainAttributes(i - 1).Chance
            F.TrainAttributes(i - 1) = NewTrain
        Next
        F.SellPrice = SellPrice
        F.BuyPrice = BuyPrice
        F.StackAmount = StackAmount
        F.TradeBehavior = TradeBehavior
        F.UnknownIntegers = New List(Of Integer)(UnknownIntegers)
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    ''' <summary>
    ''' Single-precision values, MovementSpeed and the four AttribCount chances, are mixed with
    ''' Int32 values, so each read call here must keep its type to stay aligned.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        PathID = Reader.ReadInt32
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        RequiredLevel = Reader.ReadInt32
        CanLoseOnDeath = Reader.ReadInt32
        ' Unknown values land at index 0 after CanLoseOnDeath, 1 after MovementSpeed and 2 after
        ' AutoTrain.
        UnknownIntegers.Add(Reader.ReadInt32)
        MultiRide = Reader.ReadInt32
        MovementSpeed = Reader.ReadSingle
        UnknownIntegers.Add(Reader.ReadInt32)
        AutoTrain = Reader.ReadInt32
        UnknownIntegers.Add(Reader.ReadInt32)
        AttribCount1Chance = Reader.ReadSingle
        AttribCount2Chance = Reader.ReadSingle
        AttribCount3Chance = Reader.ReadSingle
        AttribCount4Chance = Reader.ReadSingle
        ' Twenty pairs of an Int32 attribute and a Single chance, 8 bytes each, 160 bytes in all.
        ReDim _TrainAttributes(19)
        For i = 1 To 20
            Dim NewTrain As New TrainAttribute
            NewTrain.Attribute = Reader.ReadInt32
            NewTrain.Chance = Reader.ReadSingle
            _TrainAttributes(i - 1) = NewTrain
        Next
        ' Only files with Version 123 or later carry this value, so below that UnknownIntegers
        ' holds three entries and index 3 is never touched.
        If Version >= 123 Then UnknownIntegers.Add(Reader.ReadInt32)
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(PathID)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(RequiredLevel)
        Writer.Write(CanLoseOnDeath)
        Writer.Write(UnknownIntegers(0))
        Writer.Write(MultiRide)
        Writer.Write(MovementSpeed)
        Writer.Write(UnknownIntegers(1))
        Writer.Write(AutoTrain)
        Writer.Write(UnknownIntegers(2))
        Writer.Write(AttribCount1Chance)
        Writer.Write(AttribCount2Chance)
        Writer.Write(AttribCount3Chance)
        Writer.Write(AttribCount4Chance)
        For i = 1 To 20
            Writer.Write(_TrainAttributes(i - 1).Attribute)
            Writer.Write(_TrainAttributes(i - 1).Chance)
        Next
        ' This mirrors the Version check in Read; with Version 122, for example, this value is
        ' skipped and the list needs only indices 0 to 2.
        If Version >= 123 Then Writer.Write(UnknownIntegers(3))
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
#Region "Properties"
    Private _PathID As Integer
    Public Property PathID As Integer
        Get
            Return _PathID
        End Get
        Set(ByVal value As Integer)
            _PathID = value
        End Set
    End Property
    Private _RequiredLevel As Integer
    Public Property RequiredLevel As Integer
        Get
            Return _RequiredLevel
        End Get
        Set(ByVal value As Integer)
            _RequiredLevel = value
        End Set
    End Property
    ''' <summary>
    ''' A public field rather than a property, read and written as a raw Int32.
    ''' </summary>
    Public CanLoseOnDeath As Integer
    Private _MultiRide As YesNo
    Public Property MultiRide As YesNo
        Get
            Return _MultiRide
        End Get
        Set(ByVal value As YesNo)
            _MultiRide = value
        End Set
    End Property
    Private _MovementSpeed As Single
    Public Property MovementSpeed As Single
        Get
            Return _MovementSpeed
        End Get
        Set(ByVal value As Single)
            _MovementSpeed = value
        End Set
    End Property
    Private _AutoTrain As YesNo
    Public Property AutoTrain As YesNo
        Get
            Return _AutoTrain
        End Get
        Set(ByVal value As YesNo)
            _AutoTrain = value
        End Set
    End Property
    Private _AttribCount1Chance As Single
    Public Property AttribCount1Chance As Single
        Get
            Return _AttribCount1Chance
        End Get
        Set(ByVal value As Single)
            _AttribCount1Chance = value
        End Set
    End Property
    Private _AttribCount2Chance As Single
    Public Property AttribCount2Chance As Single
        Get
            Return _AttribCount2Chance
        End Get
        Set(ByVal value As Single)
            _AttribCount2Chance = value
        End Set
    End Property
    Private _AttribCount3Chance As Single
    Public Property AttribCount3Chance As Single
        Get
            Return _AttribCount3Chance
        End Get
        Set(ByVal value As Single)
            _AttribCount3Chance = value
        End Set
    End Property
    Private _AttribCount4Chance As Single
    Public Property AttribCount4Chance As Single
        Get
            Return _AttribCount4Chance
        End Get
        Set(ByVal value As Single)
            _AttribCount4Chance = value
        End Set
    End Property
    ''' <summary>
    ''' The FixedCollectionEditor attribute has the property grid edit the array in place, so its
    ''' 20-entry length, which Read and Write rely on, stays fixed.
    ''' </summary>
    Private _TrainAttributes() As TrainAttribute
    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property TrainAttributes As TrainAttribute()
        Get
            Return _TrainAttributes
        End Get
        Set(ByVal value As TrainAttribute())
            _TrainAttributes = value
        End Set
    End Property
    ''' <summary>
    ''' One attribute/chance pair in the Mount record's block of twenty.
    ''' </summary>
    Class TrainAttribute
        Public Overrides Function ToString() As String
            ' Shows the pair as attribute then chance, for example Attribute 5 and Chance 0.25
            ' give "5 (0.25)"; the chance's text follows VB's default conversion of a Single.
            Return Attribute & " (" & Chance & ")"
        End Function
        Private _Attribute As Integer
        Public Property Attribute As Integer
            Get
                Return _Attribute
            End Get
            Set(ByVal value As Integer)
                _Attribute = value
            End Set
        End Property
        Private _Chance As Single
        Public Property Chance As Single
            Get
                Return _Chance
            End Get
            Set(ByVal value As Single)
                _Chance = value
            End Set
        End Property
    End Class
#End Region
End Class

''' <summary>
''' Uses the same eight-integer layout as SpecialStatusItem, and Read and Write go through identical
''' field orders.
''' </summary>
Class CoupleTeleportItem
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.CoupleTeleportItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim F As New CoupleTeleportItem(ElementFile) With {.ID = ID, .Name = Name, .DropPathID = DropPathID, .IconPathID = IconPathID,
                                                           .SellPrice = SellPrice, .BuyPrice = BuyPrice, .StackAmount = StackAmount, .TradeBehavior = TradeBehavior}
        ElementList.Add(F)
        Return F
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()

    End Sub
    Friend Overrides Sub Import()

    End Sub
    Friend Overrides Sub Read()
        Dim Reader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = New String(Reader.ReadChars(32))
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer = ElementFile.BinaryWriter

        _Position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
End Class

End Namespace
