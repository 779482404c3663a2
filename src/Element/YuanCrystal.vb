' Models the yuan crystal element: an item with drop and icon path IDs, one unnamed integer, a
' maximum refine level, prices, a stack amount and a trade behavior. Read and Write handle these
' fields in the same order. Clone copies them into a new crystal and adds it to the element list.
Namespace Element

Class YuanCrystal
    Inherits ElementItem

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.YuanCrystal
    End Sub

    Friend Overrides Function Clone() As Element
        Dim E As New YuanCrystal(ElementFile)
        E.ID = Me.ID
        E.Name = Me.Name
        E.DropPathID = Me.DropPathID
        E.IconPathID = Me.IconPathID
        E.MaxRefineLevel = Me.MaxRefineLevel
        E.SellPrice = Me.SellPrice
        E.BuyPrice = Me.BuyPrice
        E.StackAmount = Me.StackAmount
        E.TradeBehavior = Me.TradeBehavior
        ' A new list is built so edits to the clone's integers leave this crystal alone.
        E.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        'makes sure that the yuan crystal gets added to the general file again upon cloning
        Me.ElementList.Add(E)
        Return E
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
            Name = New String(.ReadChars(32))
            DropPathID = .ReadInt32
            IconPathID = .ReadInt32
            ' The unnamed integer comes before MaxRefineLevel, and Write puts it back from index 0
            ' at the same place.
            UnknownIntegers.Add(.ReadInt32)
            MaxRefineLevel = .ReadInt32
            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = .ReadInt32
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Records where the crystal begins in the output stream.
            _position = .BaseStream.Position
            .Write(Me.ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(Me.DropPathID)
            .Write(Me.IconPathID)
            .Write(UnknownIntegers(0))
            .Write(Me.MaxRefineLevel)
            .Write(Me.SellPrice)
            .Write(Me.BuyPrice)
            .Write(Me.StackAmount)
            .Write(CType(Me.TradeBehavior, Integer))
        End With
    End Sub

#Region "variables"
    Private _MaxRefineLevel As Integer

    Public Property MaxRefineLevel As Integer
        Get
            Return _MaxRefineLevel
        End Get
        Set(value As Integer)
            _MaxRefineLevel = value
        End Set
    End Property

#End Region

End Class
End Namespace
