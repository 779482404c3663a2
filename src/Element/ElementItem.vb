' Maps the fixed binary record layouts of several element lists onto Element and ElementItem
' subclasses, one class per list kind. Each class's Read pulls its fields in a fixed order from
' the owning ElementFile's BinaryReader. Its Write pushes the same fields back through the
' BinaryWriter in the same order, so a record read and then written keeps its layout. Values the
' code does not name are kept in UnknownIntegers, in the order they were read, and written back by
' position. Clone builds a copy on the same ElementFile and appends it to ElementList, while
' CanDelete reports whether a list kind allows removal.
Imports System.ComponentModel

Namespace Element

    ''' <summary>
    ''' Plain item record: ID, a 32-character name, drop and icon path IDs, sell and buy price,
    ''' stack amount and trade behavior, all held in members of ElementItem or Element rather than
    ''' in this class.
    ''' </summary>
    Class NormalItem
        Inherits ElementItem

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            ' Tags the instance with its list kind; every subclass here sets its own ListType
            ' right after the base constructor runs.
            _ListType = ListType.NormalItem
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            ' Builds a new NormalItem on the same ElementFile, copies the eight values the record
            ' holds, appends the copy to the base ElementList and returns that same object.
            With Me
                Dim E As New NormalItem(.ElementFile)
                ' The ID is copied unchanged, so the clone and its source carry the same ID until
                ' the caller assigns a new one.
                E.ID = .ID
                E.Name = .Name
                E.DropPathID = .DropPathID
                E.IconPathID = .IconPathID
                E.SellPrice = .SellPrice
                E.BuyPrice = .BuyPrice
                E.StackAmount = .StackAmount
                E.TradeBehavior = .TradeBehavior
                MyBase.ElementList.Add(E)
                Return E
            End With
        End Function
        ''' <summary>
        ''' Normal items may always be removed.
        ''' </summary>
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        ''' <summary>
        ''' The read order must stay identical to the write order in Write; every ReadInt32 consumes
        ''' four bytes, so one field out of place shifts every field after it.
        ''' </summary>
        Friend Overrides Sub Read()
            With MyBase.ElementFile.BinaryReader
                ID = .ReadInt32
                ' ReadChars(32) consumes the whole fixed-width name field, and New String keeps
                ' all 32 characters, including any trailing padding, in Name.
                Name = New String(.ReadChars(32))
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub
        Friend Overrides Sub Write()
            '* Save file stream position at start
            With MyBase.ElementFile.BinaryWriter
                ' Records the stream offset at which this record begins, captured before the first
                ' field is written.
                _Position = .BaseStream.Position
                .Write(ID)
                ' Writing the name with width 32 keeps the field as wide as ReadChars(32) expects,
                ' so the integers after it stay aligned.
                WriteString(MyBase.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(TradeBehavior)
            End With
        End Sub

    End Class

    ''' <summary>
    ''' Smallest record layout in the file: an ID followed by the 32-character name.
    ''' </summary>
    Class MineType
        Inherits Element

        '*Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.MineType
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New MineType(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                ' Appends the copy to ElementList, as the other Clone methods do, before handing
                ' it back.
                ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                ' The Char array from ReadChars is converted to a String when it is assigned to
                ' Name.
                Name = .ReadChars(32)
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
            End With
        End Sub
    End Class

    ''' <summary>
    ''' Mine record: named requirement and harvest fields, 16 item/chance slots, two drop counts
    ''' with chances, two required task IDs, a summoned monster, and 26 unnamed integers interleaved
    ''' at fixed points. Read records where each unnamed value sits through its index in
    ''' UnknownIntegers, and Write replays them by index.
    ''' </summary>
    Class Mine
        Inherits Element

        Private _Type As Integer
        Private _RequiredLevel As Integer
        Private _RequiredItem As Integer
        ''' <summary>
        ''' YesNo flags such as this one are stored as enums but read from, and written as, the
        ''' four-byte integer fields of the record.
        ''' </summary>
        Private _RequiredItemConsumed As YesNo
        Private _MinHarvestTime As Integer
        Private _MaxHarvestTime As Integer
        Private _PathID As Integer
        ''' <summary>
        ''' Holds exactly 16 entries once Read has run; Write and Clone index slots 0 to 15 without
        ''' checking the length.
        ''' </summary>
        Private _Items() As Item
        Public ItemCount1 As Integer
        Public ItemCount1Chance As Single
        Public ItemCount2 As Integer
        Public ItemCount2Chance As Single
        ''' <summary>
        ''' Always two task IDs after Read, matching the two consecutive integers in the record.
        ''' </summary>
        Public RequiredTasks() As Integer
        Private _Uninterruptable As YesNo
        Public SummonMonster As Integer
        Public SummonMonsterQty As Integer
        Public SummonMonsterChance As Single
        Private _NoDespawn As YesNo
        Public AIPolicy As Integer
        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.Mine
        End Sub

        '* Properties
        <Editor(GetType(UITypeEditor.ListValidateEditor), _
       GetType(System.Drawing.Design.UITypeEditor))> _
       <UITypeEditor.ListValidateAttribute(ListType.MineType)> _
        Public Property Type() As Integer
            Get
                Return _Type
            End Get
            Set(ByVal value As Integer)
                _Type = value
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
        Public Property RequiredItem() As Integer
            Get
                Return _RequiredItem
            End Get
            Set(ByVal value As Integer)
                _RequiredItem = value
            End Set
        End Property
        Public Property RequiredItemConsumed() As YesNo
            Get
                Return _RequiredItemConsumed
            End Get
            Set(ByVal value As YesNo)
                _RequiredItemConsumed = value
            End Set
        End Property
        Public Property MinHarvestTime() As Integer
            Get
                Return _MinHarvestTime
            End Get
            Set(ByVal value As Integer)
                _MinHarvestTime = value
            End Set
        End Property
        Public Property MaxHarvestTime() As Integer
            Get
                Return _MaxHarvestTime
            End Get
            Set(ByVal value As Integer)
                _MaxHarvestTime = value
            End Set
        End Property
        Public Property PathID() As Integer
            Get
                Return _PathID
            End Get
            Set(ByVal value As Integer)
                _PathID = value
            End Set
        End Property
        ''' <summary>
        ''' The array is edited through FixedCollectionEditor; it must still have 16 entries
        ''' afterwards, because Write and Clone read indices 0 to 15.
        ''' </summary>
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Items() As Item()
            Get
                Return _Items
            End Get
            Set(ByVal value As Item())
                _Items = value
            End Set
        End Property
        Public Property Uninterruptable() As YesNo
            Get
                Return _Uninterruptable
            End Get
            Set(ByVal value As YesNo)
                _Uninterruptable = value
            End Set
        End Property
        Public Property NoDespawn() As YesNo
            Get
                Return _NoDespawn
            End Get
            Set(ByVal value As YesNo)
                _NoDespawn = value
            End Set
        End Property

        '* Methods
        Friend Overrides Function Clone() As Element
            ' Deep copy: each of the 16 items is rebuilt as a new Item, RequiredTasks is copied to
            ' a new array and UnknownIntegers to a new list, so edits to the clone do not reach
            ' the source. The source must already be populated; a Nothing Items, RequiredTasks or
            ' UnknownIntegers throws here.
            With Me
                Dim E As New Mine(.ElementFile)
                E.ID = .ID
                E.Type = .Type
                E.Name = .Name
                E.RequiredLevel = .RequiredLevel
                E.RequiredItem = .RequiredItem
                E.RequiredItemConsumed = .RequiredItemConsumed
                E.MinHarvestTime = .MinHarvestTime
                E.MaxHarvestTime = .MaxHarvestTime
                E.PathID = .PathID
                ' ReDim takes the upper bound, so 15 gives 16 slots, indices 0 to 15, matched by
                ' the 1-to-16 loop using i - 1.
                ReDim E.Items(15)
                For i = 1 To 16
                    Dim V As New Item
                    V.ItemID = .Items(i - 1).ItemID
                    V.Chance = .Items(i - 1).Chance
                    E.Items(i - 1) = V
                Next
                E.ItemCount1 = .ItemCount1
                E.ItemCount1Chance = .ItemCount1Chance
                E.ItemCount2 = .ItemCount2
                E.ItemCount2Chance = .ItemCount2Chance
                ' Array.Clone returns a new Integer array holding the same two values; because the
                ' elements are value types, the arrays are fully independent.
                E.RequiredTasks = CType(.RequiredTasks.Clone(), Integer())
                E.Uninterruptable = .Uninterruptable
                E.SummonMonster = .SummonMonster
                E.SummonMonsterChance = .SummonMonsterChance
                E.SummonMonsterQty = .SummonMonsterQty
                E.NoDespawn = .NoDespawn
                E.AIPolicy = .AIPolicy
                ' A new List built from the old one keeps all 26 unnamed values in their original
                ' order, which is the order Write relies on.
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                MyBase.ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        ''' <summary>
        ''' Read appends to UnknownIntegers, so it expects a fresh instance with an empty list.
        ''' Calling it twice on one object would leave Write replaying the first read's values at
        ''' indices 0 to 25.
        ''' </summary>
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Type = .ReadInt32
                Name = .ReadChars(32)
                ' Becomes UnknownIntegers index 0 and sits between the name and RequiredLevel.
                UnknownIntegers.Add(.ReadInt32)
                RequiredLevel = .ReadInt32
                RequiredItem = .ReadInt32
                RequiredItemConsumed = .ReadInt32
                MinHarvestTime = .ReadInt32
                MaxHarvestTime = .ReadInt32
                ' These three become indices 1, 2 and 3 and follow MaxHarvestTime.
                UnknownIntegers.Add(.ReadInt32)
                UnknownIntegers.Add(.ReadInt32)
                UnknownIntegers.Add(.ReadInt32)
                PathID = .ReadInt32
                ' Sixteen pairs follow, each an Int32 item ID and a Single chance, giving eight
                ' bytes per slot.
                ReDim _Items(15)
                For i = 1 To 16
                    Dim V As New Item
                    V.ItemID = .ReadInt32
                    V.Chance = .ReadSingle
                    _Items(i - 1) = V
                Next
                ItemCount1 = .ReadInt32
                ItemCount1Chance = .ReadSingle
                ItemCount2 = .ReadInt32
                ItemCount2Chance = .ReadSingle
                ' ReDim with upper bound 1 gives the two slots filled by the next two reads.
                ReDim RequiredTasks(1)
                RequiredTasks(0) = .ReadInt32
                RequiredTasks(1) = .ReadInt32
                Uninterruptable = .ReadInt32
                SummonMonster = .ReadInt32
                SummonMonsterQty = .ReadInt32
                SummonMonsterChance = .ReadSingle
                ' Thirteen values become indices 4 to 16 and sit between SummonMonsterChance and
                ' NoDespawn.
                For i = 1 To 13
                    UnknownIntegers.Add(.ReadInt32)
                Next
                NoDespawn = .ReadInt32
                ' Index 17, the only value between NoDespawn and AIPolicy.
                UnknownIntegers.Add(.ReadInt32)
                AIPolicy = .ReadInt32
                ' The last eight values become indices 18 to 25, so a full read leaves 1 + 3 + 13
                ' + 1 + 8 = 26 entries.
                For i = 1 To 8
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub
        ''' <summary>
        ''' Mirrors Read field for field. The fixed indices here require UnknownIntegers to hold at
        ''' least 26 entries in read order, otherwise an ArgumentOutOfRangeException is thrown
        ''' partway through the record.
        ''' </summary>
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position
                .Write(ID)
                .Write(Type)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' Index 0 goes back between the name and RequiredLevel, where Read found it.
                .Write(UnknownIntegers(0))
                .Write(RequiredLevel)
                .Write(RequiredItem)
                .Write(RequiredItemConsumed)
                .Write(MinHarvestTime)
                .Write(MaxHarvestTime)
                ' Writes indices 1 to 3, the three values Read took after MaxHarvestTime.
                For i = 1 To 3
                    .Write(UnknownIntegers.Item(i))
                Next
                .Write(PathID)
                ' Writes each slot as an Int32 ID and then a Single chance, the same pairing Read
                ' uses; all 16 slots must hold an Item, not Nothing.
                For i = 1 To 16
                    .Write(_Items(i - 1).ItemID)
                    .Write(_Items(i - 1).Chance)
                Next
                .Write(Me.ItemCount1)
                .Write(Me.ItemCount1Chance)
                .Write(Me.ItemCount2)
                .Write(Me.ItemCount2Chance)
                .Write(Me.RequiredTasks(0))
                .Write(Me.RequiredTasks(1))
                .Write(Uninterruptable)
                .Write(Me.SummonMonster)
                .Write(Me.SummonMonsterQty)
                .Write(Me.SummonMonsterChance)
                ' i runs 4 to 16, which writes 13 values and matches the 13 read after
                ' SummonMonsterChance.
                For i = 4 To 16
                    .Write(UnknownIntegers(i))
                Next
                .Write(NoDespawn)
                ' Index 17 goes back between NoDespawn and AIPolicy.
                .Write(UnknownIntegers(17))
                .Write(Me.AIPolicy)
                ' Indices 18 to 25 close the record with the eight trailing values.
                For i = 18 To 25
                    .Write(UnknownIntegers(i))
                Next

            End With
        End Sub

        '* Class for Mine Items
        Class Item
            ''' <summary>
            ''' One drop slot of a mine: an item ID and its chance as a Single.
            ''' </summary>
            Private _ItemID As Integer
            Private _Chance As Single

            ''' <summary>
            ''' Used as the slot's display text; ItemID 1234 with Chance 0.25 formats with
            ''' FormatPercent's regional defaults, for example as 1234 (25.00%).
            ''' </summary>
            Public Overloads Overrides Function ToString() As String
                Return ItemID & " (" & FormatPercent(Chance) & ")"
            End Function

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
        End Class

    End Class


    ''' <summary>
    ''' Same two-field layout as MineType: an ID and the 32-character name.
    ''' </summary>
    Class UnknownList11
        Inherits Element

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList11
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New UnknownList11(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
            End With
        End Sub

    End Class


    ''' <summary>
    ''' Record of an ID, the 32-character name and six unnamed integers kept in UnknownIntegers.
    ''' </summary>
    Class UnknownList12
        Inherits Element

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList12
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New UnknownList12(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                ' Copies the six unnamed values into a new list, so the clone's list can change
                ' without touching the source.
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                ' Appends exactly six values, indices 0 to 5, which Write replays in the same
                ' order.
                For i = 1 To 6
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' i - 1 runs 0 to 5; a list with fewer than six entries throws here.
                For i = 1 To 6
                    .Write(UnknownIntegers(i - 1))
                Next

            End With
        End Sub

    End Class

    ''' <summary>
    ''' Item record that adds a firework path ID and two unnamed integers between the icon path and
    ''' the sell price; the trade fields come from ElementItem.
    ''' </summary>
    Class Firework
        Inherits ElementItem
        Private _FireworkPathID As Integer

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.Firework
        End Sub

        '* Properties
        Public Property FireworkPathID() As Integer
            Get
                Return _FireworkPathID
            End Get
            Set(ByVal value As Integer)
                _FireworkPathID = value
            End Set
        End Property

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New Firework(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                E.DropPathID = .DropPathID
                E.IconPathID = .IconPathID
                E.FireworkPathID = .FireworkPathID
                E.SellPrice = .SellPrice
                E.BuyPrice = .BuyPrice
                E.StackAmount = .StackAmount
                E.TradeBehavior = .TradeBehavior
                ' Carries over the two unnamed integers as a separate list, so Write on the clone
                ' has indices 0 and 1 to write.
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                MyBase.ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With MyBase.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                FireworkPathID = .ReadInt32
                ' These two become indices 0 and 1 and sit between FireworkPathID and SellPrice.
                UnknownIntegers.Add(.ReadInt32)
                UnknownIntegers.Add(.ReadInt32)
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                _Position = .BaseStream.Position
                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                .Write(FireworkPathID)
                ' Indices 0 and 1 return to the slots after FireworkPathID, so the list must hold
                ' both.
                .Write(UnknownIntegers(0))
                .Write(UnknownIntegers(1))
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(TradeBehavior)
            End With
        End Sub

    End Class


    ''' <summary>
    ''' Single level-curve record: four 200-entry Double tables, a 100-entry Integer table, two
    ''' unnamed Integer tables of 10 and 100 entries, a 200-entry Double pet table, and a 500-entry
    ''' Integer table only when Version is at least 137.
    ''' </summary>
    Class LevelCurve
        Inherits Element
        Private _NonAscended() As Double
        Private _Ascended() As Double
        Private _TwiceAscended() As Double
        Private _ThriceAscended() As Double
        ''' <summary>
        ''' Integer table of 100 entries, unlike the Double tables beside it.
        ''' </summary>
        Private _Esper() As Integer
        ''' <summary>
        ''' The two unnamed tables have no public properties, yet Read fills them and Write writes
        ''' them back so the record keeps its length.
        ''' </summary>
        Private _UnknownInteger1() As Integer
        Private _UnknownInteger2() As Integer
        Private _Pet() As Double
        ''' <summary>
        ''' Filled only when Version is 137 or above; below that it stays Nothing, and Write skips
        ''' it under the same test.
        ''' </summary>
        Private _UnknownVer137() As Integer

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.LevelCurve
        End Sub

        '* Properties
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property NonAscended() As Double()
            Get
                Return _NonAscended
            End Get
            Set(ByVal value As Double())
                _NonAscended = value
            End Set
        End Property
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Ascended() As Double()
            Get
                Return _Ascended
            End Get
            Set(ByVal value As Double())
                _Ascended = value
            End Set
        End Property
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property TwiceAscended() As Double()
            Get
                Return _TwiceAscended
            End Get
            Set(ByVal value As Double())
                _TwiceAscended = value
            End Set
        End Property
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ThriceAscended() As Double()
            Get
                Return _ThriceAscended
            End Get
            Set(ByVal value As Double())
                _ThriceAscended = value
            End Set
        End Property
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Esper() As Integer()
            Get
                Return _Esper
            End Get
            Set(ByVal value As Integer())
                _Esper = value
            End Set
        End Property
        <Editor(GetType(UITypeEditor.FixedCollectionEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Pet() As Double()
            Get
                Return _Pet
            End Get
            Set(ByVal value As Double())
                _Pet = value
            End Set
        End Property

        '* Methods
        Friend Overrides Function Clone() As Element
            ' Cloning is refused: the user sees a message box and the caller receives Nothing,
            ' which the caller has to handle.
            MsgBox("You cannot clone this item.")
            Return Nothing
        End Function
        Friend Overrides Function CanDelete() As Boolean
            ' The level curve can never be removed.
            Return False
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)

                '* Get array of values for each class
                ReDim NonAscended(199)
                ' ReDim with upper bound 199 gives 200 slots, matched by the 1-to-200 loop using i
                ' - 1; each ReadDouble consumes eight bytes.
                For i = 1 To 200
                    NonAscended(i - 1) = .ReadDouble
                Next

                ReDim Ascended(199)
                For i = 1 To 200
                    Ascended(i - 1) = .ReadDouble
                Next

                ReDim TwiceAscended(199)
                For i = 1 To 200
                    TwiceAscended(i - 1) = .ReadDouble
                Next

                ReDim ThriceAscended(199)
                For i = 1 To 200
                    ThriceAscended(i - 1) = .ReadDouble
                Next

                ' Switches to ReadInt32 for this table, so the record mixes 8-byte and 4-byte
                ' entries, and Write has to use the same element types.
                ReDim _Esper(99)
                For i = 1 To 100
                    _Esper(i - 1) = .ReadInt32
                Next

                ReDim _UnknownInteger1(9)
                For i = 1 To 10
                    _UnknownInteger1(i - 1) = .ReadInt32
                Next

                ReDim _UnknownInteger2(99)
                For i = 1 To 100
                    _UnknownInteger2(i - 1) = .ReadInt32
                Next

                ReDim _Pet(199)
                For i = 1 To 200
                    _Pet(i - 1) = .ReadDouble
                Next

                ' The record length depends on Version: at 137 or above, 500 extra Int32 values
                ' follow the pet table, and below that the record ends after it.
                If Version >= 137 Then
                    ReDim _UnknownVer137(499)
                    For i = 1 To 500
                        _UnknownVer137(i - 1) = .ReadInt32
                    Next
                End If

            End With
        End Sub
        ''' <summary>
        ''' Writes the tables in Read's order and with Read's counts. Each array must keep the
        ''' length Read gave it; an array swapped through the property grid for a shorter one throws
        ''' IndexOutOfRangeException here.
        ''' </summary>
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' Standard Classes
                For i = 1 To 200
                    ' Writing the Double elements selects BinaryWriter's eight-byte overload,
                    ' keeping each entry as wide as ReadDouble consumed.
                    .Write(NonAscended(i - 1))
                Next
                For i = 1 To 200
                    .Write(Ascended(i - 1))
                Next
                For i = 1 To 200
                    .Write(TwiceAscended(i - 1))
                Next
                For i = 1 To 200
                    .Write(ThriceAscended(i - 1))
                Next
                ' Esper
                For i = 1 To 100
                    .Write(_Esper(i - 1))
                Next

                For i = 1 To 10
                    .Write(_UnknownInteger1(i - 1))
                Next

                For i = 1 To 100
                    .Write(_UnknownInteger2(i - 1))
                Next

                ' Pet
                For i = 1 To 200
                    .Write(_Pet(i - 1))
                Next

                ' Uses the same Version test as Read, so a record read without the extra table is
                ' written without it.
                If Version >= 137 Then
                    For i = 1 To 500
                        .Write(_UnknownVer137(i - 1))
                    Next
                End If
            End With
        End Sub

    End Class


    ''' <summary>
    ''' Record of an ID, the 32-character name and twenty unnamed integers.
    ''' </summary>
    Class UnknownList13
        Inherits Element

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList13
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New UnknownList13(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                ' Appends twenty values, indices 0 to 19, which Write replays in the same order.
                For i = 1 To 20
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' Needs all twenty entries; i - 1 reaches index 19.
                For i = 1 To 20
                    .Write(UnknownIntegers(i - 1))
                Next

            End With
        End Sub

    End Class

    ''' <summary>
    ''' Record of an ID, the 32-character name and 256 unnamed integers.
    ''' </summary>
    Class UnknownList14
        Inherits Element

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.UnknownList14
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New UnknownList14(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                ' Appends 256 values, indices 0 to 255; Write expects the full count.
                For i = 1 To 256
                    UnknownIntegers.Add(.ReadInt32)
                Next
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' i - 1 reaches index 255, so a shorter list throws partway through the record.
                For i = 1 To 256
                    .Write(UnknownIntegers(i - 1))
                Next

            End With
        End Sub

    End Class

    ''' <summary>
    ''' Record of an ID, the 32-character name, five item/function pairs and two unnamed integers;
    ''' it can be neither cloned nor deleted.
    ''' </summary>
    Class ResetService
        Inherits Element
        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.ResetService
        End Sub

        ''' <summary>
        ''' One of the five slots: an item ID followed by its function value, each a four-byte
        ''' integer.
        ''' </summary>
        Public Class Item
            Public ItemID As Integer
            Public ItemFunction As Integer
        End Class
        Private _Items() As Item
        '* Methods
        Friend Overrides Function Clone() As Element
            ' Cloning is refused with a message box and the method returns Nothing.
            MsgBox("This item cannot be cloned.")
            Return Nothing
        End Function
        Friend Overrides Function CanDelete() As Boolean
            ' This record cannot be removed.
            Return False
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                ' Upper bound 4 gives the five slots filled by the following loop.
                ReDim _Items(4)
                For i = 1 To 5
                    Dim V As New Item
                    V.ItemID = .ReadInt32
                    V.ItemFunction = .ReadInt32
                    _Items(i - 1) = V
                Next
                ' The two trailing values become indices 0 and 1, which Write emits last.
                UnknownIntegers.Add(.ReadInt32)
                UnknownIntegers.Add(.ReadInt32)
            End With
        End Sub
        Friend Overrides Sub Write()
            With ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(ElementFile.BinaryWriter, 32, Name)
                ' Writes each of the five pairs as ItemID then ItemFunction, matching Read; every
                ' slot must hold an Item.
                For i = 1 To 5
                    .Write(_Items(i - 1).ItemID)
                    .Write(_Items(i - 1).ItemFunction)
                Next
                .Write(UnknownIntegers(0))
                .Write(UnknownIntegers(1))

            End With
        End Sub

    End Class

    ''' <summary>
    ''' Item record with four GearType pairs between the icon path and the sell price.
    ''' </summary>
    Class RefineTalisman
        Inherits ElementItem
        ''' <summary>
        ''' One pair from the record: field a, then StatType, each a four-byte integer.
        ''' </summary>
        Public Class GearType
            Public a As Integer
            Public StatType As Integer
        End Class
        ''' <summary>
        ''' Four entries after Read; Write indexes 0 to 3.
        ''' </summary>
        Private _GearTypes() As GearType

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.RefineTalisman
        End Sub

        '* Methods
        Friend Overrides Function Clone() As Element
            ' Copies the item fields onto a new RefineTalisman on the same ElementFile and appends
            ' it to ElementList.
            With Me
                Dim E As New RefineTalisman(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                E.DropPathID = .DropPathID
                E.IconPathID = .IconPathID
                ReDim E._GearTypes(3)
                For i = 1 To 4
                    Dim V As New GearType
                    V.a = ._GearTypes(i - 1).a
                    V.StatType = ._GearTypes(i - 1).StatType
                    E._GearTypes(i - 1) = V
                Next
                E._GearTypes = ._GearTypes
                E.SellPrice = .SellPrice
                E.BuyPrice = .BuyPrice
                E.StackAmount = .StackAmount
                E.TradeBehavior = .TradeBehavior
                MyBase.ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With MyBase.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                ' Upper bound 3 gives four slots, each filled with a new GearType read as two
                ' Int32 values.
                ReDim _GearTypes(3)
                For i = 1 To 4
                    Dim V As New GearType
                    V.a = .ReadInt32
                    V.StatType = .ReadInt32
                    _GearTypes(i - 1) = V
                Next

                ' The trade fields follow the four pairs, in the order Write also uses.
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub
        Friend Overrides Sub Write()
            With MyBase.ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(MyBase.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                ' Writes the four pairs in Read's order, a then StatType; all four slots must be
                ' set.
                For i = 1 To 4
                    .Write(_GearTypes(i - 1).a)
                    .Write(_GearTypes(i - 1).StatType)
                Next

                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(TradeBehavior)
            End With
        End Sub

    End Class

    ''' <summary>
    ''' Item record carrying a gear slot type and an added attribute, with one unnamed integer
    ''' between the icon path and the gear type.
    ''' </summary>
    Class ImbueTalisman
        Inherits ElementItem
        ''' <summary>
        ''' Enum value stored from, and written as, a four-byte integer of the record.
        ''' </summary>
        Private _GearType As GearSlotType
        Private _AddedAttribute As Integer

        '* Constructors
        Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)
            _ListType = ListType.ImbueTalisman
        End Sub

        '* Properties
        Property GearType() As GearSlotType
            Get
                Return _GearType
            End Get
            Set(ByVal value As GearSlotType)
                _GearType = value
            End Set
        End Property
        ''' <summary>
        ''' Edited through ListValidateEditor, with the attribute naming the AddedAttribute list for
        ''' that editor.
        ''' </summary>
        <Editor(GetType(UITypeEditor.ListValidateEditor), _
          GetType(System.Drawing.Design.UITypeEditor))> _
        <UITypeEditor.ListValidateAttribute(ListType.AddedAttribute)> _
        Property AddedAttribute() As Integer
            Get
                Return _AddedAttribute
            End Get
            Set(ByVal value As Integer)
                _AddedAttribute = value
            End Set
        End Property

        '* Methods
        Friend Overrides Function Clone() As Element
            With Me
                Dim E As New ImbueTalisman(.ElementFile)
                E.ID = .ID
                E.Name = .Name
                E.DropPathID = .DropPathID
                E.IconPathID = .IconPathID
                E.GearType = .GearType
                E.AddedAttribute = .AddedAttribute
                E.SellPrice = .SellPrice
                E.BuyPrice = .BuyPrice
                E.StackAmount = .StackAmount
                E.TradeBehavior = .TradeBehavior
                ' Carries over the unnamed integer so that Write on the clone has index 0.
                E.UnknownIntegers = New List(Of Integer)(.UnknownIntegers)
                MyBase.ElementList.Add(E)
                Return E
            End With
        End Function
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function
        Friend Overrides Sub Export()

        End Sub
        Friend Overrides Sub Import()

        End Sub
        Friend Overrides Sub Read()
            With MyBase.ElementFile.BinaryReader
                ID = .ReadInt32
                Name = .ReadChars(32)
                DropPathID = .ReadInt32
                IconPathID = .ReadInt32
                ' Index 0, the value between IconPathID and GearType.
                UnknownIntegers.Add(.ReadInt32)
                ' The Int32 from the file is assigned straight to the GearSlotType property.
                GearType = .ReadInt32
                AddedAttribute = .ReadInt32
                SellPrice = .ReadInt32
                BuyPrice = .ReadInt32
                StackAmount = .ReadInt32
                TradeBehavior = .ReadInt32
            End With
        End Sub
        Friend Overrides Sub Write()
            With MyBase.ElementFile.BinaryWriter
                '* Save file stream position at start
                _Position = .BaseStream.Position

                .Write(ID)
                WriteString(MyBase.ElementFile.BinaryWriter, 32, Name)
                .Write(DropPathID)
                .Write(IconPathID)
                ' Index 0 must exist; it goes back between IconPathID and GearType, where Read
                ' found it.
                .Write(UnknownIntegers(0))
                .Write(GearType)
                .Write(AddedAttribute)
                .Write(SellPrice)
                .Write(BuyPrice)
                .Write(StackAmount)
                .Write(TradeBehavior)
            End With
        End Sub

    End Class

End Namespace
