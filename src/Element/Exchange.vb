' Models an exchange record as a fixed grid of 4 tabs, each with an 8-character name and 8 rows of
' 6 items, where every item is 12 Int32 fields; a trailing Int32 follows the grid. Read builds the
' nested ExchangeTab, ExchangeRow and ExchangeItem objects while walking the stream tab by tab,
' row by row and item by item. Write walks the same nesting in the same order, so the two must
' change together. Clone rebuilds the whole grid with new objects rather than sharing them, and
' the Tabs setter refuses arrays whose length is not 4.
Imports System.ComponentModel, System.Drawing.Design

Namespace Element
Class Exchange : Inherits Element
    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        Me._ListType = Common.ListType.Exchange
    End Sub
    ''' <summary>
    ''' Every tab, row and item is created anew and copied field by field, so editing the clone's
    ''' grid never alters this record; that is 4 × 8 × 6 = 192 items copied.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim MyClone = New Exchange(Me.ElementFile) With {.ID = Me.ID, .Name = Me.Name}

        ReDim MyClone.Tabs(3)
        For a = 1 To 4
            ' Only the tab name is carried over by the initializer; Rows is rebuilt below.
            Dim NewTab As New ExchangeTab With {.Name = Me.Tabs(a - 1).Name}
            ReDim NewTab.Rows(7)
            For b = 1 To 8
                Dim NewRow As New ExchangeRow
                ReDim NewRow.Items(5)
                For c = 1 To 6
                    Dim NewItem As New ExchangeItem
                    NewItem.ItemID = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).ItemID
                    NewItem.ItemQty = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).ItemQty
                    NewItem.RequiredItem1 = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem1
                    NewItem.RequiredItem1Qty = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem1Qty
                    NewItem.RequiredItem2 = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem2
                    NewItem.RequiredItem2Qty = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem2Qty
                    NewItem.RequiredRepType = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredRepType
                    NewItem.RequiredRepAmount = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredRepAmount
                    ' Unknown1 and Unknown2 are fields rather than properties but are copied like
                    ' the rest so the clone writes out identically.
                    NewItem.Unknown1 = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).Unknown1
                    NewItem.Unknown2 = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).Unknown2
                    NewItem.RequiredBattlePoints = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredBattlePoints
                    NewItem.RequiredBattleAmount = Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredBattleAmount
                    NewRow.Items(c - 1) = NewItem
                Next
                NewTab.Rows(b - 1) = NewRow
            Next
            MyClone.Tabs(a - 1) = NewTab
        Next

        ' The clone joins the element list before its UnknownIntegers copy is set; both happen
        ' before it is returned, so callers receive a complete object.
        Me.ElementList.Add(MyClone)
        MyClone.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)

        Return MyClone
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Import()
    End Sub
    Friend Overrides Sub Export()
    End Sub

    Friend Overrides Sub Read()
        Dim BR = Me.ElementFile.BinaryReader

        Me.ID = BR.ReadInt32
        Me.Name = New String(BR.ReadChars(32))

        ' Upper bounds 3, 7 and 5 give arrays of 4, 8 and 6, matching the loop counts 1 To 4, 1 To
        ' 8 and 1 To 6.
        ReDim Me.Tabs(3)
        For a = 1 To 4
            Dim NewTab As New ExchangeTab
            ' Each tab name occupies an 8-character field just before that tab's rows.
            NewTab.Name = New String(BR.ReadChars(8))
            ReDim NewTab.Rows(7)
            For b = 1 To 8
                Dim NewRow As New ExchangeRow
                ReDim NewRow.Items(5)
                For c = 1 To 6
                    Dim NewItem As New ExchangeItem
                    ' Each item's twelve Int32 values come in this fixed order; for example, a tab
                    ' holds 8 × 6 = 48 items, or 576 integers after its name.
                    NewItem.ItemID = BR.ReadInt32
                    NewItem.ItemQty = BR.ReadInt32
                    NewItem.RequiredItem1 = BR.ReadInt32
                    NewItem.RequiredItem1Qty = BR.ReadInt32
                    NewItem.RequiredItem2 = BR.ReadInt32
                    NewItem.RequiredItem2Qty = BR.ReadInt32
                    ' RequiredRepType takes the raw integer; a value outside RepType's named
                    ' members is still kept as its number and written back unchanged.
                    NewItem.RequiredRepType = BR.ReadInt32
                    NewItem.RequiredRepAmount = BR.ReadInt32
                    NewItem.Unknown1 = BR.ReadInt32
                    NewItem.Unknown2 = BR.ReadInt32
                    NewItem.RequiredBattlePoints = BR.ReadInt32
                    NewItem.RequiredBattleAmount = BR.ReadInt32
                    NewRow.Items(c - 1) = NewItem
                Next
                NewTab.Rows(b - 1) = NewRow
            Next
            Me.Tabs(a - 1) = NewTab
        Next

        ' The last Int32 follows all four tabs and is kept as UnknownIntegers(0).
        Me.UnknownIntegers.Add(BR.ReadInt32)
    End Sub
    Friend Overrides Sub Write()
        Dim BW = Me.ElementFile.BinaryWriter
        ' Records the offset at which this record starts in the output stream.
        Me._position = BW.BaseStream.Position

        BW.Write(Me.ID)
        Common.WriteString(BW, 32, Me.Name)

        ' The loops mirror Read's nesting exactly and assume all four tabs, eight rows per tab and
        ' six items per row are present.
        For a = 1 To 4
            ' Each name goes into the same 8-character width that Read consumed.
            Common.WriteString(BW, 8, Me.Tabs(a - 1).Name)
            For b = 1 To 8
                For c = 1 To 6
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).ItemID)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).ItemQty)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem1)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem1Qty)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem2)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredItem2Qty)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredRepType)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredRepAmount)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).Unknown1)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).Unknown2)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredBattlePoints)
                    BW.Write(Me.Tabs(a - 1).Rows(b - 1).Items(c - 1).RequiredBattleAmount)
                Next
            Next
        Next

        ' Written last, after the grid, matching where Read found it.
        BW.Write(Me.UnknownIntegers.Item(0))
    End Sub

    ''' <summary>
    ''' Backing array for the four tabs; Read and Clone create it with ReDim, and the setter below
    ''' guards its length.
    ''' </summary>
    Private _Tabs() As ExchangeTab
    <Editor(GetType(JadeEdit.UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Public Property Tabs() As ExchangeTab()
        Get
            Return _Tabs
        End Get
        Set(ByVal value As ExchangeTab())
            ' Only a four-element array is accepted; any other length shows a message and keeps
            ' the current tabs.
            If value.Count() <> 4 Then
                MsgBox("You cannot add or remove tabs.")
                Exit Property
            End If
            _Tabs = value
        End Set
    End Property

    Public Class ExchangeTab
        Private _Name As String
        <Category("Basic Information"), Description("Name of this item. Cannot be longer than 32 unicode characters.")>
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                ' A longer name is rejected with a message and the old name stays; accepted names
                ' pass through Common.FixString.
                If value.Length > 8 Then
                    MsgBox("Cannot be greater than 8 characters.")
                    Exit Property
                End If
                _Name = Common.FixString(value)
            End Set
        End Property
        ''' <summary>
        ''' Holds the tab's eight rows, sized by ReDim Rows(7) in Read and Clone.
        ''' </summary>
        Private _Rows() As ExchangeRow
        <Editor(GetType(JadeEdit.UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property Rows() As ExchangeRow()
            Get
                Return _Rows
            End Get
            Set(ByVal value As ExchangeRow())
                _Rows = value
            End Set
        End Property
    End Class
    Public Class ExchangeRow
        ''' <summary>
        ''' Every row shows the same caption in editors, since rows carry no name of their own.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "Row"
        End Function
        ''' <summary>
        ''' Holds one row's six items; Read and Clone size it with ReDim Items(5).
        ''' </summary>
        Private _Items() As ExchangeItem
        <Editor(GetType(JadeEdit.UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property Items() As ExchangeItem()
            Get
                Return _Items
            End Get
            Set(ByVal value As ExchangeItem())
                _Items = value
            End Set
        End Property
    End Class
    Public Class ExchangeItem
        Public Overrides Function ToString() As String
            ' Shows the item and quantity; for example, ItemID 1234 with ItemQty 5 becomes "1234
            ' (x5)".
            Return Me.ItemID & " (x" & Me.ItemQty & ")"
        End Function
        Private _ItemID As Integer
        Public Property ItemID() As Integer
            Get
                Return _ItemID
            End Get
            Set(ByVal value As Integer)
                _ItemID = value
            End Set
        End Property
        Private _ItemQty As Integer
        Public Property ItemQty() As Integer
            Get
                Return _ItemQty
            End Get
            Set(ByVal value As Integer)
                _ItemQty = value
            End Set
        End Property
        Private _RequiredItem1 As Integer
        Public Property RequiredItem1() As Integer
            Get
                Return _RequiredItem1
            End Get
            Set(ByVal value As Integer)
                _RequiredItem1 = value
            End Set
        End Property
        Private _RequiredItem1Qty As Integer
        Public Property RequiredItem1Qty() As Integer
            Get
                Return _RequiredItem1Qty
            End Get
            Set(ByVal value As Integer)
                _RequiredItem1Qty = value
            End Set
        End Property
        Private _RequiredItem2 As Integer
        Public Property RequiredItem2() As Integer
            Get
                Return _RequiredItem2
            End Get
            Set(ByVal value As Integer)
                _RequiredItem2 = value
            End Set
        End Property
        Private _RequiredItem2Qty As Integer
        Public Property RequiredItem2Qty() As Integer
            Get
                Return _RequiredItem2Qty
            End Get
            Set(ByVal value As Integer)
                _RequiredItem2Qty = value
            End Set
        End Property
        Private _RequiredRepType As RepType
        Public Property RequiredRepType() As RepType
            Get
                Return _RequiredRepType
            End Get
            Set(ByVal value As RepType)
                _RequiredRepType = value
            End Set
        End Property
        Private _RequiredRepAmount As Integer
        Public Property RequiredRepAmount() As Integer
            Get
                Return _RequiredRepAmount
            End Get
            Set(ByVal value As Integer)
                _RequiredRepAmount = value
            End Set
        End Property
        ''' <summary>
        ''' Declared as Friend fields rather than public properties, so property-based editors such
        ''' as a property grid do not list them, yet Read, Write and Clone still carry them.
        ''' </summary>
        Friend Unknown1 As Integer
        Friend Unknown2 As Integer
        Private _RequiredBattlePoints As Integer
        Public Property RequiredBattlePoints() As Integer
            Get
                Return _RequiredBattlePoints
            End Get
            Set(ByVal value As Integer)
                _RequiredBattlePoints = value
            End Set
        End Property
        Private _RequiredBattleAmount As Integer
        Public Property RequiredBattleAmount() As Integer
            Get
                Return _RequiredBattleAmount
            End Get
            Set(ByVal value As Integer)
                _RequiredBattleAmount = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Values run from &amp;H1 to &amp;HF and hold the Int32 read for RequiredRepType.
    ''' </summary>
    Public Enum RepType
        Jadeon_Honor = &H1
        Skysong_Honor = &H2
        Vim_Honor = &H3
        Lupin_Honor = &H4
        Piety = &H5
        Romance = &H6
        Culture = &H7
        Expertise = &H8
        Dagos_Affinity = &H9
        Felkin_Affinity = &HA
        Fuwa_Affinity = &HB
        Unknown12 = &HC
        Unknown13 = &HD
        Unknown14 = &HE
        Unknown15 = &HF
    End Enum

End Class
End Namespace
