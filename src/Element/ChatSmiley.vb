' Maps one chat smiley record between the element file's binary stream and editable properties.
' Read takes fields from ElementFile.BinaryReader in a fixed order, and Write emits them to
' ElementFile.BinaryWriter in that same order, so the two must change together. Clone copies every
' field into a new ChatSmiley on the same file and appends it to ElementList.
Namespace Element
Friend Class ChatSmiley
    Inherits JadeEdit.Element.ElementItem

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.ChatSmiley
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New ChatSmiley(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.SmileyID = SmileyID
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior

        ' The copy keeps the source ID, so the list then holds two entries with the same ID until
        ' one of them is changed.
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
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            DropPathID = .ReadInt32
            IconPathID = .ReadInt32
            SmileyID = .ReadInt32
            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = CType(.ReadInt32, Common.TradeBehavior)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Remembers the stream offset where this record begins, before any field is written.
            _position = .BaseStream.Position
            .Write(ID)
            ' Read takes this field with ReadChars(32), so the width given here must stay 32 or
            ' every later field shifts.
            WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            .Write(SmileyID)
            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            .Write(TradeBehavior)
        End With
    End Sub

#Region "Properties"

    Private _SmileyID As Integer
    Public Property SmileyID() As Integer
        Get
            Return _SmileyID
        End Get
        Set(ByVal value As Integer)
            _SmileyID = value
        End Set
    End Property

#End Region

End Class
End Namespace
