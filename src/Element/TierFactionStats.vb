Imports System.Xml

Namespace Element
''' <summary>
''' Base and per-level stats for one faction at one tier. Read and Write walk the same fixed field
''' order, and one extra Int32 is present only from Version 123 on.
''' </summary>
Friend Class TierFactionStats
    Inherits Element

    ''' <summary>
    ''' Written immediately after the name, ahead of the two leading unknown integers.
    ''' </summary>
    Public InternalID As Integer

    ''' <summary>
    ''' Read fills these three in the order level, faction, tier, right after the two leading
    ''' unknown integers, and Write and Export keep that order. _RequiredTier is set directly by
    ''' Read, so it can hold a file value that the RequiredTier setter would refuse.
    ''' </summary>
    Private _RequiredLevel As Integer
    Private _RequiredFaction As Integer
    Private _RequiredTier As Integer

    ''' <summary>
    ''' Eight base stats, each one Int32 in the record. Read, Write and Export all walk them in this
    ''' declared order, so moving one field means changing all three methods together.
    ''' </summary>
    Private _BaseHealth As Integer
    Private _BaseSpirit As Integer
    Private _BaseAttackPower As Integer
    Private _BaseDefense As Integer
    Private _BaseAccuracy As Integer
    Private _BaseEvasion As Integer
    Private _BaseCritstrikeRate As Integer
    Private _BaseCritstrikeBonus As Integer


    ''' <summary>
    ''' Six base resistances follow the eight base stats, which gives fourteen base integers in all.
    ''' </summary>
    Private _BaseStunResistance As Integer
    Private _BaseWeakenResistance As Integer
    Private _BaseParalyzeResistance As Integer
    Private _BaseSilenceResistance As Integer
    Private _BaseSleepResistance As Integer
    Private _BaseSlowResistance As Integer

    ''' <summary>
    ''' The per-level block mirrors the base block: the same eight stats in the same order, then six
    ''' resistances. Together with the base block that is twenty-eight consecutive Int32 values in
    ''' the record.
    ''' </summary>
    Private _PerLevelHealth As Integer
    Private _PerLevelSpirit As Integer
    Private _PerLevelAttackPower As Integer
    Private _PerLevelDefense As Integer
    Private _PerLevelAccuracy As Integer
    Private _PerLevelEvasion As Integer
    Private _PerLevelCritstrikeRate As Integer
    Private _PerLevelCritstrikeBonus As Integer

    ''' <summary>
    ''' Per-level resistances close the stat run. In the record they are followed directly by the
    ''' two Singles that Read stores in UnknownFloats.
    ''' </summary>
    Private _PerLevelStunResistance As Integer
    Private _PerLevelWeakenResistance As Integer
    Private _PerLevelParalyzeResistance As Integer
    Private _PerLevelSilenceResistance As Integer
    Private _PerLevelSleepResistance As Integer
    Private _PerLevelSlowResistance As Integer

    ''' <summary>
    ''' Only tags the element with its list type. Every stat field stays zero and both unknown lists
    ''' stay as the base class leaves them until Read fills them.
    ''' </summary>
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        Me._ListType = ListType.TierFactionStats

    End Sub

    ''' <summary>
    ''' Callers get Nothing after the message and must not treat the result as a new element.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        MsgBox("Cannot clone this yet.")
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns True with no checks, so this class never blocks its own deletion.
    ''' </summary>
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes one TierFactionStats element whose child names match the property names. Numbers are
    ''' turned into text with Visual Basic's implicit conversion, which follows the current culture,
    ''' so a float of 1.5 may appear as "1,5".
    ''' </summary>
    Friend Overrides Sub Export()
        ' Uses the XmlWriter owned by ElementFile, and writes only this one element into whatever
        ' the caller has already opened around it.
        Dim x As XmlWriter = Me.ElementFile.XmlWriter
        x.WriteStartElement("TierFactionStats")

        ' The "ver" attribute tells a reader whether the Version 123 extra integer is among the
        ' UnknownIntegers children.
        x.WriteAttributeString("ver", Me.Version)

        ' ID and Name are written as stored. Name holds all 32 characters that Read took from the
        ' file, so any padding inside them is carried into the text.
        x.WriteElementString("ID", Me.ID)
        x.WriteElementString("Name", Me.Name)
        x.WriteElementString("InternalID", Me.InternalID)
        ' RequiredLevel and RequiredTier come straight from their fields. A tier above 5 that was
        ' read from the file is exported unchanged.
        x.WriteElementString("RequiredLevel", Me.RequiredLevel)
        ' The Factions value is exported as its underlying number, not its name.
        x.WriteElementString("RequiredFaction", CInt(Me.RequiredFaction))
        x.WriteElementString("RequiredTier", Me.RequiredTier)

        ' The base block is exported in the same order as Read and Write, so the XML child order
        ' follows the binary layout.
        x.WriteElementString("BaseHealth", Me.BaseHealth)
        x.WriteElementString("BaseSpirit", Me.BaseSpirit)
        x.WriteElementString("BaseAttackPower", Me.BaseAttackPower)
        x.WriteElementString("BaseDefense", Me.BaseDefense)
        x.WriteElementString("BaseAccuracy", Me.BaseAccuracy)
        x.WriteElementString("BaseEvasion", Me.BaseEvasion)
        x.WriteElementString("BaseCritstrikeRate", Me.BaseCritstrikeRate)
        x.WriteElementString("BaseCritstrikeBonus", Me.BaseCritstrikeBonus)

        x.WriteElementString("BaseStunResistance", Me.BaseStunResistance)
        x.WriteElementString("BaseWeakenResistance", Me.BaseWeakenResistance)
        x.WriteElementString("BaseParalyzeResistance", Me.BaseParalyzeResistance)
        x.WriteElementString("BaseSilenceResistance", Me.BaseSilenceResistance)
        x.WriteElementString("BaseSleepResistance", Me.BaseSleepResistance)
        x.WriteElementString("BaseSlowResistance", Me.BaseSlowResistance)

        ' The per-level children follow the base children, matching the binary layout.
        x.WriteElementString("PerLevelHealth", Me.PerLevelHealth)
        x.WriteElementString("PerLevelSpirit", Me.PerLevelSpirit)
        x.WriteElementString("PerLevelAttackPower", Me.PerLevelAttackPower)
        x.WriteElementString("PerLevelDefense", Me.PerLevelDefense)
        x.WriteElementString("PerLevelAccuracy", Me.PerLevelAccuracy)
        x.WriteElementString("PerLevelEvasion", Me.PerLevelEvasion)
        x.WriteElementString("PerLevelCritstrikeRate", Me.PerLevelCritstrikeRate)
        x.WriteElementString("PerLevelCritstrikeBonus", Me.PerLevelCritstrikeBonus)

        x.WriteElementString("PerLevelStunResistance", Me.PerLevelStunResistance)
        x.WriteElementString("PerLevelWeakenResistance", Me.PerLevelWeakenResistance)
        x.WriteElementString("PerLevelParalyzeResistance", Me.PerLevelParalyzeResistance)
        x.WriteElementString("PerLevelSilenceResistance", Me.PerLevelSilenceResistance)
        x.WriteElementString("PerLevelSleepResistance", Me.PerLevelSleepResistance)
        x.WriteElementString("PerLevelSlowResistance", Me.PerLevelSlowResistance)

        ' After Read the list holds 11 entries, or 12 from Version 123. Integer1 and Integer2 are
        ' the pair read before RequiredLevel, and Integer3 to Integer11 are the nine read after
        ' the floats.
        x.WriteStartElement("UnknownIntegers")
        ' Numbered from 1, so UnknownIntegers(0) becomes Integer1 and index 11, when present,
        ' becomes Integer12.
        For i As Integer = 1 To Me.UnknownIntegers.Count
            x.WriteElementString("Integer" & i, Me.UnknownIntegers(i - 1))
        Next
        x.WriteEndElement()

        ' Read stores exactly two Singles, so after Read this gives Float1 and Float2.
        x.WriteStartElement("UnknownFloats")
        For i As Integer = 1 To Me.UnknownFloats.Count
            x.WriteElementString("Float" & i, Me.UnknownFloats(i - 1))
        Next
        x.WriteEndElement()

        ' Closes TierFactionStats. There are three WriteStartElement calls in this method and
        ' three matching ends, and they must stay balanced for the caller's next element to land
        ' at the right depth.
        x.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()

    End Sub


    ''' <summary>
    ''' Reads one record from the shared BinaryReader, which must already sit on the record's first
    ''' byte. The lists are appended to, so they must start empty or Write's fixed indexes shift.
    ''' After the 32 name characters there are 45 four-byte values, 180 bytes, or 46 values and 184
    ''' bytes when Version is 123 or more.
    ''' </summary>
    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            ' Exactly 32 characters are taken and kept, including any padding. Write passes the
            ' same width of 32 to WriteString.
            Me.Name = New String(.ReadChars(32))
            ' The order here fixes the record layout: ID, Name, InternalID, then the two unknown
            ' integers.
            Me.InternalID = .ReadInt32
            ' These two become UnknownIntegers(0) and (1). Write depends on that placement.
            Me.UnknownIntegers.Add(.ReadInt32)
            Me.UnknownIntegers.Add(.ReadInt32)
            Me.RequiredLevel = .ReadInt32
            ' The Int32 converts implicitly to Factions, and the setter stores it back with CInt.
            ' A number with no named member is therefore kept as is.
            Me.RequiredFaction = .ReadInt32
            ' Tier is kept as the file holds it; only edits go through the property's limit.
            Me._RequiredTier = .ReadInt32

            ' Base stats go through their setters, which store the value with no checks.
            Me.BaseHealth = .ReadInt32
            Me.BaseSpirit = .ReadInt32
            Me.BaseAttackPower = .ReadInt32
            Me.BaseDefense = .ReadInt32
            Me.BaseAccuracy = .ReadInt32
            Me.BaseEvasion = .ReadInt32
            Me.BaseCritstrikeRate = .ReadInt32
            Me.BaseCritstrikeBonus = .ReadInt32

            Me.BaseStunResistance = .ReadInt32
            Me.BaseWeakenResistance = .ReadInt32
            Me.BaseParalyzeResistance = .ReadInt32
            Me.BaseSilenceResistance = .ReadInt32
            Me.BaseSleepResistance = .ReadInt32
            Me.BaseSlowResistance = .ReadInt32

            ' The per-level block is read in the same order as the base block.
            Me.PerLevelHealth = .ReadInt32
            Me.PerLevelSpirit = .ReadInt32
            Me.PerLevelAttackPower = .ReadInt32
            Me.PerLevelDefense = .ReadInt32
            Me.PerLevelAccuracy = .ReadInt32
            Me.PerLevelEvasion = .ReadInt32
            Me.PerLevelCritstrikeRate = .ReadInt32
            Me.PerLevelCritstrikeBonus = .ReadInt32

            Me.PerLevelStunResistance = .ReadInt32
            Me.PerLevelWeakenResistance = .ReadInt32
            Me.PerLevelParalyzeResistance = .ReadInt32
            Me.PerLevelSilenceResistance = .ReadInt32
            Me.PerLevelSleepResistance = .ReadInt32
            Me.PerLevelSlowResistance = .ReadInt32

            ' Two Singles follow the thirty-two stat fields; they are the only entries Read puts
            ' in UnknownFloats.
            Me.UnknownFloats.Add(.ReadSingle)
            Me.UnknownFloats.Add(.ReadSingle)

            ' These nine land at UnknownIntegers(2) through (10), giving eleven entries for
            ' versions below 123.
            For i As Integer = 1 To 9
                Me.UnknownIntegers.Add(.ReadInt32)
            Next

            ' From Version 123 the record carries one more Int32, stored as UnknownIntegers(11).
            If Me.Version >= 123 Then
                Me.UnknownIntegers.Add(.ReadInt32)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the record back in exactly Read's order. The stream offset is saved in _position
    ''' before the first byte is written. Write expects the lists as Read builds them, with at least
    ''' 11 integers and 2 floats.
    ''' </summary>
    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            Me._position = .BaseStream.Position
            .Write(Me.ID)
            ' The width of 32 matches ReadChars(32) in Read, which keeps every later field at the
            ' same offset.
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
            .Write(Me.InternalID)
            ' The two integers read right after InternalID go back into the same slots, ahead of
            ' RequiredLevel.
            .Write(Me.UnknownIntegers(0))
            .Write(Me.UnknownIntegers(1))
            .Write(Me.RequiredLevel)
            .Write(Me.RequiredFaction)
            ' Written from the field, so a tier above 5 loaded from the file is saved back
            ' unchanged.
            .Write(Me.RequiredTier)

            .Write(Me.BaseHealth)
            .Write(Me.BaseSpirit)
            .Write(Me.BaseAttackPower)
            .Write(Me.BaseDefense)
            .Write(Me.BaseAccuracy)
            .Write(Me.BaseEvasion)
            .Write(Me.BaseCritstrikeRate)
            .Write(Me.BaseCritstrikeBonus)

            .Write(Me.BaseStunResistance)
            .Write(Me.BaseWeakenResistance)
            .Write(Me.BaseParalyzeResistance)
            .Write(Me.BaseSilenceResistance)
            .Write(Me.BaseSleepResistance)
            .Write(Me.BaseSlowResistance)

            .Write(Me.PerLevelHealth)
            .Write(Me.PerLevelSpirit)
            .Write(Me.PerLevelAttackPower)
            .Write(Me.PerLevelDefense)
            .Write(Me.PerLevelAccuracy)
            .Write(Me.PerLevelEvasion)
            .Write(Me.PerLevelCritstrikeRate)
            .Write(Me.PerLevelCritstrikeBonus)

            .Write(Me.PerLevelStunResistance)
            .Write(Me.PerLevelWeakenResistance)
            .Write(Me.PerLevelParalyzeResistance)
            .Write(Me.PerLevelSilenceResistance)
            .Write(Me.PerLevelSleepResistance)
            .Write(Me.PerLevelSlowResistance)

            ' The two Singles sit after the twenty-eight stat integers, at the same place Read
            ' took them from.
            .Write(Me.UnknownFloats(0))
            .Write(Me.UnknownFloats(1))

            ' Indexes 2 to 10 are the nine integers read after the two floats, so this loop must
            ' stay aligned with the Read loop.
            For i As Integer = 2 To 10
                .Write(Me.UnknownIntegers(i))
            Next

            ' The extra integer is written only when the version calls for it and Read actually
            ' stored it; otherwise the record ends after the nine integers.
            If Me.Version >= 123 AndAlso Me.UnknownIntegers.Count > 11 Then
                .Write(Me.UnknownIntegers(11))
            End If

        End With
    End Sub

#Region " Properties "

    ''' <summary>
    ''' RequiredLevel has no range check; any Int32, including zero or a negative number, is stored.
    ''' </summary>
    Public Property RequiredLevel() As Integer
        Get
            Return Me._RequiredLevel
        End Get
        Set(ByVal value As Integer)
            Me._RequiredLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Stored internally as Integer. The getter converts back to Factions, so a file value outside
    ''' the enum still round-trips as its number.
    ''' </summary>
    Public Property RequiredFaction() As Factions
        Get
            Return Me._RequiredFaction
        End Get
        Set(ByVal value As Factions)
            ' Stores the enum's numeric value. A Factions value read from the file with no named
            ' member is kept as that number.
            Me._RequiredFaction = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' Example: with a stored tier of 3, setting 7 shows the message and the tier stays 3. Setting
    ''' 5, 0 or -1 stores that value.
    ''' </summary>
    Public Property RequiredTier() As Integer
        Get
            Return Me._RequiredTier
        End Get
        Set(ByVal value As Integer)
            ' Values above 5 are refused with a message and the old tier is kept. Zero and
            ' negative values are accepted.
            If value > 5 Then MsgBox("Cannot be greater than 5") : Exit Property
            ' CInt on an Integer changes nothing here; the value is stored as given.
            Me._RequiredTier = CInt(value)
        End Set
    End Property

    ''' <summary>
    ''' The base stat properties from here down are plain pass-throughs with no limits, so Read's
    ''' values and any edits are written back exactly.
    ''' </summary>
    Public Property BaseHealth() As Integer
        Get
            Return Me._BaseHealth
        End Get
        Set(ByVal value As Integer)
            Me._BaseHealth = value
        End Set
    End Property

    Public Property BaseSpirit() As Integer
        Get
            Return Me._BaseSpirit
        End Get
        Set(ByVal value As Integer)
            Me._BaseSpirit = value
        End Set
    End Property

    Public Property BaseAttackPower() As Integer
        Get
            Return Me._BaseAttackPower
        End Get
        Set(ByVal value As Integer)
            Me._BaseAttackPower = value
        End Set
    End Property

    Public Property BaseDefense() As Integer
        Get
            Return Me._BaseDefense
        End Get
        Set(ByVal value As Integer)
            Me._BaseDefense = value
        End Set
    End Property

    Public Property BaseAccuracy() As Integer
        Get
            Return Me._BaseAccuracy
        End Get
        Set(ByVal value As Integer)
            Me._BaseAccuracy = value
        End Set
    End Property

    Public Property BaseEvasion() As Integer
        Get
            Return Me._BaseEvasion
        End Get
        Set(ByVal value As Integer)
            Me._BaseEvasion = value
        End Set
    End Property

    Public Property BaseCritstrikeRate() As Integer
        Get
            Return Me._BaseCritstrikeRate
        End Get
        Set(ByVal value As Integer)
            Me._BaseCritstrikeRate = value
        End Set
    End Property

    Public Property BaseCritstrikeBonus() As Integer
        Get
            Return Me._BaseCritstrikeBonus
        End Get
        Set(ByVal value As Integer)
            Me._BaseCritstrikeBonus = value
        End Set
    End Property

    Public Property BaseStunResistance() As Integer
        Get
            Return Me._BaseStunResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseStunResistance = value
        End Set
    End Property

    Public Property BaseWeakenResistance() As Integer
        Get
            Return Me._BaseWeakenResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseWeakenResistance = value
        End Set
    End Property

    Public Property BaseParalyzeResistance() As Integer
        Get
            Return Me._BaseParalyzeResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseParalyzeResistance = value
        End Set
    End Property

    Public Property BaseSilenceResistance() As Integer
        Get
            Return Me._BaseSilenceResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseSilenceResistance = value
        End Set
    End Property

    Public Property BaseSleepResistance() As Integer
        Get
            Return Me._BaseSleepResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseSleepResistance = value
        End Set
    End Property

    Public Property BaseSlowResistance() As Integer
        Get
            Return Me._BaseSlowResistance
        End Get
        Set(ByVal value As Integer)
            Me._BaseSlowResistance = value
        End Set
    End Property

    ''' <summary>
    ''' The per-level properties likewise store and return their fields unchanged. Read, Write and
    ''' Export all go through them, so adding a check to a setter would also apply to values loaded
    ''' from the file.
    ''' </summary>
    Public Property PerLevelHealth() As Integer
        Get
            Return Me._PerLevelHealth
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelHealth = value
        End Set
    End Property

    Public Property PerLevelSpirit() As Integer
        Get
            Return Me._PerLevelSpirit
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelSpirit = value
        End Set
    End Property

    Public Property PerLevelAttackPower() As Integer
        Get
            Return Me._PerLevelAttackPower
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelAttackPower = value
        End Set
    End Property

    Public Property PerLevelDefense() As Integer
        Get
            Return Me._PerLevelDefense
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelDefense = value
        End Set
    End Property

    Public Property PerLevelAccuracy() As Integer
        Get
            Return Me._PerLevelAccuracy
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelAccuracy = value
        End Set
    End Property

    Public Property PerLevelEvasion() As Integer
        Get
            Return Me._PerLevelEvasion
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelEvasion = value
        End Set
    End Property

    Public Property PerLevelCritstrikeRate() As Integer
        Get
            Return Me._PerLevelCritstrikeRate
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelCritstrikeRate = value
        End Set
    End Property

    Public Property PerLevelCritstrikeBonus() As Integer
        Get
            Return Me._PerLevelCritstrikeBonus
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelCritstrikeBonus = value
        End Set
    End Property

    ''' <summary>
    ''' The per-level resistance setters, like every stat setter, accept any Int32 with no limit.
    ''' </summary>
    Public Property PerLevelStunResistance() As Integer
        Get
            Return Me._PerLevelStunResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelStunResistance = value
        End Set
    End Property

    Public Property PerLevelWeakenResistance() As Integer
        Get
            Return Me._PerLevelWeakenResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelWeakenResistance = value
        End Set
    End Property

    Public Property PerLevelParalyzeResistance() As Integer
        Get
            Return Me._PerLevelParalyzeResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelParalyzeResistance = value
        End Set
    End Property

    Public Property PerLevelSilenceResistance() As Integer
        Get
            Return Me._PerLevelSilenceResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelSilenceResistance = value
        End Set
    End Property

    Public Property PerLevelSleepResistance() As Integer
        Get
            Return Me._PerLevelSleepResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelSleepResistance = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last field Read fills before the floats, so changing its type or width would
    ''' shift everything that follows it.
    ''' </summary>
    Public Property PerLevelSlowResistance() As Integer
        Get
            Return Me._PerLevelSlowResistance
        End Get
        Set(ByVal value As Integer)
            Me._PerLevelSlowResistance = value
        End Set
    End Property

#End Region
End Class
End Namespace
