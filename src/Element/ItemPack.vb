' Defines element record types that each read themselves from, and write themselves back to, the
' element file's binary stream. Each type reads and writes its fields in one fixed order, and some
' fields exist only from certain format versions on. Read fills the properties and the shared
' UnknownIntegers list from ElementFile.BinaryReader, and Write sends the same values, in the same
' order, to ElementFile.BinaryWriter. Clone builds a copy with fresh nested objects and a fresh
' list, then adds it to ElementList. Values the code gives no name are kept in UnknownIntegers and
' written back by position, so their order in the list must match the order Read took them in.
' ItemPack and VIPCard hold fixed-size arrays of nested records, while the other classes are
' either plain item records or an ID, a name and a run of integers.
Namespace Element
    ''' <summary>
    ''' Record with requirement fields, an open time and a success chance, followed by a fixed table
    ''' of 16 Item entries; ElementItem supplies the drop and icon path IDs and the trade fields
    ''' that surround them.
    ''' </summary>
    Class ItemPack
        Inherits ElementItem

        ''' <summary>
        ''' Read turns a raw Int32 into a Gender with CType, and Write turns it back with CInt, so
        ''' the file holds the numbers 0, 1 and 2. Any other integer in the file still casts into a
        ''' Gender value without raising an error, and it is written back unchanged.
        ''' </summary>
        Enum Gender As Integer
            Both = 0
            Male = 1
            Female = 2
        End Enum

        ''' <summary>
        ''' One entry of an ItemPack table. Its six fields are 4 bytes each in the file, in the
        ''' order ItemID, Chance, MinQty, MaxQty, Binds, TimeLimit, so one entry is 24 bytes and the
        ''' full 16-entry table is 384 bytes.
        ''' </summary>
        Class Item
            Private _ItemID As Integer
            Private _Chance As Single
            Private _MinQty As Integer
            Private _MaxQty As Integer
            ''' <summary>
            ''' Kept as an Integer so that the value from the file is stored as it was read; the
            ''' Binds property converts it to and from YesNo on each access.
            ''' </summary>
            Private _Binds As Integer
            Private _TimeLimit As Integer

            Public Property ItemID() As Integer
                Get
                    Return _ItemID
                End Get
                Set(ByVal value As Integer)
                    _ItemID = value
                End Set
            End Property

            Public Property Chance() As Single
                Get
                    Return _Chance
                End Get
                Set(ByVal value As Single)
                    _Chance = value
                End Set
            End Property

            Public Property MinQty() As Integer
                Get
                    Return _MinQty
                End Get
                Set(ByVal value As Integer)
                    _MinQty = value
                End Set
            End Property

            Public Property MaxQty() As Integer
                Get
                    Return _MaxQty
                End Get
                Set(ByVal value As Integer)
                    _MaxQty = value
                End Set
            End Property

            ''' <summary>
            ''' Only this property sees YesNo. The Integer behind it is what Read fills through
            ''' CType and what Write emits through CInt.
            ''' </summary>
            Public Property Binds() As YesNo
                Get
                    Return CType(_Binds, YesNo)
                End Get
                Set(ByVal value As YesNo)
                    _Binds = CInt(value)
                End Set
            End Property

            Public Property TimeLimit() As Integer
                Get
                    Return _TimeLimit
                End Get
                Set(ByVal value As Integer)
                    _TimeLimit = value
                End Set
            End Property
        End Class


        ''' <summary>
        ''' Backing fields for the pack header. Their order here does not matter; only the order of
        ''' the calls in Read and Write fixes the file layout.
        ''' </summary>
        Private _RequiredLevelMin As Integer
        Private _RequiredLevelMax As Integer
        ''' <summary>
        ''' Stored as the Gender type itself, so RequiredGender needs no conversion, unlike the
        ''' Integer-backed RequiredAscension.
        ''' </summary>
        Private _RequiredGender As Gender
        Private _RequiredFaction As Integer
        ''' <summary>
        ''' An Integer behind a YesNo property, following the same pattern as Item's _Binds.
        ''' </summary>
        Private _RequiredAscension As Integer
        Private _OpenTime As Integer
        Private _SuccessChance As Single
        Private _RequiredItem1 As Integer
        Private _RequiredItem1Qty As Integer
        Private _RequiredItem2 As Integer
        Private _RequiredItem2Qty As Integer
        Private _RequiredMoney As Integer
        Private _ItemCount As Integer
        ''' <summary>
        ''' Read and Clone both size this array to 16 entries with ReDim to an upper bound of 15.
        ''' Clone reads indices 0 through 15 of the source, so the source array must hold at least
        ''' 16 entries.
        ''' </summary>
        Private _Items() As Item

        ''' <summary>
        ''' Tags the record with ListType.ItemPack. Every field keeps its default value until Read
        ''' or Clone fills it.
        ''' </summary>
        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.ItemPack
        End Sub

        ''' <summary>
        ''' Copies every property that Read sets and builds a new Item for each of the 16 entries,
        ''' so editing the copy's items leaves the original's items unchanged. The copy is appended
        ''' to ElementList before it is returned, so the caller receives an element that is already
        ''' in the list.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New ItemPack(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.DropPathID = Me.DropPathID
            NewElement.IconPathID = Me.IconPathID
            NewElement.RequiredLevelMin = Me.RequiredLevelMin
            ' RequiredLevelMax is read and written only from Version 111 on, so the copy follows
            ' the same gate; below 111 the new element keeps 0.
            If Version >= 111 Then NewElement.RequiredLevelMax = Me.RequiredLevelMax
            NewElement.RequiredGender = Me.RequiredGender
            NewElement.RequiredFaction = Me.RequiredFaction
            NewElement.RequiredAscension = Me.RequiredAscension
            NewElement.OpenTime = Me.OpenTime
            NewElement.SuccessChance = Me.SuccessChance
            NewElement.RequiredItem1 = Me.RequiredItem1
            NewElement.RequiredItem1Qty = Me.RequiredItem1Qty
            NewElement.RequiredItem2 = Me.RequiredItem2
            NewElement.RequiredItem2Qty = Me.RequiredItem2Qty
            NewElement.RequiredMoney = Me.RequiredMoney
            NewElement.ItemCount = Me.ItemCount
            ' An upper bound of 15 gives 16 slots, the same count that Read creates.
            ReDim NewElement.Items(15)
            ' i runs from 1 to 16 and the index is i - 1, so slots 0 through 15 are covered.
            For i As Integer = 1 To 16
                ' A new Item is built here instead of reusing Me.Items(i - 1), because the two
                ' elements would otherwise share one object and an edit to either would show in
                ' both.
                Dim Item As New ItemPack.Item
                Item.ItemID = Me.Items(i - 1).ItemID
                Item.MinQty = Me.Items(i - 1).MinQty
                Item.MaxQty = Me.Items(i - 1).MaxQty
                Item.Binds = Me.Items(i - 1).Binds
                Item.Chance = Me.Items(i - 1).Chance
                Item.TimeLimit = Me.Items(i - 1).TimeLimit
                NewElement.Items(i - 1) = Item
            Next
            ' The trade fields follow the item table here, the same place they hold in the file.
            NewElement.SellPrice = Me.SellPrice
            NewElement.BuyPrice = Me.BuyPrice
            NewElement.StackAmount = Me.StackAmount
            NewElement.TradeBehavior = Me.TradeBehavior
            ' The New List copies the integers, so later changes to either element's list do not
            ' show in the other.
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

            ElementList.Add(NewElement)
            Return NewElement
        End Function

        ''' <summary>
        ''' Returns True unconditionally for this record type.
        ''' </summary>
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function

        Friend Overrides Sub Export()

        End Sub

        Friend Overrides Sub Import()

        End Sub

        ''' <summary>
        ''' Reads one record starting at the reader's current position. Every field after Name is a
        ''' 4-byte Int32 or Single, and the version checks decide how many fields there are.
        ''' UnknownIntegers gets one value after RequiredLevelMin, one more from Version 130, one
        ''' more from Version 123 and two after SuccessChance, so it holds 3, 4 or 5 entries.
        ''' </summary>
        Friend Overrides Sub Read()
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                ' ReadChars(32) takes 32 characters, and New String keeps all of them in Name,
                ' including any trailing null characters.
                Name = New String(.ReadChars(32))
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                RequiredLevelMin = .ReadInt32
                ' The single-line If reads this field only from Version 111 on; for older files
                ' the next Int32 belongs to the first unknown value.
                If Version >= 111 Then RequiredLevelMax = .ReadInt32
                ' This is index 0 of UnknownIntegers and is present in every version.
                UnknownIntegers.Add(.ReadInt32)
                ' From Version 130 this value becomes index 1 and moves every later unknown entry
                ' up by one position, a shift that Write follows with o.
                If Version >= 130 Then
                    UnknownIntegers.Add(.ReadInt32)
                End If
                RequiredGender = CType(.ReadInt32, Gender)
                ' Present from Version 123 on: it is index 2 from Version 130, or index 1 for
                ' versions 123 through 129.
                If Version >= 123 Then
                    UnknownIntegers.Add(.ReadInt32)
                End If
                RequiredFaction = .ReadInt32
                ' Read as YesNo and stored through the RequiredAscension property, which keeps the
                ' Integer value.
                RequiredAscension = CType(.ReadInt32, YesNo)
                OpenTime = .ReadInt32
                SuccessChance = .ReadSingle
                ' Two more unknown entries come after SuccessChance. They are indices 1 and 2
                ' below Version 123, indices 2 and 3 for versions 123 through 129, and indices 3
                ' and 4 from Version 130.
                UnknownIntegers.Add(.ReadInt32)
                UnknownIntegers.Add(.ReadInt32)
                RequiredItem1 = .ReadInt32
                RequiredItem1Qty = .ReadInt32
                RequiredItem2 = .ReadInt32
                RequiredItem2Qty = .ReadInt32
                RequiredMoney = .ReadInt32
                ' ItemCount is read as a value of its own and does not control the loop below,
                ' which always reads 16 entries.
                ItemCount = .ReadInt32
                ' A fresh 16-slot array is created each time this line runs, replacing whatever
                ' array Items held before.
                ReDim _Items(15)
                For i As Integer = 1 To 16
                    Dim Item As New ItemPack.Item
                    ' The field order inside an entry must match Write exactly: ItemID, Chance,
                    ' MinQty, MaxQty, Binds, TimeLimit. Clone copies the same fields in a
                    ' different order, which does not matter because Clone does not touch the
                    ' stream.
                    Item.ItemID = .ReadInt32
                    Item.Chance = .ReadSingle
                    Item.MinQty = .ReadInt32
                    Item.MaxQty = .ReadInt32
                    Item.Binds = CType(.ReadInt32, YesNo)
                    Item.TimeLimit = .ReadInt32
                    _Items(i - 1) = Item
                Next
                ' The four trade fields end the record, so the next record begins right after
                ' TradeBehavior.
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub

        ''' <summary>
        ''' Writes the fields in the same order and with the same version gates as Read.
        ''' UnknownIntegers must hold at least as many entries as Read would add for this Version,
        ''' or the indexing below throws ArgumentOutOfRangeException.
        ''' </summary>
        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(RequiredLevelMin)
                ' The same Version 111 gate as in Read; the file layout changes if the two gates
                ' ever differ.
                If Version >= 111 Then .Write(RequiredLevelMax)
                .Write(UnknownIntegers(0))
                ' Integers that newer versions add shift the indices of the later ones by o.
                Dim o As Integer = 0
                ' In a single-line If, both statements after Then run only when the condition
                ' holds, so o stays 0 below Version 130. At Version 130 the list is u0 to u4: this
                ' line writes u1 and sets o to 1, the Version 123 line writes index 2 and makes o
                ' 2, and the two after SuccessChance are indices 3 and 4.
                If Version >= 130 Then .Write(UnknownIntegers(1)) : o = 1
                .Write(CInt(RequiredGender))
                ' At Version 125 the line above is skipped, so this line writes index 1 and sets o
                ' to 1, and the two values after SuccessChance are then indices 2 and 3.
                If Version >= 123 Then .Write(UnknownIntegers(1 + o)) : o += 1
                .Write(RequiredFaction)
                .Write(CInt(RequiredAscension))
                .Write(OpenTime)
                .Write(SuccessChance)
                ' Below Version 123, o is still 0, so these are indices 1 and 2, which matches the
                ' three-entry list that Read builds for such files.
                .Write(UnknownIntegers(1 + o))
                .Write(UnknownIntegers(2 + o))
                .Write(RequiredItem1)
                .Write(RequiredItem1Qty)
                .Write(RequiredItem2)
                .Write(RequiredItem2Qty)
                .Write(RequiredMoney)
                ' ItemCount is written as it is stored, separate from how many entries follow.
                .Write(ItemCount)
                ' For Each writes every entry of _Items, so the table length in the file equals
                ' the array length. Read always takes exactly 16 entries, so Items must keep
                ' exactly 16 for the file to read back in step.
                For Each Item As ItemPack.Item In _Items
                    .Write(Item.ItemID)
                    .Write(Item.Chance)
                    .Write(Item.MinQty)
                    .Write(Item.MaxQty)
                    .Write(CInt(Item.Binds))
                    .Write(Item.TimeLimit)
                Next
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                ' CInt turns TradeBehavior into an Int32 so that it takes the same 4 bytes Read
                ' consumed with ReadInt32.
                .Write(CInt(TradeBehavior))
            End With
        End Sub

        Public Property RequiredLevelMin() As Integer
            Get
                Return _RequiredLevelMin
            End Get
            Set(ByVal value As Integer)
                _RequiredLevelMin = value
            End Set
        End Property

        Public Property RequiredLevelMax() As Integer
            Get
                Return _RequiredLevelMax
            End Get
            Set(ByVal value As Integer)
                _RequiredLevelMax = value
            End Set
        End Property

        Public Property RequiredGender() As Gender
            Get
                Return _RequiredGender
            End Get
            Set(ByVal value As Gender)
                _RequiredGender = value
            End Set
        End Property

        Public Property RequiredFaction() As Integer
            Get
                Return _RequiredFaction
            End Get
            Set(ByVal value As Integer)
                _RequiredFaction = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the Integer field as YesNo, and the setter stores CInt of the value, so Read's
        ''' CType and Write's CInt both pass through here.
        ''' </summary>
        Public Property RequiredAscension() As YesNo
            Get
                Return CType(_RequiredAscension, YesNo)
            End Get
            Set(ByVal value As YesNo)
                _RequiredAscension = CInt(value)
            End Set
        End Property

        Public Property OpenTime() As Integer
            Get
                Return _OpenTime
            End Get
            Set(ByVal value As Integer)
                _OpenTime = value
            End Set
        End Property

        Public Property SuccessChance() As Single
            Get
                Return _SuccessChance
            End Get
            Set(ByVal value As Single)
                _SuccessChance = value
            End Set
        End Property

        Public Property RequiredItem1() As Integer
            Get
                Return _RequiredItem1
            End Get
            Set(ByVal value As Integer)
                _RequiredItem1 = value
            End Set
        End Property

        Public Property RequiredItem1Qty() As Integer
            Get
                Return _RequiredItem1Qty
            End Get
            Set(ByVal value As Integer)
                _RequiredItem1Qty = value
            End Set
        End Property

        Public Property RequiredItem2() As Integer
            Get
                Return _RequiredItem2
            End Get
            Set(ByVal value As Integer)
                _RequiredItem2 = value
            End Set
        End Property

        Public Property RequiredItem2Qty() As Integer
            Get
                Return _RequiredItem2Qty
            End Get
            Set(ByVal value As Integer)
                _RequiredItem2Qty = value
            End Set
        End Property

        ''' <summary>
        ''' The Editor attribute tells a designer such as a PropertyGrid to edit this property with
        ''' UITypeEditor.MoneyEditor; the stored value is still a plain Integer.
        ''' </summary>
        <System.ComponentModel.Editor(GetType(UITypeEditor.MoneyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property RequiredMoney() As Integer
            Get
                Return _RequiredMoney
            End Get
            Set(ByVal value As Integer)
                _RequiredMoney = value
            End Set
        End Property

        Public Property ItemCount() As Integer
            Get
                Return _ItemCount
            End Get
            Set(ByVal value As Integer)
                _ItemCount = value
            End Set
        End Property

        ''' <summary>
        ''' The setter replaces the whole array, and whatever array is set here is the one Write
        ''' walks, so a replacement must also have 16 entries.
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
    ''' Item record with a time limit, an experience bonus, a YesNo flag and a table of 8 Buff
    ''' entries. Two unknown integers sit among these fields, and the trade fields from ElementItem
    ''' close the record.
    ''' </summary>
    Class VIPCard
        Inherits ElementItem

        ''' <summary>
        ''' One entry of the VIPCard table: two Int32 values, BuffID followed by Strength, so 8
        ''' bytes per entry and 64 bytes for all eight.
        ''' </summary>
        Class Buff
            Private _BuffID As Integer
            Private _Strength As Integer

            Public Property BuffID() As Integer
                Get
                    Return _BuffID
                End Get
                Set(ByVal value As Integer)
                    _BuffID = value
                End Set
            End Property

            Public Property Strength() As Integer
                Get
                    Return _Strength
                End Get
                Set(ByVal value As Integer)
                    _Strength = value
                End Set
            End Property
        End Class

        Private _TimeLimit As Integer
        Private _ExpBonus As Single
        ''' <summary>
        ''' Unlike ItemPack's Integer-backed fields, this one stores the YesNo value directly.
        ''' </summary>
        Private _PreventExpLoss As YesNo
        Private _Buffs() As Buff

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.VIPCard
        End Sub

        ''' <summary>
        ''' Copies the named fields and builds 8 new Buff objects so the two elements never share an
        ''' entry; the list copy and the ElementList append work the same way as in ItemPack.Clone.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New VIPCard(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.DropPathID = Me.DropPathID
            NewElement.IconPathID = Me.IconPathID
            NewElement.TimeLimit = Me.TimeLimit
            NewElement.ExpBonus = Me.ExpBonus
            NewElement.PreventExpLoss = Me.PreventExpLoss
            ' An upper bound of 7 gives the 8 slots that Read creates and Write expects.
            ReDim NewElement.Buffs(7)
            For i As Integer = 1 To 8
                Dim Buff As New VIPCard.Buff
                Buff.BuffID = Me.Buffs(i - 1).BuffID
                Buff.Strength = Me.Buffs(i - 1).Strength
                NewElement.Buffs(i - 1) = Buff
            Next
            NewElement.SellPrice = Me.SellPrice
            NewElement.BuyPrice = Me.BuyPrice
            NewElement.StackAmount = Me.StackAmount
            NewElement.TradeBehavior = Me.TradeBehavior
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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

        ''' <summary>
        ''' Has no version gates, so every record has the same layout and UnknownIntegers always
        ''' receives exactly 2 entries: index 0 before TimeLimit and index 1 before PreventExpLoss.
        ''' </summary>
        Friend Overrides Sub Read()
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                UnknownIntegers.Add(.ReadInt32)
                TimeLimit = .ReadInt32
                ExpBonus = .ReadSingle
                UnknownIntegers.Add(.ReadInt32)
                PreventExpLoss = CType(.ReadInt32, YesNo)
                ' Replaces any earlier array with 8 fresh slots, which the loop fills from the
                ' stream in BuffID, Strength order.
                ReDim _Buffs(7)
                For i As Integer = 1 To 8
                    Dim Buff As New VIPCard.Buff
                    Buff.BuffID = .ReadInt32
                    Buff.Strength = .ReadInt32
                    _Buffs(i - 1) = Buff
                Next
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub

        ''' <summary>
        ''' Writes the same sequence that Read consumes, including the two unknown integers at the
        ''' same positions between the named fields.
        ''' </summary>
        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                ' Saves the stream offset at which this record begins, before the ID is written.
                ' CInt throws OverflowException if the position is above Integer.MaxValue.
                _position = CInt(.BaseStream.Position)
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(UnknownIntegers(0))
                .Write(TimeLimit)
                .Write(ExpBonus)
                .Write(UnknownIntegers(1))
                .Write(CInt(PreventExpLoss))
                ' Buffs(0) through Buffs(7) are written by index, so Buffs needs at least 8
                ' entries, and any entry past the eighth is not written.
                For i As Integer = 1 To 8
                    .Write(Buffs(i - 1).BuffID)
                    .Write(Buffs(i - 1).Strength)
                Next
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(CInt(TradeBehavior))
            End With
        End Sub

        Public Property TimeLimit() As Integer
            Get
                Return _TimeLimit
            End Get
            Set(ByVal value As Integer)
                _TimeLimit = value
            End Set
        End Property

        Public Property ExpBonus() As Single
            Get
                Return _ExpBonus
            End Get
            Set(ByVal value As Single)
                _ExpBonus = value
            End Set
        End Property

        Public Property PreventExpLoss() As YesNo
            Get
                Return _PreventExpLoss
            End Get
            Set(ByVal value As YesNo)
                _PreventExpLoss = value
            End Set
        End Property

        ''' <summary>
        ''' The setter replaces the whole array, and Write reads indices 0 to 7 of whatever array is
        ''' set.
        ''' </summary>
        <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Buffs() As Buff()
            Get
                Return _Buffs
            End Get
            Set(ByVal value As Buff())
                _Buffs = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Record made of an ID, a 32-character name and a run of unnamed integers: 523 always, plus 3
    ''' more from Version 130, so 523 or 526 values are stored in UnknownIntegers and replayed in
    ''' order.
    ''' </summary>
    Class UnknownList24
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList24
        End Sub

        ''' <summary>
        ''' Only ID, Name and a new copy of the integer list exist on this type, so copying those
        ''' three duplicates the whole record.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList24(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' 523 Int32 values, 2092 bytes, come right after the name in every version.
                For i As Integer = 1 To 523
                    UnknownIntegers.Add(.ReadInt32)
                Next
                ' From Version 130 on, three more values are appended, giving 526 in total.
                If Version >= 130 Then
                    For i As Integer = 1 To 3
                        UnknownIntegers.Add(.ReadInt32)
                    Next
                End If
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Every value Read added is written, so the count follows the version.
                For i As Integer = 1 To UnknownIntegers.Count
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 36 unnamed integers, with no version gates.
    ''' </summary>
    Class TransformGem
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.TransformGem
        End Sub

        ''' <summary>
        ''' Copies ID, Name and a fresh list, which are the only data this type holds.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New TransformGem(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' The count is fixed at 36, and Write uses the same literal; the two numbers must
                ' stay equal for records to stay aligned.
                For i As Integer = 1 To 36
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Indexes the list from 0 to 35, so it must hold at least 36 entries; any beyond
                ' that are not written.
                For i As Integer = 1 To 36
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 9 unnamed integers.
    ''' </summary>
    Class TransformGemTraining
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.TransformGemTraining
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New TransformGemTraining(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' 9 Int32 values, 36 bytes after the name.
                For i As Integer = 1 To 9
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Indexes 0 through 8, so the list must hold at least 9 entries.
                For i As Integer = 1 To 9
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and 15 unnamed integers, plus 3 more from Version 130, so 15 or 18
    ''' values.
    ''' </summary>
    Class TransformGem2
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.TransformGem2
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New TransformGem2(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' The base 15 values are present in every version.
                For i As Integer = 1 To 15
                    UnknownIntegers.Add(.ReadInt32)
                Next
                ' Extra values for Version 130 and later; Write then sends all 18 because it loops
                ' over the list count.
                If Version >= 130 Then
                    For i As Integer = 1 To 3
                        UnknownIntegers.Add(.ReadInt32)
                    Next
                End If
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Every value Read added is written, so the count follows the version.
                For i As Integer = 1 To UnknownIntegers.Count
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and 141 unnamed integers, plus 60 more from Version 130, so 141 or
    ''' 201 values in total.
    ''' </summary>
    Class UnknownList25
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList25
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList25(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' 141 Int32 values, 564 bytes, in every version.
                For i As Integer = 1 To 141
                    UnknownIntegers.Add(.ReadInt32)
                Next
                ' The 60 extra values for Version 130 and later add 240 bytes to each record.
                If Version >= 130 Then
                    For i As Integer = 1 To 60
                        UnknownIntegers.Add(.ReadInt32)
                    Next
                End If
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Every value Read added is written, so the count follows the version.
                For i As Integer = 1 To UnknownIntegers.Count
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 288 unnamed integers, with no version gates.
    ''' </summary>
    Class UnknownList26
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList26
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList26(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' 288 Int32 values, 1152 bytes after the name.
                For i As Integer = 1 To 288
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Uses the same fixed count as Read, indexing 0 through 287, so the list must hold
                ' at least 288 entries.
                For i As Integer = 1 To 288
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 11 unnamed integers.
    ''' </summary>
    Class UnknownList27
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList27
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList27(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                For i As Integer = 1 To 11
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Indexes 0 through 10, matching the 11 values Read adds.
                For i As Integer = 1 To 11
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 6 unnamed integers.
    ''' </summary>
    Class UnknownList28
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList28
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList28(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                For i As Integer = 1 To 6
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Indexes 0 through 5, matching the 6 values Read adds.
                For i As Integer = 1 To 6
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Item record with two named Int32 fields, LocationCount and EnergyDays, between the path IDs
    ''' and the trade fields. Read adds nothing to UnknownIntegers for this type.
    ''' </summary>
    Class Astrolabe
        Inherits ElementItem

        Private _LocationCount As Integer
        Private _EnergyDays As Integer

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.Astrolabe
        End Sub

        ''' <summary>
        ''' Copies every field that Read sets; no integer list is copied because this type's Read
        ''' fills none.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New Astrolabe(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.DropPathID = Me.DropPathID
            NewElement.IconPathID = Me.IconPathID
            NewElement.LocationCount = Me.LocationCount
            NewElement.EnergyDays = Me.EnergyDays
            NewElement.SellPrice = Me.SellPrice
            NewElement.BuyPrice = Me.BuyPrice
            NewElement.StackAmount = Me.StackAmount
            NewElement.TradeBehavior = Me.TradeBehavior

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

        ''' <summary>
        ''' Ten fields in fixed order: ID, Name, two path IDs, LocationCount, EnergyDays and the
        ''' four trade fields.
        ''' </summary>
        Friend Overrides Sub Read()
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                LocationCount = .ReadInt32
                EnergyDays = .ReadInt32
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                ' Saves the stream offset at which this record starts, taken before the ID is
                ' written.
                _position = CInt(.BaseStream.Position)
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(LocationCount)
                .Write(EnergyDays)
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(CInt(TradeBehavior))
            End With
        End Sub

        Public Property LocationCount() As Integer
            Get
                Return _LocationCount
            End Get
            Set(ByVal value As Integer)
                _LocationCount = value
            End Set
        End Property

        Public Property EnergyDays() As Integer
            Get
                Return _EnergyDays
            End Get
            Set(ByVal value As Integer)
                _EnergyDays = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Item record with one named Int32, EnergyDays, placed between the path IDs and the trade
    ''' fields, and no unnamed values.
    ''' </summary>
    Class AstrolabeRecharger
        Inherits ElementItem

        Private _EnergyDays As Integer

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.AstrolabeRecharger
        End Sub

        ''' <summary>
        ''' Copies all nine fields that Read sets.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New AstrolabeRecharger(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.DropPathID = Me.DropPathID
            NewElement.IconPathID = Me.IconPathID
            NewElement.EnergyDays = Me.EnergyDays
            NewElement.SellPrice = Me.SellPrice
            NewElement.BuyPrice = Me.BuyPrice
            NewElement.StackAmount = Me.StackAmount
            NewElement.TradeBehavior = Me.TradeBehavior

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

        ''' <summary>
        ''' Same layout as Astrolabe's Read without LocationCount, so each record is one Int32
        ''' shorter.
        ''' </summary>
        Friend Overrides Sub Read()
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                EnergyDays = .ReadInt32
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                ' Saves the start offset of this record before any field is written, as VIPCard
                ' and Astrolabe do.
                _position = CInt(.BaseStream.Position)
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(EnergyDays)
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(CInt(TradeBehavior))
            End With
        End Sub

        Public Property EnergyDays() As Integer
            Get
                Return _EnergyDays
            End Get
            Set(ByVal value As Integer)
                _EnergyDays = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 90 unnamed integers.
    ''' </summary>
    Class UnknownList29
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList29
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList29(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                ' 90 Int32 values, 360 bytes after the name.
                For i As Integer = 1 To 90
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Indexes 0 through 89, so the list must hold at least 90 entries.
                For i As Integer = 1 To 90
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Record of an ID, a name and exactly 600 unnamed integers, 2400 bytes after the name.
    ''' </summary>
    Class UnknownList30
        Inherits Element

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList30
        End Sub

        Friend Overrides Function Clone() As Element
            Dim NewElement As New UnknownList30(Me.ElementFile)
            NewElement.ID = Me.ID
            NewElement.Name = Me.Name
            NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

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
            With Me.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = New String(.ReadChars(32))
                For i As Integer = 1 To 600
                    _UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub

        Friend Overrides Sub Write()
            With Me.ElementFile.BinaryWriter
                .Write(ID)
                WriteString(Me.ElementFile.BinaryWriter, 32, Name)
                ' Uses the same fixed count of 600 as Read, indexing the list from 0 to 599.
                For i As Integer = 1 To 600
                    .Write(UnknownIntegers(i - 1))
                Next
            End With
        End Sub
    End Class
End Namespace
