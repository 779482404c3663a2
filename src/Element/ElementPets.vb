' Holds several kinds of pet-related records from an element file. Each class reads itself from
' the shared ElementFile.BinaryReader and writes itself back through ElementFile.BinaryWriter in
' the same field order. Every record starts with an ID and a 32-character name; the ElementItem
' classes then carry drop and icon path IDs, and all but UnknownList22 end with sell price, buy
' price, stack amount and trade behavior. Values the classes do not model are kept by position in
' UnknownIntegers or UnknownFloats, so Write can emit them unchanged, and Version decides how many
' extra values some layouts hold. Write and Clone rely on lists and arrays that Read has already
' filled, and Clone adds its new copy to ElementList.
Imports System.ComponentModel
Imports System.ComponentModel.TypeConverter
Imports System.Drawing.Design
Namespace Element
    ''' <summary>
    ''' The item used by players to train their pets.
    ''' </summary>
    Friend Class PetRemedyBattery
        Inherits ElementItem


        ''' <summary>
        ''' Read fills this from the 32-bit integer that follows IconPathID, and Write puts it back
        ''' at the same spot.
        ''' </summary>
        Private _TotalPoints As Integer

        Public Property TotalPoints() As Integer
            Get
                Return _TotalPoints
            End Get
            Set(ByVal Value As Integer)
                _TotalPoints = Value
            End Set
        End Property


        ''' <summary>
        ''' Single-precision value read right after TotalPoints; PointSpiritValue and then
        ''' PointHungerValue follow it in the file.
        ''' </summary>
        Private _PointHealthValue As Single

        Public Property PointHealthValue() As Single
            Get
                Return _PointHealthValue
            End Get
            Set(ByVal Value As Single)
                _PointHealthValue = Value
            End Set
        End Property

        Private _PointSpiritValue As Single

        Public Property PointSpiritValue() As Single
            Get
                Return _PointSpiritValue
            End Get
            Set(ByVal Value As Single)
                _PointSpiritValue = Value
            End Set
        End Property


        Private _PointHungerValue As Single

        Public Property PointHungerValue() As Single
            Get
                Return _PointHungerValue
            End Get
            Set(ByVal Value As Single)
                _PointHungerValue = Value
            End Set
        End Property


        ''' <summary>
        ''' Hands the shared ElementFile to the base class; Read and Write later reach the reader
        ''' and writer through ElementFile.
        ''' </summary>
        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            ' Tags this instance with its list kind. The assignment comes after MyBase.New because
            ' Visual Basic requires the base constructor call to be the first statement.
            _ListType = ListType.PetRemedyBattery
        End Sub


        ''' <summary>
        ''' Builds a field-by-field copy with the same ID, so source and copy share one ID until the
        ''' caller changes it. No unknown-value list is copied because this class's Read and Write
        ''' use none.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement = New PetRemedyBattery(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.DropPathID = DropPathID
            NewElement.IconPathID = IconPathID
            NewElement.TotalPoints = TotalPoints
            NewElement.PointHealthValue = PointHealthValue
            NewElement.PointHungerValue = PointHungerValue
            NewElement.PointSpiritValue = PointSpiritValue
            NewElement.SellPrice = SellPrice
            NewElement.BuyPrice = BuyPrice
            NewElement.StackAmount = StackAmount
            NewElement.TradeBehavior = TradeBehavior

            ' The copy is added to ElementList before it is returned, so calling Clone both
            ' creates a record and puts it in that list.
            ElementList.Add(NewElement)

            Return NewElement
        End Function


        ''' <summary>
        ''' Answers True with no checks, so nothing in a record of this kind holds back its
        ''' deletion.
        ''' </summary>
        Friend Overrides Function CanDelete() As Boolean
            Return True
        End Function

        Friend Overrides Sub Export()

        End Sub

        Friend Overrides Sub Import()

        End Sub

        ''' <summary>
        ''' Reads one record at the reader's current position: ID, a 32-character name, DropPathID,
        ''' IconPathID, TotalPoints, three Singles, then the four trade values. This order defines
        ''' the layout Write reproduces, so moving a line here without the matching line in Write
        ''' shifts every later field.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            ' ReadChars(32) reads exactly 32 characters, and the new string keeps all of them,
            ' including any padding characters after the visible name.
            Name = New String(BinaryReader.ReadChars(32))
            DropPathID = BinaryReader.ReadInt32
            IconPathID = BinaryReader.ReadInt32
            TotalPoints = BinaryReader.ReadInt32
            ' The file holds health, spirit and hunger in that order. Clone copies them in another
            ' order, which does not matter there, but Write must keep this one.
            PointHealthValue = BinaryReader.ReadSingle
            PointSpiritValue = BinaryReader.ReadSingle
            PointHungerValue = BinaryReader.ReadSingle
            SellPrice = BinaryReader.ReadInt32
            BuyPrice = BinaryReader.ReadInt32
            StackAmount = BinaryReader.ReadInt32
            TradeBehavior = BinaryReader.ReadInt32

        End Sub

        ''' <summary>
        ''' Emits the record in the same order Read consumed it, so a record that is read and
        ''' written without edits keeps each value in its place.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter
            ' Records the stream offset where this record begins. It must be taken before the
            ' first Write call, or it would point past the ID.
            _position = BinaryWriter.BaseStream.Position

            BinaryWriter.Write(ID)
            ' Passes 32 to WriteString, the same character count Read takes for the name. The
            ' fields after it line up with Read only if the name occupies that same width.
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(DropPathID)
            BinaryWriter.Write(IconPathID)
            BinaryWriter.Write(TotalPoints)
            BinaryWriter.Write(PointHealthValue)
            BinaryWriter.Write(PointSpiritValue)
            BinaryWriter.Write(PointHungerValue)
            BinaryWriter.Write(SellPrice)
            BinaryWriter.Write(BuyPrice)
            BinaryWriter.Write(StackAmount)
            BinaryWriter.Write(TradeBehavior)
        End Sub

    End Class
    ''' <summary>
    ''' A type of item used to increase the level of a pet.
    ''' </summary>
    Friend Class PetTraining
        Inherits ElementItem

        Private _TotalPoints As Integer

        Private _PointHealthValue As Single

        Private _PointSpiritValue As Single

        Private _PointHungerValue As Single


        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.PetTraining
        End Sub


        ''' <summary>
        ''' Copies the named fields and makes a separate list of the four unknown integers, so the
        ''' copy can be written with the same layout as the source.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New PetTraining(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.DropPathID = DropPathID
            NewElement.IconPathID = IconPathID
            NewElement.SellPrice = SellPrice
            NewElement.BuyPrice = BuyPrice
            NewElement.StackAmount = StackAmount
            NewElement.TradeBehavior = TradeBehavior

            ' The List constructor copies the values into a new list, so later edits to either
            ' record's list do not show up in the other.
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

        ''' <summary>
        ''' Four 32-bit values sit between IconPathID and SellPrice, the same total size as
        ''' PetRemedyBattery's TotalPoints and three Singles. Here they are kept as raw integers at
        ''' UnknownIntegers indices 0 to 3.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            DropPathID = BinaryReader.ReadInt32
            IconPathID = BinaryReader.ReadInt32

            ' Read appends rather than replacing, so Write's fixed indices 0 to 3 line up only
            ' when UnknownIntegers held nothing before this loop. Reading as Int32 keeps each
            ' value's exact bits, so Write returns the same bytes whatever they encode.
            For i = 1 To 4
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next

            SellPrice = BinaryReader.ReadInt32
            BuyPrice = BinaryReader.ReadInt32
            StackAmount = BinaryReader.ReadInt32
            TradeBehavior = BinaryReader.ReadInt32

        End Sub

        ''' <summary>
        ''' Writes in Read's order. UnknownIntegers must hold at least four entries, otherwise
        ''' indexing it throws ArgumentOutOfRangeException.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position

            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(DropPathID)
            BinaryWriter.Write(IconPathID)

            ' The counter runs from 1 to 4 while the list is zero-based, hence i - 1, which gives
            ' indices 0, 1, 2 and 3.
            For i = 1 To 4
                BinaryWriter.Write(UnknownIntegers(i - 1))
            Next

            BinaryWriter.Write(SellPrice)
            BinaryWriter.Write(BuyPrice)
            BinaryWriter.Write(StackAmount)
            BinaryWriter.Write(TradeBehavior)
        End Sub

    End Class
    'Warning - Many values in this class remain unknown.
    Friend Class PetGear
        Inherits ElementItem

        ''' <summary>
        ''' Backing value for RequiredPetType. Read assigns the raw file integer through the
        ''' property, so bits with no named member are kept as they are.
        ''' </summary>
        Public _RequiredPetType As PetTypes

        ''' <summary>
        ''' EditorAttribute tells a property grid to edit this value with the EnumEditor type
        ''' instead of the default editor.
        ''' </summary>
        <EditorAttribute(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property RequiredPetType() As PetTypes
            Get
                Return _RequiredPetType

            End Get
            Set(ByVal Value As PetTypes)
                _RequiredPetType = Value

            End Set
        End Property

        ''' <summary>
        ''' Each member is a single bit, so several types combine with Or. For example, Humanoid Or
        ''' Demon is 1 + 4 = 5, and Special, 32768, is bit 15, the highest named bit.
        ''' </summary>
        <Flags()> _
        Public Enum PetTypes
            Humanoid = 1
            Yasho = 2
            Demon = 4
            Avian = 8
            Fairy = 16
            Immortal = 32
            Celestial = 64
            Nature = 128
            Beast = 256
            Mutant = 512
            Aquatic = 1024
            Insect = 2048
            Delusion = 4096
            Ghost = 8192
            Elemental = 16384
            Special = 32768

        End Enum

        ''' <summary>
        ''' Plain 32-bit integer read between RequiredPetType and RequiredPetStar.
        ''' </summary>
        Private _RequiredPetLevel As Integer

        Public Property RequiredPetLevel() As Integer
            Get
                Return _RequiredPetLevel
            End Get
            Set(ByVal Value As Integer)
                _RequiredPetLevel = Value
            End Set
        End Property

        ''' <summary>
        ''' Backing value for RequiredPetStar, filled from the integer read after RequiredPetLevel.
        ''' </summary>
        Private _RequiredPetStar As PetStars

        <EditorAttribute(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property RequiredPetStar() As PetStars
            Get
                Return _RequiredPetStar
            End Get
            Set(ByVal Value As PetStars)
                _RequiredPetStar = Value
            End Set
        End Property

        ''' <summary>
        ''' Bit flags like PetTypes. Solaris Or Luna gives 3, and the nine members cover bits 0 to
        ''' 8, the values 1 to 256.
        ''' </summary>
        <Flags()> _
        Public Enum PetStars
            Solaris = 1
            Luna = 2
            Auris = 4
            Arborik = 8
            Flowen = 16
            Magmas = 32
            Terro = 64
            Nestun = 128
            Logi = 256
        End Enum

        ''' <summary>
        ''' Read after RequiredPetStar and before RequiredSlot.
        ''' </summary>
        Private _RequiredPetGrade As Integer

        Public Property RequiredPetGrade() As Integer
            Get
                Return _RequiredPetGrade
            End Get
            Set(ByVal Value As Integer)
                _RequiredPetGrade = Value
            End Set
        End Property

        ''' <summary>
        ''' RequiredSlot is an Integer, not a PetGearSlot, so values other than the single named
        ''' slot pass through Read and Write unchanged.
        ''' </summary>
        Private _RequiredSlot As Integer

        ''' <summary>
        ''' Names only slot 1, and nothing in this class converts RequiredSlot to or from this enum.
        ''' </summary>
        Public Enum PetGearSlot
            Claw = 1

        End Enum
        Public Property RequiredSlot() As Integer
            Get
                Return _RequiredSlot
            End Get
            Set(ByVal Value As Integer)
                _RequiredSlot = Value
            End Set
        End Property

        ''' <summary>
        ''' The Max/Min pairs below are declared in file order, with Max before Min in each pair.
        ''' Clone copies them in a different order, which is harmless there, but Read and Write must
        ''' keep this one.
        ''' </summary>
        Private _MaxHealth As Integer

        Public Property MaxHealth() As Integer
            Get
                Return _MaxHealth
            End Get
            Set(ByVal Value As Integer)
                _MaxHealth = Value
            End Set
        End Property

        Private _MinHealth As Integer

        Public Property MinHealth() As Integer
            Get
                Return _MinHealth
            End Get
            Set(ByVal Value As Integer)
                _MinHealth = Value
            End Set
        End Property

        Private _MaxDefense As Integer

        Public Property MaxDefense() As Integer
            Get
                Return _MaxDefense
            End Get
            Set(ByVal Value As Integer)
                _MaxDefense = Value
            End Set
        End Property

        Private _MinDefense As Integer

        Public Property MinDefense() As Integer
            Get
                Return _MinDefense
            End Get
            Set(ByVal Value As Integer)
                _MinDefense = Value
            End Set
        End Property

        Private _MaxAttackPower As Integer

        Public Property MaxAttackPower() As Integer
            Get
                Return _MaxAttackPower
            End Get
            Set(ByVal Value As Integer)
                _MaxAttackPower = Value
            End Set
        End Property

        Private _MinAttackPower As Integer

        Public Property MinAttackPower() As Integer
            Get
                Return _MinAttackPower
            End Get
            Set(ByVal Value As Integer)
                _MinAttackPower = Value
            End Set
        End Property

        Private _MaxStunResistance As Integer

        Public Property MaxStunResistance() As Integer
            Get
                Return _MaxStunResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxStunResistance = Value
            End Set
        End Property

        Private _MinStunResistance As Integer

        Public Property MinStunResistance() As Integer
            Get
                Return _MinStunResistance
            End Get
            Set(ByVal Value As Integer)
                _MinStunResistance = Value
            End Set
        End Property

        Private _MaxWeakenResistance As Integer

        Public Property MaxWeakenResistance() As Integer
            Get
                Return _MaxWeakenResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxWeakenResistance = Value
            End Set
        End Property

        Private _MinWeakenResistance As Integer

        Public Property MinWeakenResistance() As Integer
            Get
                Return _MinWeakenResistance
            End Get
            Set(ByVal Value As Integer)
                _MinWeakenResistance = Value
            End Set
        End Property

        Private _MaxParalyzeResistance As Integer

        Public Property MaxParalyzeResistance() As Integer
            Get
                Return _MaxParalyzeResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxParalyzeResistance = Value
            End Set
        End Property

        Private _MinParalyzeResistance As Integer

        Public Property MinParalyzeResistance() As Integer
            Get
                Return _MinParalyzeResistance
            End Get
            Set(ByVal Value As Integer)
                _MinParalyzeResistance = Value
            End Set
        End Property

        Private _MaxSilenceResistance As Integer

        Public Property MaxSilenceResistance() As Integer
            Get
                Return _MaxSilenceResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxSilenceResistance = Value
            End Set
        End Property

        Private _MinSilenceResistance As Integer

        Public Property MinSilenceResistance() As Integer
            Get
                Return _MinSilenceResistance
            End Get
            Set(ByVal Value As Integer)
                _MinSilenceResistance = Value
            End Set
        End Property

        Private _MaxSleepResistance As Integer

        Public Property MaxSleepResistance() As Integer
            Get
                Return _MaxSleepResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxSleepResistance = Value
            End Set
        End Property

        Private _MinSleepResistance As Integer

        Public Property MinSleepResistance() As Integer
            Get
                Return _MinSleepResistance
            End Get
            Set(ByVal Value As Integer)
                _MinSleepResistance = Value
            End Set
        End Property

        Private _MaxSlowResistance As Integer

        Public Property MaxSlowResistance() As Integer
            Get
                Return _MaxSlowResistance
            End Get
            Set(ByVal Value As Integer)
                _MaxSlowResistance = Value
            End Set
        End Property

        Private _MinSlowResistance As Integer

        Public Property MinSlowResistance() As Integer
            Get
                Return _MinSlowResistance
            End Get
            Set(ByVal Value As Integer)
                _MinSlowResistance = Value
            End Set
        End Property


        Private _MaxAccuracy As Integer

        Public Property MaxAccuracy() As Integer
            Get
                Return _MaxAccuracy
            End Get
            Set(ByVal Value As Integer)
                _MaxAccuracy = Value
            End Set
        End Property

        Private _MinAccuracy As Integer

        Public Property MinAccuracy() As Integer
            Get
                Return _MinAccuracy
            End Get
            Set(ByVal Value As Integer)
                _MinAccuracy = Value
            End Set
        End Property

        Private _MaxEvasion As Integer

        Public Property MaxEvasion() As Integer
            Get
                Return _MaxEvasion
            End Get
            Set(ByVal Value As Integer)
                _MaxEvasion = Value
            End Set
        End Property

        Private _MinEvasion As Integer

        Public Property MinEvasion() As Integer
            Get
                Return _MinEvasion
            End Get
            Set(ByVal Value As Integer)
                _MinEvasion = Value
            End Set
        End Property

        Private _MaxSpirit As Integer

        Public Property MaxSpirit() As Integer
            Get
                Return _MaxSpirit
            End Get
            Set(ByVal Value As Integer)
                _MaxSpirit = Value
            End Set
        End Property

        Private _MinSpirit As Integer

        Public Property MinSpirit() As Integer
            Get
                Return _MinSpirit
            End Get
            Set(ByVal Value As Integer)
                _MinSpirit = Value
            End Set
        End Property

        ''' <summary>
        ''' The two critical-strike pairs are Singles, read with ReadSingle after the twelve integer
        ''' pairs.
        ''' </summary>
        Private _MaxCritstrikeRate As Single

        Public Property MaxCritstrikeRate() As Single
            Get
                Return _MaxCritstrikeRate
            End Get
            Set(ByVal Value As Single)
                _MaxCritstrikeRate = Value
            End Set
        End Property

        Private _MinCritstrikeRate As Single

        Public Property MinCritstrikeRate() As Single
            Get
                Return _MinCritstrikeRate
            End Get
            Set(ByVal Value As Single)
                _MinCritstrikeRate = Value
            End Set
        End Property


        Private _MaxCritstrikeBonus As Single

        Public Property MaxCritstrikeBonus() As Single
            Get
                Return _MaxCritstrikeBonus
            End Get
            Set(ByVal Value As Single)
                _MaxCritstrikeBonus = Value
            End Set
        End Property

        Private _MinCritstrikeBonus As Single

        Public Property MinCritstrikeBonus() As Single
            Get
                Return _MinCritstrikeBonus
            End Get
            Set(ByVal Value As Single)
                _MinCritstrikeBonus = Value
            End Set
        End Property


        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.PetGear
        End Sub


        ''' <summary>
        ''' Copies every named field and the unknown-value list, which holds 18 entries after Read,
        ''' or 19 from Version 111, so the copy can go through the same Write.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New PetGear(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.DropPathID = DropPathID
            NewElement.IconPathID = IconPathID
            NewElement.RequiredPetType = RequiredPetType
            NewElement.RequiredPetLevel = RequiredPetLevel
            NewElement.RequiredPetStar = RequiredPetStar
            NewElement.RequiredPetGrade = RequiredPetGrade
            NewElement.RequiredSlot = RequiredSlot
            NewElement.MaxHealth = MaxHealth
            NewElement.MinHealth = MinHealth
            NewElement.MaxAttackPower = MaxAttackPower
            NewElement.MinAttackPower = MinAttackPower
            NewElement.MaxDefense = MaxDefense
            NewElement.MinDefense = MinDefense
            NewElement.MaxAccuracy = MaxAccuracy
            NewElement.MinAccuracy = MinAccuracy
            NewElement.MaxEvasion = MaxEvasion
            NewElement.MinEvasion = MinEvasion
            NewElement.MaxStunResistance = MaxStunResistance
            NewElement.MinStunResistance = MinStunResistance
            NewElement.MaxWeakenResistance = MaxWeakenResistance
            NewElement.MinWeakenResistance = MinWeakenResistance
            NewElement.MaxParalyzeResistance = MaxParalyzeResistance
            NewElement.MinParalyzeResistance = MinParalyzeResistance
            NewElement.MaxSilenceResistance = MaxSilenceResistance
            NewElement.MinSilenceResistance = MinSilenceResistance
            NewElement.MaxSleepResistance = MaxSleepResistance
            NewElement.MinSleepResistance = MinSleepResistance
            NewElement.MaxSlowResistance = MaxSlowResistance
            NewElement.MinSlowResistance = MinSlowResistance
            NewElement.MaxSpirit = MaxSpirit
            NewElement.MinSpirit = MinSpirit
            NewElement.MaxCritstrikeRate = MaxCritstrikeRate
            NewElement.MinCritstrikeRate = MinCritstrikeRate
            NewElement.MaxCritstrikeBonus = MaxCritstrikeBonus
            NewElement.MinCritstrikeBonus = MinCritstrikeBonus
            NewElement.SellPrice = SellPrice
            NewElement.BuyPrice = BuyPrice
            NewElement.StackAmount = StackAmount
            NewElement.TradeBehavior = TradeBehavior
            ' A new list, so the copy's unknown values stay independent of the source's.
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


        ''' <summary>
        ''' After the name come DropPathID, IconPathID, 8 unknown integers, five requirement
        ''' integers, 1 unknown integer, 24 integer stats and 4 Single stats. Then come 9 unknown
        ''' integers, one more when Version is at least 111, and the four trade values.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            DropPathID = BinaryReader.ReadInt32
            IconPathID = BinaryReader.ReadInt32


            ' Fills UnknownIntegers indices 0 to 7. Write's fixed indices assume the list was
            ' empty before Read.
            For i = 1 To 8
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next

            ' The raw 32-bit value is assigned straight to the enum-typed property, so a file
            ' value of 3 becomes Humanoid Or Yasho.
            RequiredPetType = BinaryReader.ReadInt32
            RequiredPetLevel = BinaryReader.ReadInt32
            RequiredPetStar = BinaryReader.ReadInt32
            RequiredPetGrade = BinaryReader.ReadInt32
            RequiredSlot = BinaryReader.ReadInt32
            ' Index 8, the single unknown integer between RequiredSlot and MaxHealth. Write emits
            ' it by that fixed index.
            UnknownIntegers.Add(BinaryReader.ReadInt32)
            ' Max comes before Min in each pair, and Defense comes before AttackPower in the file.
            MaxHealth = BinaryReader.ReadInt32
            MinHealth = BinaryReader.ReadInt32
            MaxDefense = BinaryReader.ReadInt32
            MinDefense = BinaryReader.ReadInt32
            MaxAttackPower = BinaryReader.ReadInt32
            MinAttackPower = BinaryReader.ReadInt32
            MaxStunResistance = BinaryReader.ReadInt32
            MinStunResistance = BinaryReader.ReadInt32
            MaxWeakenResistance = BinaryReader.ReadInt32
            MinWeakenResistance = BinaryReader.ReadInt32
            MaxParalyzeResistance = BinaryReader.ReadInt32
            MinParalyzeResistance = BinaryReader.ReadInt32
            MaxSilenceResistance = BinaryReader.ReadInt32
            MinSilenceResistance = BinaryReader.ReadInt32
            MaxSleepResistance = BinaryReader.ReadInt32
            MinSleepResistance = BinaryReader.ReadInt32
            MaxSlowResistance = BinaryReader.ReadInt32
            MinSlowResistance = BinaryReader.ReadInt32
            MaxAccuracy = BinaryReader.ReadInt32
            MinAccuracy = BinaryReader.ReadInt32
            MaxEvasion = BinaryReader.ReadInt32
            MinEvasion = BinaryReader.ReadInt32
            MaxSpirit = BinaryReader.ReadInt32
            MinSpirit = BinaryReader.ReadInt32
            ' Four Singles close the stat block: the crit-rate pair, then the crit-bonus pair, Max
            ' first in each.
            MaxCritstrikeRate = BinaryReader.ReadSingle
            MinCritstrikeRate = BinaryReader.ReadSingle
            MaxCritstrikeBonus = BinaryReader.ReadSingle
            MinCritstrikeBonus = BinaryReader.ReadSingle

            ' Indices 9 to 17, which sit after the stat block.
            For i = 1 To 9
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next

            ' Index 18 exists only when Version is 111 or higher. For Version 110 the trade values
            ' follow index 17 directly, and Write handles both cases because its last loop runs to
            ' Count - 1.
            If Version >= 111 Then
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            End If

            SellPrice = BinaryReader.ReadInt32
            BuyPrice = BinaryReader.ReadInt32
            StackAmount = BinaryReader.ReadInt32
            TradeBehavior = BinaryReader.ReadInt32

        End Sub

        ''' <summary>
        ''' Mirrors Read field for field. UnknownIntegers must hold at least the 18 entries Read
        ''' adds, since indices 0 to 8 are fetched by number.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position
            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(DropPathID)
            BinaryWriter.Write(IconPathID)


            ' Indices 0 to 7, written before RequiredPetType where Read found them.
            For i = 1 To 8
                BinaryWriter.Write(UnknownIntegers.Item(i - 1))
            Next
            BinaryWriter.Write(RequiredPetType)
            BinaryWriter.Write(RequiredPetLevel)
            BinaryWriter.Write(RequiredPetStar)
            BinaryWriter.Write(RequiredPetGrade)
            BinaryWriter.Write(RequiredSlot)
            ' Index 8 goes between RequiredSlot and MaxHealth, matching its spot in Read.
            BinaryWriter.Write(UnknownIntegers.Item(8))
            BinaryWriter.Write(MaxHealth)
            BinaryWriter.Write(MinHealth)
            BinaryWriter.Write(MaxDefense)
            BinaryWriter.Write(MinDefense)
            BinaryWriter.Write(MaxAttackPower)
            BinaryWriter.Write(MinAttackPower)
            BinaryWriter.Write(MaxStunResistance)
            BinaryWriter.Write(MinStunResistance)
            BinaryWriter.Write(MaxWeakenResistance)
            BinaryWriter.Write(MinWeakenResistance)
            BinaryWriter.Write(MaxParalyzeResistance)
            BinaryWriter.Write(MinParalyzeResistance)
            BinaryWriter.Write(MaxSilenceResistance)
            BinaryWriter.Write(MinSilenceResistance)
            BinaryWriter.Write(MaxSleepResistance)
            BinaryWriter.Write(MinSleepResistance)
            BinaryWriter.Write(MaxSlowResistance)
            BinaryWriter.Write(MinSlowResistance)
            BinaryWriter.Write(MaxAccuracy)
            BinaryWriter.Write(MinAccuracy)
            BinaryWriter.Write(MaxEvasion)
            BinaryWriter.Write(MinEvasion)
            BinaryWriter.Write(MaxSpirit)
            BinaryWriter.Write(MinSpirit)
            BinaryWriter.Write(MaxCritstrikeRate)
            BinaryWriter.Write(MinCritstrikeRate)
            BinaryWriter.Write(MaxCritstrikeBonus)
            BinaryWriter.Write(MinCritstrikeBonus)

            ' Writes from index 9 to the end. With 18 entries that is 9 to 17; with 19 it also
            ' writes index 18, the value Read adds from Version 111. The count written follows the
            ' list length, not Version.
            For i = 9 To UnknownIntegers.Count - 1
                BinaryWriter.Write(UnknownIntegers.Item(i))
            Next

            BinaryWriter.Write(SellPrice)
            BinaryWriter.Write(BuyPrice)
            BinaryWriter.Write(StackAmount)
            BinaryWriter.Write(TradeBehavior)

        End Sub
    End Class
    ''' <summary>
    ''' Declares no fields of its own. The record is ID, a 32-character name, DropPathID, IconPathID
    ''' and the four trade values.
    ''' </summary>
    Friend Class AuxilaryPetTraining
        Inherits ElementItem


        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.AuxilaryPetTraining
        End Sub


        ''' <summary>
        ''' Copies every field this class's Read fills; there is no unknown-value list to copy.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement = New AuxilaryPetTraining(ElementFile)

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
            Return True
        End Function


        Friend Overrides Sub Export()

        End Sub


        Friend Overrides Sub Import()

        End Sub


        ''' <summary>
        ''' The shortest item layout in this file: SellPrice, BuyPrice, StackAmount and
        ''' TradeBehavior follow the two path IDs directly.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            DropPathID = BinaryReader.ReadInt32
            IconPathID = BinaryReader.ReadInt32
            SellPrice = BinaryReader.ReadInt32
            BuyPrice = BinaryReader.ReadInt32
            StackAmount = BinaryReader.ReadInt32
            TradeBehavior = BinaryReader.ReadInt32

        End Sub

        ''' <summary>
        ''' Same order as Read, with _position taken before any field is written.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position
            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(DropPathID)
            BinaryWriter.Write(IconPathID)
            BinaryWriter.Write(SellPrice)
            BinaryWriter.Write(BuyPrice)
            BinaryWriter.Write(StackAmount)
            BinaryWriter.Write(TradeBehavior)

        End Sub
    End Class
    ''' <summary>
    ''' Inherits Element, and its Read takes no path IDs or trade values. The record is ID, a
    ''' 32-character name, four Factions values, then 12 skill pairs, or 14 from Version 123.
    ''' </summary>
    Friend Class AscensionSkillsTable
        Inherits Element

        ''' <summary>
        ''' One entry of the table: the skill ID and its rank.
        ''' </summary>
        Public Class Skill

            ''' <summary>
            ''' Backing value for SkillID; the field and the property have different names but hold
            ''' the same value.
            ''' </summary>
            Private _Skill As Integer

            Public Property SkillID() As Integer
                Get
                    Return _Skill
                End Get
                Set(ByVal Value As Integer)
                    _Skill = Value
                End Set
            End Property

            Private _Rank As Integer

            Public Property Rank() As Integer
                Get
                    Return _Rank
                End Get
                Set(ByVal Value As Integer)
                    _Rank = Value
                End Set
            End Property

            Public Overrides Function ToString() As String
                ' For SkillID = 5 and Rank = 2 this gives "5 (Rank 2)".
                Return SkillID & " (Rank " & Rank & ")"
            End Function
        End Class

        ''' <summary>
        ''' The four Factions values are read as 32-bit integers in the order Faction, LastFaction,
        ''' LastLastFaction, LastLastLastFaction, and written back in that order.
        ''' </summary>
        Private _Faction As Factions

        Public Property Faction() As Factions
            Get
                Return _Faction

            End Get
            Set(ByVal Value As Factions)
                _Faction = Value

            End Set
        End Property

        Private _LastFaction As Factions

        Public Property LastFaction() As Factions
            Get
                Return _LastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastFaction = Value
            End Set
        End Property


        Private _LastLastFaction As Factions

        Public Property LastLastFaction() As Factions
            Get
                Return _LastLastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastLastFaction = Value
            End Set
        End Property

        Private _LastLastLastFaction As Factions

        Public Property LastLastLastFaction() As Factions
            Get
                Return _LastLastLastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastLastLastFaction = Value
            End Set
        End Property


        ''' <summary>
        ''' Holds 12 entries after Read, or 14 from Version 123. Write emits one pair per array
        ''' element, so the array's length decides how many pairs are written.
        ''' </summary>
        Private _Skills As Skill()

        ''' <summary>
        ''' Attaches FixedCollectionEditor as the property-grid editor for this array.
        ''' </summary>
        <EditorAttribute(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property Skills() As Skill()
            Get
                Return _Skills
            End Get
            Set(ByVal Value As Skill())
                _Skills = Value
            End Set
        End Property

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.AscensionSkillsTable
        End Sub


        ''' <summary>
        ''' Skills must hold at least 12 entries, or 14 from Version 123. The copy gets new Skill
        ''' objects, so editing a copied skill leaves the source's skill untouched.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New AscensionSkillsTable(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.Faction = Faction
            NewElement.LastFaction = LastFaction
            NewElement.LastLastFaction = LastLastFaction
            NewElement.LastLastLastFaction = LastLastLastFaction
            ' ReDim with upper bound 11 gives 12 elements, indices 0 to 11.
            ReDim NewElement.Skills(11)
            For i = 1 To 12
                Dim NewSkill As New Skill
                NewSkill.SkillID = Skills(i - 1).SkillID
                NewSkill.Rank = Skills(i - 1).Rank
                NewElement.Skills(i - 1) = NewSkill
            Next

            ' ReDim Preserve to upper bound 13 keeps indices 0 to 11 and adds 12 and 13. The loop
            ' fills those from the source's indices 12 and 13.
            If Version >= 123 Then 'Two more skill slots.
                ReDim Preserve NewElement.Skills(13)
                For i = 13 To 14
                    Dim ExtraSkill As New Skill
                    ExtraSkill.SkillID = Skills(i - 1).SkillID
                    ExtraSkill.Rank = Skills(i - 1).Rank
                    NewElement.Skills(i - 1) = ExtraSkill
                Next

            End If

            ' Copies UnknownIntegers too, though this class's Read adds nothing to it, so the copy
            ' gets whatever the source list holds.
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


        ''' <summary>
        ''' Reads the header and then the skill pairs. Skills is rebuilt here, so any array from
        ''' before Read is replaced.
        ''' </summary>
        Friend Overrides Sub Read()
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            ' Each 32-bit value is stored as read in a Factions property, with no check against
            ' the named members.
            Faction = BinaryReader.ReadInt32()
            LastFaction = BinaryReader.ReadInt32()
            LastLastFaction = BinaryReader.ReadInt32()
            LastLastLastFaction = BinaryReader.ReadInt32()
            ' Replaces the Skills array with 12 empty slots, indices 0 to 11, discarding any
            ' previous array.
            ReDim Skills(11)
            For i = 1 To 12
                Dim NewSkill As New Skill
                ' Each skill is a pair of 4-byte integers, SkillID first, then Rank.
                NewSkill.SkillID() = BinaryReader.ReadInt32
                NewSkill.Rank() = BinaryReader.ReadInt32
                Skills(i - 1) = NewSkill
            Next
            ' From Version 123 two more pairs follow. The expression 12 + i - 1 puts them at
            ' indices 12 and 13, after ReDim Preserve has kept the first 12.
            If Version >= 123 Then
                ReDim Preserve Skills(13)
                For i = 1 To 2
                    Dim ExtraSkill As New Skill
                    ExtraSkill.SkillID = BinaryReader.ReadInt32
                    ExtraSkill.Rank = BinaryReader.ReadInt32
                    Skills(12 + i - 1) = ExtraSkill
                Next
            End If

        End Sub

        ''' <summary>
        ''' Writes the header in Read's order. The skill loop below needs every element of Skills to
        ''' be set.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position

            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(Faction)
            BinaryWriter.Write(LastFaction)
            BinaryWriter.Write(LastLastFaction)
            BinaryWriter.Write(LastLastLastFaction)

            ' Each skill is written as SkillID then Rank, the order Read expects; 14 from version 123.
            For i = 1 To Skills.Length
                BinaryWriter.Write(Skills(i - 1).SkillID)
                BinaryWriter.Write(Skills(i - 1).Rank)
            Next

        End Sub
    End Class
    ''' <summary>
    ''' Starts like AscensionSkillsTable with ID, a 32-character name and four Factions values. The
    ''' rest is 210 raw integers, plus 4 from Version 123, kept only in UnknownIntegers.
    ''' </summary>
    Friend Class AscensionStatsTable
        Inherits Element
        Private _Faction As Factions

        Public Property Faction() As Factions
            Get
                Return _Faction

            End Get
            Set(ByVal Value As Factions)
                _Faction = Value

            End Set
        End Property

        Private _LastFaction As Factions

        Public Property LastFaction() As Factions
            Get
                Return _LastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastFaction = Value
            End Set
        End Property


        Private _LastLastFaction As Factions

        Public Property LastLastFaction() As Factions
            Get
                Return _LastLastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastLastFaction = Value
            End Set
        End Property

        Private _LastLastLastFaction As Factions

        Public Property LastLastLastFaction() As Factions
            Get
                Return _LastLastLastFaction
            End Get
            Set(ByVal Value As Factions)
                _LastLastLastFaction = Value
            End Set
        End Property


        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.AscensionStatsTable
        End Sub


        ''' <summary>
        ''' Copies the header and a separate list of all 210 or 214 unknown integers, which is
        ''' everything Write emits.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement As New AscensionStatsTable(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.Faction = Faction
            NewElement.LastFaction = LastFaction
            NewElement.LastLastFaction = LastLastFaction
            NewElement.LastLastLastFaction = LastLastLastFaction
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
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            Faction = BinaryReader.ReadInt32()
            LastFaction = BinaryReader.ReadInt32()
            LastLastFaction = BinaryReader.ReadInt32()
            LastLastLastFaction = BinaryReader.ReadInt32()
            ' Before Version 123 the list ends up with 210 entries; from Version 123 the next loop
            ' brings it to 214. Because Read appends, the list must start empty for these counts
            ' to hold.
            For i = 1 To 210
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
            If Version >= 123 Then
                For i = 1 To 4
                    UnknownIntegers.Add(BinaryReader.ReadInt32)
                Next
            End If

        End Sub


        ''' <summary>
        ''' Writes the header in Read's order, with _position taken first. The body's size comes
        ''' from however many entries Read stored.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position

            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(Faction)
            BinaryWriter.Write(LastFaction)
            BinaryWriter.Write(LastLastFaction)
            BinaryWriter.Write(LastLastLastFaction)
            ' Indices 0 to 209, and 210 to 213 from version 123, are written in the order Read
            ' filled them.
            For i = 1 To UnknownIntegers.Count
                BinaryWriter.Write(UnknownIntegers.Item(i - 1))
            Next

        End Sub
    End Class
    ''' <summary>
    ''' An item record whose body after the path IDs is kept entirely in UnknownIntegers and
    ''' UnknownFloats: five integers, one Single, three integers, and one more integer from Version
    ''' 123. It has no trade values.
    ''' </summary>
    Friend Class UnknownList22
        Inherits ElementItem

        Public Sub New(ByRef ElementFile As ElementFile)
            MyBase.New(ElementFile)

            _ListType = ListType.UnknownList22
        End Sub

        ''' <summary>
        ''' Copies both unknown-value lists into new lists, so the copy writes the same body and
        ''' later edits stay separate.
        ''' </summary>
        Friend Overrides Function Clone() As Element
            Dim NewElement = New UnknownList22(ElementFile)

            NewElement.ID = ID
            NewElement.Name = Name
            NewElement.DropPathID = DropPathID
            NewElement.IconPathID = IconPathID

            NewElement.UnknownFloats = New List(Of Single)(UnknownFloats)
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
            Dim BinaryReader = ElementFile.BinaryReader

            ID = BinaryReader.ReadInt32
            Name = New String(BinaryReader.ReadChars(32))
            DropPathID = BinaryReader.ReadInt32
            IconPathID = BinaryReader.ReadInt32
            ' UnknownIntegers indices 0 to 4.
            For i = 1 To 5
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
            ' The one Single goes to UnknownFloats index 0. Keeping it out of the integer list
            ' leaves the integer indices contiguous.
            UnknownFloats.Add(BinaryReader.ReadSingle)
            For i = 1 To 3
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
            ' Without this value, before Version 123, the list holds 8 entries. The Count - 1
            ' bound in Write follows whichever count Read left.
            If Version >= 123 Then
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            End If

        End Sub
        ''' <summary>
        ''' Needs at least 5 integers and 1 float, and takes _position before the ID is written.
        ''' </summary>
        Friend Overrides Sub Write()
            Dim BinaryWriter = ElementFile.BinaryWriter

            _position = BinaryWriter.BaseStream.Position
            BinaryWriter.Write(ID)
            WriteString(BinaryWriter, 32, Name)
            BinaryWriter.Write(DropPathID)
            BinaryWriter.Write(IconPathID)
            For i = 1 To 5
                BinaryWriter.Write(UnknownIntegers.Item(i - 1))

            Next
            ' The float is written between integer indices 4 and 5, the place where Read found it.
            BinaryWriter.Write(UnknownFloats.Item(0))
            ' Indices 5 to 7 are the three integers read after the float, and 8 follows from
            ' version 123.
            For i = 5 To UnknownIntegers.Count - 1
                BinaryWriter.Write(UnknownIntegers.Item(i))

            Next
        End Sub
    End Class

End Namespace
