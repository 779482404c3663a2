' Maps a siege assistant summon record between the element file's binary stream and the shared
' item fields: ID, name, drop and icon path IDs, prices, stack amount and trade behavior. Read and
' Write use one fixed order. Clone copies those fields into a new element and appends it to
' ElementList, while CanDelete reports False.
Namespace Element
Friend Class SiegeAssistantSummon
    Inherits JadeEdit.Element.ElementItem

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.SiegeAssistantSummon
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New SiegeAssistantSummon(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior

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
            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = CType(.ReadInt32, Common.TradeBehavior)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Marks the offset where this record begins, before writing it.
            _position = .BaseStream.Position
            .Write(ID)
            ' Read takes the name with ReadChars(32); the width here must match or every field
            ' after it shifts.
            WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            .Write(TradeBehavior)
        End With
    End Sub

End Class
End Namespace
