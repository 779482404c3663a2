' Maps one pet remedy record between the element file's binary stream and editable properties.
' Read fills the named fields from ElementFile.BinaryReader and keeps two values that have no
' named property in UnknownIntegers. Write emits everything in the same order and puts those two
' back by index on either side of RemedyType. Clone copies every field, including a fresh copy of
' UnknownIntegers, and appends the new element to ElementList.
Namespace Element
Friend Class PetRemedy
    Inherits JadeEdit.Element.ElementItem

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.PetRemedy
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New PetRemedy(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.DropPathID = DropPathID
        NewElement.IconPathID = IconPathID
        NewElement.RequiredPetLevelMin = RequiredPetLevelMin
        NewElement.RequiredPetLevelMax = RequiredPetLevelMax
        NewElement.RemedyType = RemedyType
        NewElement.RemedyAmount = RemedyAmount
        NewElement.SellPrice = SellPrice
        NewElement.BuyPrice = BuyPrice
        NewElement.StackAmount = StackAmount
        NewElement.TradeBehavior = TradeBehavior
        ' A new list is built from the source's values, so the clone's unknown integers can change
        ' independently.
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
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            DropPathID = .ReadInt32
            IconPathID = .ReadInt32
            RequiredPetLevelMin = .ReadInt32
            RequiredPetLevelMax = .ReadInt32

            ' Stored as UnknownIntegers(0); it sits between the level range and the remedy type.
            UnknownIntegers.Add(.ReadInt32)

            ' CType to an enum does not check the range, so a stored value outside 0 to 6, say 9,
            ' is kept as RemedyTypes 9 and written back as 9.
            RemedyType = CType(.ReadInt32, RemedyTypes)

            ' Stored as UnknownIntegers(1), between the remedy type and the amount.
            UnknownIntegers.Add(.ReadInt32)

            RemedyAmount = .ReadInt32
            SellPrice = .ReadInt32
            BuyPrice = .ReadInt32
            StackAmount = .ReadInt32
            TradeBehavior = CType(.ReadInt32, Common.TradeBehavior)
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            .Write(DropPathID)
            .Write(IconPathID)
            .Write(RequiredPetLevelMin)
            .Write(RequiredPetLevelMax)

            .Write(UnknownIntegers(0))

            ' RemedyTypes has Integer as its underlying type, so this writes four bytes, matching
            ' the ReadInt32 in Read.
            .Write(RemedyType)

            .Write(UnknownIntegers(1))

            .Write(RemedyAmount)
            .Write(SellPrice)
            .Write(BuyPrice)
            .Write(StackAmount)
            .Write(TradeBehavior)
        End With
    End Sub

#Region "Properties"

    Private _RequiredPetLevelMin As Integer
    Public Property RequiredPetLevelMin() As Integer
        Get
            Return _RequiredPetLevelMin
        End Get
        Set(ByVal value As Integer)
            _RequiredPetLevelMin = value
        End Set
    End Property

    Private _RequiredPetLevelMax As Integer
    Public Property RequiredPetLevelMax() As Integer
        Get
            Return _RequiredPetLevelMax
        End Get
        Set(ByVal value As Integer)
            _RequiredPetLevelMax = value
        End Set
    End Property

    Private _RemedyType As RemedyTypes
    Public Property RemedyType() As RemedyTypes
        Get
            Return _RemedyType
        End Get
        Set(ByVal value As RemedyTypes)
            _RemedyType = value
        End Set
    End Property

    Private _RemedyAmount As Integer
    Public Property RemedyAmount() As Integer
        Get
            Return _RemedyAmount
        End Get
        Set(ByVal value As Integer)
            _RemedyAmount = value
        End Set
    End Property
#End Region

#Region "Enums"

    ''' <summary>
    ''' The numeric values are the ones stored in the record, so renumbering a member changes what
    ''' Read and Write map it to.
    ''' </summary>
    Enum RemedyTypes As Integer
        Food = 0
        Health = 1
        Spirit = 2
        Affection = 3
        Age = 4
        Life = 5
        Experience = 6
    End Enum

#End Region

End Class
End Namespace
