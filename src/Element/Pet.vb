' Maps one pet record between the element file's binary stream and editable properties. Read fills
' the named fields from ElementFile.BinaryReader and keeps values that have no named property in
' UnknownFloats and UnknownIntegers. Write replays the same order and takes those values back out
' by index. The lists therefore carry the layout: Write depends on Read having appended six floats
' and twelve integers in sequence. Clone copies all fields, gives the copy its own lists and
' appends it to ElementList.
Namespace Element
Friend Class Pet
    Inherits JadeEdit.Element.ElementItem

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.Pet
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New Pet(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.G1NormalPathID = G1NormalPathID
        NewElement.G1NormalIconPathID = G1NormalIconPathID
        NewElement.G12NormalPathID = G12NormalPathID
        NewElement.G12NormalIconPathID = G12NormalIconPathID
        NewElement.G18NormalPathID = G18NormalPathID
        NewElement.G18NormalIconPathID = G18NormalIconPathID
        NewElement.G1MutatedPathID = G1MutatedPathID
        NewElement.G1MutatedIconPathID = G1MutatedIconPathID
        NewElement.G12MutatedPathID = G12MutatedPathID
        NewElement.G12MutatedIconPathID = G12MutatedIconPathID
        NewElement.G18MutatedPathID = G18MutatedPathID
        NewElement.G18MutatedIconPathID = G18MutatedIconPathID
        NewElement.Title = Title
        NewElement.PetType = PetType
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior
        ' New lists are built from the source's contents, so edits to the clone's unknown values
        ' leave the original's untouched.
        NewElement.UnknownFloats = New List(Of Single)(UnknownFloats)
        NewElement.UnknownIntegers = New List(Of Integer)(UnknownIntegers)

        ' The copy keeps the source's ID; nothing here assigns a new one.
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
            ' The icon path IDs come first in the record, normal then mutated for G1, G12 and G18,
            ' and the six path IDs follow in the same pattern. Clone's assignment order does not
            ' matter, but Write must keep this one.
            G1NormalIconPathID = .ReadInt32
            G1MutatedIconPathID = .ReadInt32
            G12NormalIconPathID = .ReadInt32
            G12MutatedIconPathID = .ReadInt32
            G18NormalIconPathID = .ReadInt32
            G18MutatedIconPathID = .ReadInt32
            G1NormalPathID = .ReadInt32
            G1MutatedPathID = .ReadInt32
            G12NormalPathID = .ReadInt32
            G12MutatedPathID = .ReadInt32
            G18NormalPathID = .ReadInt32
            G18MutatedPathID = .ReadInt32
            ' Title occupies a 16-wide field, half the width of Name.
            Title = New String(.ReadChars(16))
            ' This float becomes UnknownFloats(0), which Write emits right after Title.
            UnknownFloats.Add(.ReadSingle)
            PetType = .ReadInt32
            ' These four integers land at UnknownIntegers 0 to 3.
            For intA = 1 To 4
                UnknownIntegers.Add(.ReadInt32)
            Next
            ' These three floats land at UnknownFloats 1 to 3.
            For intA = 1 To 3
                UnknownFloats.Add(.ReadSingle)
            Next
            ' These eight integers land at UnknownIntegers 4 to 11.
            For intA = 1 To 8
                UnknownIntegers.Add(.ReadInt32)
            Next
            ' The last two floats land at UnknownFloats 4 and 5, so a fully read pet holds six
            ' floats and twelve integers.
            UnknownFloats.Add(.ReadSingle)
            UnknownFloats.Add(.ReadSingle)

            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = CType(.ReadInt32, Common.TradeBehavior)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Marks the stream offset where this record starts.
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            .Write(G1NormalIconPathID)
            .Write(G1MutatedIconPathID)
            .Write(G12NormalIconPathID)
            .Write(G12MutatedIconPathID)
            .Write(G18NormalIconPathID)
            .Write(G18MutatedIconPathID)
            .Write(G1NormalPathID)
            .Write(G1MutatedPathID)
            .Write(G12NormalPathID)
            .Write(G12MutatedPathID)
            .Write(G18NormalPathID)
            .Write(G18MutatedPathID)
            ' Title goes into a 16-wide field to match Read's ReadChars(16).
            WriteString(ElementFile.BinaryWriter, 16, Title)
            ' Index 0 here is the float Read took just after Title.
            .Write(UnknownFloats(0))
            .Write(PetType)
            ' intA runs 1 to 4, so intA - 1 writes UnknownIntegers 0 to 3.
            For intA = 1 To 4
                .Write(UnknownIntegers(intA - 1))
            Next
            ' Unlike the integer loop, intA is used directly here, which writes UnknownFloats 1 to
            ' 3.
            For intA = 1 To 3
                .Write(UnknownFloats(intA))
            Next
            ' Writes UnknownIntegers 4 to 11, the eight values Read took after the three floats.
            For intA = 4 To 11
                .Write(UnknownIntegers(intA))
            Next
            .Write(UnknownFloats(4))
            .Write(UnknownFloats(5))

            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            .Write(TradeBehavior)
        End With
    End Sub

#Region "Properties"

    Private _G1NormalIconPathID As Integer
    Public Property G1NormalIconPathID() As Integer
        Get
            Return _G1NormalIconPathID
        End Get
        Set(ByVal value As Integer)
            _G1NormalIconPathID = value
        End Set
    End Property
    Private _G1MutatedIconPathID As Integer
    Public Property G1MutatedIconPathID() As Integer
        Get
            Return _G1MutatedIconPathID
        End Get
        Set(ByVal value As Integer)
            _G1MutatedIconPathID = value
        End Set
    End Property
    Private _G12NormalIconPathID As Integer
    Public Property G12NormalIconPathID() As Integer
        Get
            Return _G12NormalIconPathID
        End Get
        Set(ByVal value As Integer)
            _G12NormalIconPathID = value
        End Set
    End Property
    Private _G12MutatedIconPathID As Integer
    Public Property G12MutatedIconPathID() As Integer
        Get
            Return _G12MutatedIconPathID
        End Get
        Set(ByVal value As Integer)
            _G12MutatedIconPathID = value
        End Set
    End Property
    Private _G18NormalIconPathID As Integer
    Public Property G18NormalIconPathID() As Integer
        Get
            Return _G18NormalIconPathID
        End Get
        Set(ByVal value As Integer)
            _G18NormalIconPathID = value
        End Set
    End Property
    Private _G18MutatedIconPathID As Integer
    Public Property G18MutatedIconPathID() As Integer
        Get
            Return _G18MutatedIconPathID
        End Get
        Set(ByVal value As Integer)
            _G18MutatedIconPathID = value
        End Set
    End Property

    Private _G1NormalPathID As Integer
    Public Property G1NormalPathID() As Integer
        Get
            Return _G1NormalPathID
        End Get
        Set(ByVal value As Integer)
            _G1NormalPathID = value
        End Set
    End Property
    Private _G1MutatedPathID As Integer
    Public Property G1MutatedPathID() As Integer
        Get
            Return _G1MutatedPathID
        End Get
        Set(ByVal value As Integer)
            _G1MutatedPathID = value
        End Set
    End Property
    Private _G12NormalPathID As Integer
    Public Property G12NormalPathID() As Integer
        Get
            Return _G12NormalPathID
        End Get
        Set(ByVal value As Integer)
            _G12NormalPathID = value
        End Set
    End Property
    Private _G12MutatedPathID As Integer
    Public Property G12MutatedPathID() As Integer
        Get
            Return _G12MutatedPathID
        End Get
        Set(ByVal value As Integer)
            _G12MutatedPathID = value
        End Set
    End Property
    Private _G18NormalPathID As Integer
    Public Property G18NormalPathID() As Integer
        Get
            Return _G18NormalPathID
        End Get
        Set(ByVal value As Integer)
            _G18NormalPathID = value
        End Set
    End Property
    Private _G18MutatedPathID As Integer
    Public Property G18MutatedPathID() As Integer
        Get
            Return _G18MutatedPathID
        End Get
        Set(ByVal value As Integer)
            _G18MutatedPathID = value
        End Set
    End Property

    Private _Title As String
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            ' A value longer than 16 characters is refused with a message box and the current
            ' title is kept. For example, a 17-character title leaves _Title as it was, while a
            ' 16-character one passes on to FixString.
            If value.Length > 16 Then
                MsgBox("Cannot be greater than 16 characters.")
            Else
                _Title = FixString(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' PetType is a plain public field, read and written as a single Int32 between the first
    ''' unknown float and the four unknown integers.
    ''' </summary>
    Public PetType As Integer

#End Region

End Class
End Namespace
