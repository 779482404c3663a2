' Maps one record that carries the shared item fields plus six integers with no named property,
' which sit between the icon path ID and the sell price. Read fills them from
' ElementFile.BinaryReader into UnknownIntegers, and Write puts them back by index in the same
' position. Clone copies every field, with a fresh copy of the list, and appends the element to
' ElementList; CanDelete reports False.
Namespace Element
Friend Class UnknownPetRelated
    Inherits JadeEdit.Element.ElementItem

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.UnknownPetRelated
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New UnknownPetRelated(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior
        NewElement.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ElementList.Add(NewElement)

        Return NewElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return False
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
            ' These become UnknownIntegers 0 to 5, which Write's loop reads back as intA - 1.
            For intA = 1 To 6
                UnknownIntegers.Add(.ReadInt32)
            Next
            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = CType(.ReadInt32, Common.TradeBehavior)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Takes the offset where this record starts in the stream.
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            For intA = 1 To 6
                .Write(UnknownIntegers(intA - 1))
            Next
            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            .Write(TradeBehavior)
        End With
    End Sub

End Class
End Namespace
