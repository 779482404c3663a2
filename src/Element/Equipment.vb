Imports System.ComponentModel
Imports System.Xml

Namespace Element

''' <summary>
''' One record of ListType.Equipment, read from and written to the binary element file and edited in
''' a property grid. Which fields exist depends on the file version, with thresholds at 123, 130 and
''' 137 in Read.
''' </summary>
Class Equipment
    Inherits ElementItem

    ''' <summary>
    ''' Hands the file reference to the base constructor and tags the record with the Equipment list
    ''' type. No field is read here. Until Read or Clone runs, RefineBonus and Title are Nothing.
    ''' Clone, Write and Export all index RefineBonus, so none of them can complete on such a
    ''' record, and Clone also fails when it passes Title to the Title setter.
    ''' </summary>
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        ' Marks this record as an entry of the Equipment list. The assignment runs after
        ' MyBase.New returns, because VB requires the base constructor call to come first.
        _ListType = ListType.Equipment
    End Sub

    ''' <summary>
    ''' Builds a copy of this record through the property setters and adds it to ElementList.
    ''' Callers get back an element that is already added and must not add it again.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        ' The copy is built on the same ElementFile, so it shares this record's file and that
        ' file's reader and writer. It is otherwise empty until the assignments below fill it one
        ' property at a time.
        Dim newEquipment As New Equipment(ElementFile)
        'Properties.Identification
        newEquipment.ID = ID
        ' Each value passes through the copy's public setter, so any check a setter makes also
        ' applies to the copy. Type, SubType and the other plain setters store the value
        ' unchanged.
        newEquipment.Type = Type
        newEquipment.SubType = SubType
        newEquipment.Name = Name
        'Properties.Paths
        newEquipment.GearSlot = GearSlot
        ' PathID1 and PathID2 exist in every file version, so they are copied without a version
        ' test.
        newEquipment.PathID1 = PathID1
        newEquipment.PathID2 = PathID2
        ' This is the same threshold the PathID3 to PathID6 setters use. Below version 123 the
        ' fields are skipped and stay 0 in the copy. When the copy has the same version as this
        ' record, skipping them also keeps those setters from showing their version message once
        ' per field.
        If Me.Version >= 123 Then
            newEquipment.PathID3 = PathID3
            newEquipment.PathID4 = PathID4
            newEquipment.PathID5 = PathID5
            newEquipment.PathID6 = PathID6
        End If
        newEquipment.DropPathID = DropPathID
        ' The Title copy that follows passes through the Title setter, which refuses more than 16
        ' characters. A title filled by Read holds at most 16 characters, so it passes that check.
        newEquipment.IconPathID = IconPathID
        'Properties.Description
        newEquipment.Title = Title
        'Properties.Requirements
        newEquipment.RequiredGender = RequiredGender
        newEquipment.RequiredLevel = RequiredLevel
        ' The four faction requirements are Factions enum values copied as they are. A numeric
        ' value read from the file that names no enum member is carried over unchanged.
        newEquipment.RequiredFaction = RequiredFaction
        newEquipment.RequiredLastFaction = RequiredLastFaction
        newEquipment.RequiredLastLastFaction = RequiredLastLastFaction
        newEquipment.RequiredLastLastLastFaction = RequiredLastLastLastFaction
        ' RequiredRace uses the same version 123 test as the path IDs. Its setter applies that
        ' test as well.
        If Me.Version >= 123 Then
            newEquipment.RequiredRace = RequiredRace
        End If
        ' RequiredTier and RequiredAscended are copied for every version. Among the requirements,
        ' only RequiredRace depends on the version.
        newEquipment.RequiredTier = RequiredTier
        newEquipment.RequiredAscended = RequiredAscended
        'Properties.Stats
        newEquipment.Health = Health
        ' The stat values are plain Integer copies. Range is a Single and is copied exactly, with
        ' no rounding.
        newEquipment.Spirit = Spirit
        newEquipment.MinAttack = MinAttack
        newEquipment.MaxAttack = MaxAttack
        newEquipment.Defense = Defense
        newEquipment.Accuracy = Accuracy
        newEquipment.Evasion = Evasion
        newEquipment.Range = Range

        newEquipment.SellPrice = SellPrice
        newEquipment.BuyPrice = BuyPrice

        ' Bonus attribute IDs are copied as raw integers. Their setters do not check them against
        ' the AddedAttribute list.
        newEquipment.BonusAttrib1 = BonusAttrib1
        newEquipment.BonusAttrib2 = BonusAttrib2
        newEquipment.BonusAttrib3 = BonusAttrib3
        newEquipment.BonusAttrib4 = BonusAttrib4
        newEquipment.BonusAttrib5 = BonusAttrib5

        ' The talisman ID is copied as a plain integer. Neither this assignment nor its setter
        ' checks it against the RefineTalisman list.
        newEquipment.RefineTalismanID = RefineTalismanID
        ' Allocates a separate array for the copy, so editing its refine bonuses leaves this
        ' record's untouched. The source must already hold at least 20 elements, or the loop
        ' throws.
        ReDim newEquipment.RefineBonus(0 To 19)
        For i As Integer = 1 To 20
            newEquipment.RefineBonus(i - 1) = RefineBonus(i - 1)
        Next

        ' The first refine block is copied field by field: the level, then five attribute and
        ' chance pairs. Each Single chance is copied bit for bit.
        newEquipment.RefineAttrib1LV = RefineAttrib1LV
        newEquipment.RefineAttrib1Attrib1 = RefineAttrib1Attrib1
        newEquipment.RefineAttrib1Attrib1Chance = RefineAttrib1Attrib1Chance
        newEquipment.RefineAttrib1Attrib2 = RefineAttrib1Attrib2
        newEquipment.RefineAttrib1Attrib2Chance = RefineAttrib1Attrib2Chance
        newEquipment.RefineAttrib1Attrib3 = RefineAttrib1Attrib3
        newEquipment.RefineAttrib1Attrib3Chance = RefineAttrib1Attrib3Chance
        newEquipment.RefineAttrib1Attrib4 = RefineAttrib1Attrib4
        newEquipment.RefineAttrib1Attrib4Chance = RefineAttrib1Attrib4Chance
        newEquipment.RefineAttrib1Attrib5 = RefineAttrib1Attrib5
        newEquipment.RefineAttrib1Attrib5Chance = RefineAttrib1Attrib5Chance

        ' The second refine block follows the same eleven-field pattern as the first.
        newEquipment.RefineAttrib2LV = RefineAttrib2LV
        newEquipment.RefineAttrib2Attrib1 = RefineAttrib2Attrib1
        newEquipment.RefineAttrib2Attrib1Chance = RefineAttrib2Attrib1Chance
        newEquipment.RefineAttrib2Attrib2 = RefineAttrib2Attrib2
        newEquipment.RefineAttrib2Attrib2Chance = RefineAttrib2Attrib2Chance
        newEquipment.RefineAttrib2Attrib3 = RefineAttrib2Attrib3
        newEquipment.RefineAttrib2Attrib3Chance = RefineAttrib2Attrib3Chance
        newEquipment.RefineAttrib2Attrib4 = RefineAttrib2Attrib4
        newEquipment.RefineAttrib2Attrib4Chance = RefineAttrib2Attrib4Chance
        newEquipment.RefineAttrib2Attrib5 = RefineAttrib2Attrib5
        newEquipment.RefineAttrib2Attrib5Chance = RefineAttrib2Attrib5Chance
        'Properties.Misc
        newEquipment.StackAmount = StackAmount
        ' TradeBehavior is the last named field copied before the list of unknown values.
        newEquipment.TradeBehavior = TradeBehavior
        'UnknownIntegers(s)
        newEquipment.UnknownIntegers = New List(Of Integer)(UnknownIntegers)


        ' The copy is added only after every field is set, so the list never holds a half-filled
        ' clone. RefineBonus in the copy is a new array and UnknownIntegers is a new list, so
        ' later edits to either record do not reach the other.
        ElementList.Add(newEquipment)
        ' The returned object is the same instance that was just added to ElementList, not a
        ' second copy.
        Return newEquipment
    End Function

    ''' <summary>
    ''' Answers True for every equipment record. The answer does not depend on any field of this
    ''' class.
    ''' </summary>
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes this record as an Equipment element to ElementFile.XmlWriter. Values are converted to
    ''' text implicitly, so Single values such as Range and the chances use the current culture's
    ''' decimal separator.
    ''' </summary>
    Friend Overrides Sub Export()
        ' Export appends one Equipment element at the writer's current position and neither starts
        ' nor ends the document. The caller must have the writer open and, when it exports more
        ' than one record, positioned inside a common parent element. Integer fields come out as
        ' their decimal text through implicit conversion.
        Dim XMLWriter As XmlWriter = ElementFile.XmlWriter

        XMLWriter.WriteStartElement("Equipment")
        ' XmlWriter accepts attributes only directly after WriteStartElement, so ver must be
        ' written before any child element.
        XMLWriter.WriteAttributeString("ver", Version)
        'Properties.Identification
        XMLWriter.WriteElementString("ID", ID)
        ' Each WriteElementString call produces a child element named after its property, except
        ' Subtype below. The order matches the order of the named properties in Read, without the
        ' unknown values that the binary layout interleaves with them.
        XMLWriter.WriteElementString("Type", Type)
        ' The element is named Subtype with a lowercase t, unlike the property. XML names are
        ' case-sensitive, so readers of the export must use this spelling.
        XMLWriter.WriteElementString("Subtype", SubType)
        XMLWriter.WriteElementString("Name", Name)
        'Properties.Paths
        XMLWriter.WriteElementString("GearSlot", GearSlot)
        ' PathID1 and PathID2 are exported for every version.
        XMLWriter.WriteElementString("PathID1", PathID1)
        XMLWriter.WriteElementString("PathID2", PathID2)
        ' Below version 123 the four extra path elements are left out entirely rather than written
        ' as 0. An older record's export therefore has four fewer path children than a newer
        ' one's.
        If Me.Version >= 123 Then
            XMLWriter.WriteElementString("PathID3", PathID3)
            XMLWriter.WriteElementString("PathID4", PathID4)
            XMLWriter.WriteElementString("PathID5", PathID5)
            XMLWriter.WriteElementString("PathID6", PathID6)
        End If
        ' DropPathID and IconPathID follow the optional path IDs here, just as they do in the
        ' binary record.
        XMLWriter.WriteElementString("DropPathID", DropPathID)
        XMLWriter.WriteElementString("IconPathID", IconPathID)
        'Properties.Description
        XMLWriter.WriteElementString("Title", Title)
        'Properties.Requirements
        XMLWriter.WriteElementString("RequiredGender", RequiredGender)
        ' RequiredLevel is written as its stored decimal value. Export applies no bound to it.
        XMLWriter.WriteElementString("RequiredLevel", RequiredLevel)
        XMLWriter.WriteElementString("RequiredFaction", RequiredFaction)
        XMLWriter.WriteElementString("RequiredLastFaction", RequiredLastFaction)
        XMLWriter.WriteElementString("RequiredLastLastFaction", RequiredLastLastFaction)
        XMLWriter.WriteElementString("RequiredLastLastLastFaction", RequiredLastLastLastFaction)
        ' RequiredRace is left out below version 123, like the optional path IDs. An older
        ' record's export therefore lacks this element.
        If Me.Version >= 123 Then
            XMLWriter.WriteElementString("RequiredRace", RequiredRace)
        End If
        ' RequiredTier and RequiredAscended are exported for every version.
        XMLWriter.WriteElementString("RequiredTier", RequiredTier)
        XMLWriter.WriteElementString("RequiredAscended", RequiredAscended)
        'Properties.Stats
        XMLWriter.WriteElementString("Health", Health)
        ' The stats are written in the same order Read assigns them, Health through Evasion,
        ' followed by Range.
        XMLWriter.WriteElementString("Spirit", Spirit)
        XMLWriter.WriteElementString("MinAttack", MinAttack)
        XMLWriter.WriteElementString("MaxAttack", MaxAttack)
        XMLWriter.WriteElementString("Defense", Defense)
        XMLWriter.WriteElementString("Accuracy", Accuracy)
        XMLWriter.WriteElementString("Evasion", Evasion)
        XMLWriter.WriteElementString("Range", Range)
        ' The prices come right after Range, the same place they hold in the binary record.
        XMLWriter.WriteElementString("SellPrice", SellPrice)
        XMLWriter.WriteElementString("BuyPrice", BuyPrice)

        ' The five bonus attribute IDs are exported as raw integers. No list lookup turns them
        ' into names.
        XMLWriter.WriteElementString("BonusAttrib1", BonusAttrib1)
        XMLWriter.WriteElementString("BonusAttrib2", BonusAttrib2)
        XMLWriter.WriteElementString("BonusAttrib3", BonusAttrib3)
        XMLWriter.WriteElementString("BonusAttrib4", BonusAttrib4)
        XMLWriter.WriteElementString("BonusAttrib5", BonusAttrib5)

        ' RefineTalismanID is exported as its raw ID.
        XMLWriter.WriteElementString("RefineTalismanID", RefineTalismanID)
        ' Element names are 1-based, RefineBonus1 to RefineBonus20, for array indices 0 to 19.
        For i As Integer = 1 To 20
            XMLWriter.WriteElementString("RefineBonus" & i.ToString, RefineBonus(i - 1))
        Next
        ' Each refine block is exported as its level followed by alternating attribute and chance
        ' elements. This is the same interleaving the binary record uses.
        XMLWriter.WriteElementString("RefineAttrib1LV", RefineAttrib1LV)
        XMLWriter.WriteElementString("RefineAttrib1Attrib1", RefineAttrib1Attrib1)
        XMLWriter.WriteElementString("RefineAttrib1Attrib1Chance", RefineAttrib1Attrib1Chance)
        XMLWriter.WriteElementString("RefineAttrib1Attrib2", RefineAttrib1Attrib2)
        XMLWriter.WriteElementString("RefineAttrib1Attrib2Chance", RefineAttrib1Attrib2Chance)
        XMLWriter.WriteElementString("RefineAttrib1Attrib3", RefineAttrib1Attrib3)
        XMLWriter.WriteElementString("RefineAttrib1Attrib3Chance", RefineAttrib1Attrib3Chance)
        XMLWriter.WriteElementString("RefineAttrib1Attrib4", RefineAttrib1Attrib4)
        XMLWriter.WriteElementString("RefineAttrib1Attrib4Chance", RefineAttrib1Attrib4Chance)
        XMLWriter.WriteElementString("RefineAttrib1Attrib5", RefineAttrib1Attrib5)
        XMLWriter.WriteElementString("RefineAttrib1Attrib5Chance", RefineAttrib1Attrib5Chance)

        ' The second refine block mirrors the first, with element names that start with
        ' RefineAttrib2.
        XMLWriter.WriteElementString("RefineAttrib2LV", RefineAttrib2LV)
        XMLWriter.WriteElementString("RefineAttrib2Attrib1", RefineAttrib2Attrib1)
        XMLWriter.WriteElementString("RefineAttrib2Attrib1Chance", RefineAttrib2Attrib1Chance)
        XMLWriter.WriteElementString("RefineAttrib2Attrib2", RefineAttrib2Attrib2)
        XMLWriter.WriteElementString("RefineAttrib2Attrib2Chance", RefineAttrib2Attrib2Chance)
        XMLWriter.WriteElementString("RefineAttrib2Attrib3", RefineAttrib2Attrib3)
        XMLWriter.WriteElementString("RefineAttrib2Attrib3Chance", RefineAttrib2Attrib3Chance)
        XMLWriter.WriteElementString("RefineAttrib2Attrib4", RefineAttrib2Attrib4)
        XMLWriter.WriteElementString("RefineAttrib2Attrib4Chance", RefineAttrib2Attrib4Chance)
        XMLWriter.WriteElementString("RefineAttrib2Attrib5", RefineAttrib2Attrib5)
        XMLWriter.WriteElementString("RefineAttrib2Attrib5Chance", RefineAttrib2Attrib5Chance)

        'Properties.Misc
        XMLWriter.WriteElementString("StackAmount", StackAmount)
        ' TradeBehavior is the last named field before the unknown values.
        XMLWriter.WriteElementString("TradeBehavior", TradeBehavior)
        ' The children are named Integer1 to IntegerN, where N is the list count: 28 for files
        ' below version 130 and 34 from 130 on. The WriteEndElement after the loop closes
        ' UnknownIntegers, and the last one closes Equipment.
        XMLWriter.WriteStartElement("UnknownIntegers")
        ' With an empty list the loop body never runs, but an empty UnknownIntegers element is
        ' still written.
        For i As Integer = 1 To UnknownIntegers.Count
            XMLWriter.WriteElementString("Integer" & i.ToString, UnknownIntegers(i - 1))
        Next
        XMLWriter.WriteEndElement()

        XMLWriter.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()

    End Sub

    ''' <summary>
    ''' Reads one equipment record from the current position of ElementFile.BinaryReader, in file
    ''' order, and leaves the stream at the start of the next record. Counting only the 4-byte
    ''' values (Int32 and Single), a record holds 97 of them below version 123, 106 from 123 to 129,
    ''' 113 from 130 to 136 and 115 from 137 on. That is 388 to 460 bytes, plus the Name and Title
    ''' strings. If the stream ends early, the reader throws EndOfStreamException and this object is
    ''' left partly filled.
    ''' </summary>
    Friend Overrides Sub Read()
        ' UnknownIntegers must be empty when Read starts. Write addresses it by absolute index
        ' from 0 to 33, so entries left over from an earlier Read would shift every index.
        Dim BinaryReader As System.IO.BinaryReader = ElementFile.BinaryReader

        'Properties.Identification
        ID = BinaryReader.ReadInt32
        ' Each ReadInt32 consumes four bytes in BinaryReader's little-endian order. The values are
        ' assigned through the property setters, so any check a setter makes also runs during
        ' loading.
        Type = BinaryReader.ReadInt32
        SubType = BinaryReader.ReadInt32
        ' ReadChars counts characters, not bytes, so the number of bytes consumed depends on the
        ' reader's encoding. Any padding characters stay in the string.
        Name = New String(BinaryReader.ReadChars(32))

        ' This is UnknownIntegers(0). Fields with no known meaning go into UnknownIntegers in read
        ' order, so Write can put each one back at the same offset.
        UnknownIntegers.Add(BinaryReader.ReadInt32)

        'Properties.Paths
        GearSlot = CType(BinaryReader.ReadInt32, GearSlotType)
        ' PathID1 and PathID2 are read for every version, and their setters apply no version test.
        PathID1 = BinaryReader.ReadInt32
        PathID2 = BinaryReader.ReadInt32
        ' PathID3 to PathID6 are present only in files of version 123 or later. For older files
        ' they keep their default values.
        If Me.Version >= 123 Then
            ' These assignments go through the PathID3 to PathID6 setters. Their version test
            ' always passes here, because this branch already requires version 123 or later.
            PathID3 = BinaryReader.ReadInt32
            PathID4 = BinaryReader.ReadInt32
            PathID5 = BinaryReader.ReadInt32
            PathID6 = BinaryReader.ReadInt32
        End If
        ' DropPathID and IconPathID follow the optional path IDs. In files of version 123 or later
        ' they therefore sit 16 bytes further into the record than in older files.
        DropPathID = BinaryReader.ReadInt32
        IconPathID = BinaryReader.ReadInt32

        ' These are UnknownIntegers(1) and (2).
        UnknownIntegers.Add(BinaryReader.ReadInt32)
        UnknownIntegers.Add(BinaryReader.ReadInt32)
        'Properties.Description
        Title = New String(BinaryReader.ReadChars(16))

        ' These are UnknownIntegers(3) to (7).
        For i As Integer = 1 To 5
            UnknownIntegers.Add(BinaryReader.ReadInt32)
        Next

        ' These are UnknownIntegers(8) to (11). Older versions get zeros here instead of nothing,
        ' so every later index means the same field in every version.
        If Me.Version >= 123 Then
            ' For version 123 or later these four values are real file data. They sit between the
            ' unknown values after Title and the requirements.
            For i As Integer = 1 To 4
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
        Else
            For i As Integer = 1 To 4
                UnknownIntegers.Add(0)
            Next
        End If

        'Properties.Requirements
        RequiredGender = CType(BinaryReader.ReadInt32, ItemPack.Gender)
        ' The level is stored exactly as read. Read sets no range on it.
        RequiredLevel = BinaryReader.ReadInt32
        ' CType from Int32 to an enum does not check that the value names a defined member. An
        ' unusual value therefore survives a read and is written back unchanged through CInt in
        ' Write.
        RequiredFaction = CType(BinaryReader.ReadInt32, Factions)
        RequiredLastFaction = CType(BinaryReader.ReadInt32, Factions)
        RequiredLastLastFaction = CType(BinaryReader.ReadInt32, Factions)
        RequiredLastLastLastFaction = CType(BinaryReader.ReadInt32, Factions)

        ' RequiredRace is present only from version 123. For older files it keeps its default
        ' value.
        If Me.Version >= 123 Then
            ' The RequiredRace setter's own version test passes here, because this branch runs
            ' only from version 123.
            RequiredRace = CType(BinaryReader.ReadInt32, Race)
        End If

        ' RequiredTier and RequiredAscended follow the optional race. In files older than version
        ' 123 they therefore sit four bytes earlier relative to the faction fields.
        RequiredTier = BinaryReader.ReadInt32
        RequiredAscended = CType(BinaryReader.ReadInt32, YesNo)
        ' These are UnknownIntegers(12) to (17).
        For i As Integer = 1 To 6
            ' These six values are read for every version and fill indices 12 to 17 in order.
            UnknownIntegers.Add(BinaryReader.ReadInt32)
        Next

        ' This is UnknownIntegers(18). It is zero before version 130 so that later indices stay
        ' fixed.
        If Me.Version >= 130 Then
            UnknownIntegers.Add(BinaryReader.ReadInt32)
        Else
            UnknownIntegers.Add(0)
        End If

        ' These are UnknownIntegers(19) and (20). They are present from version 137 and
        ' zero-padded before it.
        If Me.Version >= 137 Then
            ' Take a version 131 record as an example. Index 18 holds file data while 19 and 20
            ' hold padding zeros. Write later writes 18 but skips 19 and 20, so those zeros never
            ' reach the file.
            For i As Integer = 1 To 2
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
        Else
            For i As Integer = 1 To 2
                UnknownIntegers.Add(0)
            Next
        End If

        'Properties.Stats
        Health = BinaryReader.ReadInt32
        ' The seven stat values before Range are Int32 and are stored without bounds checks.
        Spirit = BinaryReader.ReadInt32
        MinAttack = BinaryReader.ReadInt32
        MaxAttack = BinaryReader.ReadInt32
        Defense = BinaryReader.ReadInt32
        Accuracy = BinaryReader.ReadInt32
        Evasion = BinaryReader.ReadInt32
        ' Range is a 4-byte Single, not an Int32. Write emits it through the Single overload.
        Range = BinaryReader.ReadSingle
        ' The prices follow the Single Range value and are ordinary Int32 fields.
        SellPrice = BinaryReader.ReadInt32
        BuyPrice = BinaryReader.ReadInt32

        ' The bonus attribute IDs are read as raw integers. Nothing here checks them against the
        ' AddedAttribute list.
        BonusAttrib1 = BinaryReader.ReadInt32
        BonusAttrib2 = BinaryReader.ReadInt32
        BonusAttrib3 = BinaryReader.ReadInt32
        BonusAttrib4 = BinaryReader.ReadInt32
        BonusAttrib5 = BinaryReader.ReadInt32

        ' These are UnknownIntegers(21) to (25).
        For i As Integer = 1 To 5
            UnknownIntegers.Add(BinaryReader.ReadInt32)
        Next

        ' The talisman ID comes right after UnknownIntegers(25) and just before the refine bonus
        ' table.
        RefineTalismanID = BinaryReader.ReadInt32
        ' ReDim allocates a new 20-element array (indices 0 to 19), so no array from an earlier
        ' read is reused.
        ReDim RefineBonus(19)
        For i As Integer = 0 To 19
            ' The file's bonus number i goes to RefineBonus(i). After the loop the reader has
            ' consumed 80 bytes for the table, that is 20 values of 4 bytes.
            RefineBonus(i) = BinaryReader.ReadInt32
        Next

        ' Each refine attribute block is a level followed by five interleaved pairs, each an Int32
        ' attribute and then a Single chance.
        RefineAttrib1LV = BinaryReader.ReadInt32
        RefineAttrib1Attrib1 = BinaryReader.ReadInt32
        RefineAttrib1Attrib1Chance = BinaryReader.ReadSingle
        RefineAttrib1Attrib2 = BinaryReader.ReadInt32
        RefineAttrib1Attrib2Chance = BinaryReader.ReadSingle
        RefineAttrib1Attrib3 = BinaryReader.ReadInt32
        RefineAttrib1Attrib3Chance = BinaryReader.ReadSingle
        RefineAttrib1Attrib4 = BinaryReader.ReadInt32
        RefineAttrib1Attrib4Chance = BinaryReader.ReadSingle
        RefineAttrib1Attrib5 = BinaryReader.ReadInt32
        RefineAttrib1Attrib5Chance = BinaryReader.ReadSingle

        ' The second block has the same layout as the first: six Int32 and five Single values, 44
        ' bytes in all.
        RefineAttrib2LV = BinaryReader.ReadInt32
        RefineAttrib2Attrib1 = BinaryReader.ReadInt32
        RefineAttrib2Attrib1Chance = BinaryReader.ReadSingle
        RefineAttrib2Attrib2 = BinaryReader.ReadInt32
        RefineAttrib2Attrib2Chance = BinaryReader.ReadSingle
        RefineAttrib2Attrib3 = BinaryReader.ReadInt32
        RefineAttrib2Attrib3Chance = BinaryReader.ReadSingle
        RefineAttrib2Attrib4 = BinaryReader.ReadInt32
        RefineAttrib2Attrib4Chance = BinaryReader.ReadSingle
        RefineAttrib2Attrib5 = BinaryReader.ReadInt32
        RefineAttrib2Attrib5Chance = BinaryReader.ReadSingle

        ' These are UnknownIntegers(26) and (27).
        _UnknownIntegers.Add(BinaryReader.ReadInt32)
        _UnknownIntegers.Add(BinaryReader.ReadInt32)

        ' These are UnknownIntegers(28) to (33). They are read only from version 130 and are not
        ' padded otherwise, so the list holds 28 entries for older files and 34 for newer ones.
        If Me.Version >= 130 Then
            For i As Integer = 1 To 6
                UnknownIntegers.Add(BinaryReader.ReadInt32)
            Next
        End If

        'Properties.Misc
        StackAmount = BinaryReader.ReadInt32
        ' TradeBehavior is cast with CType like the other enum fields, so any Int32 is accepted.
        ' It is the last value of the record.
        TradeBehavior = CType(BinaryReader.ReadInt32, TradeBehavior)
    End Sub

    ''' <summary>
    ''' Writes this record back through ElementFile.BinaryWriter. The layout is positional: a field
    ''' written out of order, or under a different version test than Read applies, shifts every
    ''' field after it.
    ''' </summary>
    Friend Overrides Sub Write()
        ' Write uses whatever position ElementFile.BinaryWriter has when it is called and never
        ' seeks. The caller must place the writer where this record belongs.
        Dim BinaryWriter As System.IO.BinaryWriter = ElementFile.BinaryWriter
        ' Records where this record starts in the output before any byte of it is written. CInt
        ' throws OverflowException once the position exceeds Int32.MaxValue.
        _Position = CInt(BinaryWriter.BaseStream.Position)

        'Properties.Identification
        BinaryWriter.Write(ID)
        ' ID, Type and SubType are Integer, so the Int32 overload writes four bytes for each,
        ' matching Read's ReadInt32 calls.
        BinaryWriter.Write(Type)
        BinaryWriter.Write(SubType)
        ' The width 32 is the same character count Read passes to ReadChars for Name. Changing one
        ' width without the other shifts every field after Name.
        WriteString(BinaryWriter, 32, Name)
        ' Indices into UnknownIntegers follow the order in which Read appended the values. See the
        ' index notes in Read.
        BinaryWriter.Write(UnknownIntegers(0))
        'Properties.Paths
        BinaryWriter.Write(CInt(GearSlot))
        ' PathID1 and PathID2 are written for every version, directly after the GearSlot value.
        BinaryWriter.Write(PathID1)
        BinaryWriter.Write(PathID2)
        ' This is the same test on version 123 that Read applies. For older versions the PathID3
        ' to PathID6 fields are absent from the output.
        If Me.Version >= 123 Then
            BinaryWriter.Write(PathID3)
            BinaryWriter.Write(PathID4)
            BinaryWriter.Write(PathID5)
            BinaryWriter.Write(PathID6)
        End If
        BinaryWriter.Write(DropPathID)
        BinaryWriter.Write(IconPathID)
        ' UnknownIntegers(1) and (2) go back between IconPathID and Title, the place Read took
        ' them from.
        BinaryWriter.Write(UnknownIntegers(1))
        BinaryWriter.Write(UnknownIntegers(2))

        'Properties.Description
        WriteString(BinaryWriter, 16, Title)
        ' Title is written with width 16, matching Read's ReadChars(16). Indices 3 to 7 follow it
        ' for every version.
        BinaryWriter.Write(UnknownIntegers(3))
        BinaryWriter.Write(UnknownIntegers(4))
        BinaryWriter.Write(UnknownIntegers(5))
        BinaryWriter.Write(UnknownIntegers(6))
        BinaryWriter.Write(UnknownIntegers(7))

        ' Take a version 120 record as an example. The list holds padding zeros at indices 8 to
        ' 11, but this test skips them, so the output keeps the older layout.
        If Me.Version >= 123 Then
            BinaryWriter.Write(UnknownIntegers(8))
            BinaryWriter.Write(UnknownIntegers(9))
            BinaryWriter.Write(UnknownIntegers(10))
            BinaryWriter.Write(UnknownIntegers(11))
        End If

        'Properties.Requirements
        BinaryWriter.Write(CInt(RequiredGender))
        ' RequiredLevel is written as a plain Int32 between the gender and the factions.
        BinaryWriter.Write(RequiredLevel)
        ' CInt makes each enum use the Int32 overload, so every requirement takes four bytes. This
        ' matches the ReadInt32 and CType pair in Read.
        BinaryWriter.Write(CInt(RequiredFaction))
        BinaryWriter.Write(CInt(RequiredLastFaction))
        BinaryWriter.Write(CInt(RequiredLastLastFaction))
        BinaryWriter.Write(CInt(RequiredLastLastLastFaction))

        ' RequiredRace is written only from version 123, matching the branch in Read that reads
        ' it.
        If Me.Version >= 123 Then
            BinaryWriter.Write(CInt(RequiredRace))
        End If

        ' RequiredTier and RequiredAscended are written for every version. For files older than
        ' version 123 they follow the factions directly.
        BinaryWriter.Write(RequiredTier)
        BinaryWriter.Write(CInt(RequiredAscended))

        ' Indices 12 to 17 are written for every version, right after RequiredAscended.
        BinaryWriter.Write(UnknownIntegers(12))
        BinaryWriter.Write(UnknownIntegers(13))
        BinaryWriter.Write(UnknownIntegers(14))
        BinaryWriter.Write(UnknownIntegers(15))
        BinaryWriter.Write(UnknownIntegers(16))
        BinaryWriter.Write(UnknownIntegers(17))

        ' Index 18 is in the list for every version, but it reaches the file only from version
        ' 130.
        If Me.Version >= 130 Then
            BinaryWriter.Write(UnknownIntegers(18))
        End If

        ' Indices 19 and 20 reach the file only from version 137. Below that they remain padding
        ' zeros in the list.
        If Me.Version >= 137 Then
            BinaryWriter.Write(UnknownIntegers(19))
            BinaryWriter.Write(UnknownIntegers(20))
        End If

        'Properties.Stats
        BinaryWriter.Write(Health)
        ' The stats are written in the order Read reads them. Every stat except Range is an
        ' Integer and takes four bytes.
        BinaryWriter.Write(Spirit)
        BinaryWriter.Write(MinAttack)
        BinaryWriter.Write(MaxAttack)
        BinaryWriter.Write(Defense)
        BinaryWriter.Write(Accuracy)
        BinaryWriter.Write(Evasion)
        ' The Single overload writes four bytes, matching ReadSingle.
        BinaryWriter.Write(Range)
        ' SellPrice and BuyPrice follow the Single Range value, as they do in Read.
        BinaryWriter.Write(SellPrice)
        BinaryWriter.Write(BuyPrice)


        ' The bonus attribute IDs are written as raw integers in the order 1 to 5.
        BinaryWriter.Write(BonusAttrib1)
        BinaryWriter.Write(BonusAttrib2)
        BinaryWriter.Write(BonusAttrib3)
        BinaryWriter.Write(BonusAttrib4)
        BinaryWriter.Write(BonusAttrib5)

        ' Indices 21 to 25 are written for every version, between the bonus attributes and the
        ' talisman ID.
        BinaryWriter.Write(UnknownIntegers(21))
        BinaryWriter.Write(UnknownIntegers(22))
        BinaryWriter.Write(UnknownIntegers(23))
        BinaryWriter.Write(UnknownIntegers(24))
        BinaryWriter.Write(UnknownIntegers(25))

        ' RefineTalismanID is written immediately before the 20 refine bonus values.
        BinaryWriter.Write(RefineTalismanID)
        ' This throws IndexOutOfRangeException if RefineBonus holds fewer than 20 elements.
        ' Elements past index 19 are never written.
        For i As Integer = 0 To 19
            BinaryWriter.Write(RefineBonus(i))
        Next

        ' Each refine block is written as its level followed by attribute and chance pairs. The
        ' chance values are Single and go through the four-byte Single overload, matching
        ' ReadSingle.
        BinaryWriter.Write(RefineAttrib1LV)
        BinaryWriter.Write(RefineAttrib1Attrib1)
        BinaryWriter.Write(RefineAttrib1Attrib1Chance)
        BinaryWriter.Write(RefineAttrib1Attrib2)
        BinaryWriter.Write(RefineAttrib1Attrib2Chance)
        BinaryWriter.Write(RefineAttrib1Attrib3)
        BinaryWriter.Write(RefineAttrib1Attrib3Chance)
        BinaryWriter.Write(RefineAttrib1Attrib4)
        BinaryWriter.Write(RefineAttrib1Attrib4Chance)
        BinaryWriter.Write(RefineAttrib1Attrib5)
        BinaryWriter.Write(RefineAttrib1Attrib5Chance)

        ' The second block repeats the 44-byte layout of the first.
        BinaryWriter.Write(RefineAttrib2LV)
        BinaryWriter.Write(RefineAttrib2Attrib1)
        BinaryWriter.Write(RefineAttrib2Attrib1Chance)
        BinaryWriter.Write(RefineAttrib2Attrib2)
        BinaryWriter.Write(RefineAttrib2Attrib2Chance)
        BinaryWriter.Write(RefineAttrib2Attrib3)
        BinaryWriter.Write(RefineAttrib2Attrib3Chance)
        BinaryWriter.Write(RefineAttrib2Attrib4)
        BinaryWriter.Write(RefineAttrib2Attrib4Chance)
        BinaryWriter.Write(RefineAttrib2Attrib5)
        BinaryWriter.Write(RefineAttrib2Attrib5Chance)

        ' Indices 26 and 27 are written for every version, just after the second refine block.
        BinaryWriter.Write(UnknownIntegers(26))
        BinaryWriter.Write(UnknownIntegers(27))

        ' Indices 28 to 33 exist only when Read ran on a file of version 130 or later.
        If Me.Version >= 130 Then
            ' A record with version 130 or later whose list holds only 28 entries makes the List
            ' indexer throw ArgumentOutOfRangeException here, before any of these six values is
            ' written.
            BinaryWriter.Write(UnknownIntegers(28))
            BinaryWriter.Write(UnknownIntegers(29))
            BinaryWriter.Write(UnknownIntegers(30))
            BinaryWriter.Write(UnknownIntegers(31))
            BinaryWriter.Write(UnknownIntegers(32))
            BinaryWriter.Write(UnknownIntegers(33))
        End If

        'Properties.Misc
        BinaryWriter.Write(StackAmount)
        ' TradeBehavior is written last, so the stream ends at the boundary where the next record
        ' would start.
        BinaryWriter.Write(CInt(TradeBehavior))
    End Sub

    ''' <summary>
    ''' Backing store for Type. It starts at 0 and is filled by Read or Clone.
    ''' </summary>
    Private _Type As Integer
    ''' <summary>
    ''' The setter stores any integer. Only the grid editor attributes tie the value to the
    ''' ListType.EquipmentType list.
    ''' </summary>
    <Description("This piece of equipment's type.")> _
    <Category("Equipment Information")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.EquipmentType)> _
    Public Property Type() As Integer
        Get
            Return Me._Type
        End Get
        Set(ByVal value As Integer)
            Me._Type = value
        End Set
    End Property

    ''' <summary>
    ''' Backing store for SubType. The field name uses a lowercase t, unlike the property.
    ''' </summary>
    Private _Subtype As Integer
    ''' <summary>
    ''' The setter stores any integer. Only the grid editor attributes tie the value to the
    ''' ListType.EquipmentSubtype list.
    ''' </summary>
    <Description("This piece of equipment's subtype.")> _
    <Category("Equipment Information")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.EquipmentSubtype)> _
    Public Property SubType() As Integer
        Get
            Return Me._Subtype
        End Get
        Set(ByVal value As Integer)
            Me._Subtype = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at the enum's zero value. Read fills it through CType, so values that match no
    ''' combination of members are kept as read.
    ''' </summary>
    Private _GearSlot As GearSlotType
    ''' <summary>
    ''' More than one slot can be set at once. The setter stores whatever value it is given without
    ''' checking it.
    ''' </summary>
    <Description("The slots that this gear can be equipped in (multiple selections allowed).")> _
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <Category("Equipment Information")> _
    Public Property GearSlot() As GearSlotType
        Get
            Return Me._GearSlot
        End Get
        Set(ByVal value As GearSlotType)
            Me._GearSlot = value
        End Set
    End Property

    ''' <summary>
    ''' PathID1 exists in every version, so its setter has no version test.
    ''' </summary>
    Private _PathID1 As Integer
    <Description("path.data ID for what this gear looks like equipped (Human♂, Celan♂)")> _
    <Category("Equipment Information")> _
    Public Property PathID1() As Integer
        Get
            Return Me._PathID1
        End Get
        Set(ByVal value As Integer)
            Me._PathID1 = value
        End Set
    End Property

    ''' <summary>
    ''' Like PathID1, this field exists in every version and is written without a version test.
    ''' </summary>
    Private _PathID2 As Integer
    <Description("path.data ID for what this gear looks like equipped (Human♀, Celan♀)")> _
    <Category("Equipment Information")> _
    Public Property PathID2() As Integer
        Get
            Return Me._PathID2
        End Get
        Set(ByVal value As Integer)
            Me._PathID2 = value
        End Set
    End Property

    ''' <summary>
    ''' For a record below version 123, Read, Clone and the setter all leave this field alone, so
    ''' the getter returns 0.
    ''' </summary>
    Private _PathID3 As Integer
    <Description("path.data ID for what this gear looks like equipped (Balo♂)")> _
    <Category("Equipment Information")> _
    <UITypeEditor.PropertyVersionAttribute(123)> _
    Public Property PathID3() As Integer
        Get
            Return Me._PathID3
        End Get
        Set(ByVal value As Integer)
            ' Files below version 123 have no slot for this field. The setter shows a message and
            ' keeps the previous value instead of storing one that Read and Write would ignore.
            If Version < 123 Then
                MsgBox("Incorrect version")
                Return
            End If
            Me._PathID3 = value
        End Set
    End Property

    Private _PathID4 As Integer
    <Description("path.data ID for what this gear looks like equipped (Balo♀)")> _
    <Category("Equipment Information")> _
    <UITypeEditor.PropertyVersionAttribute(123)> _
    Public Property PathID4() As Integer
        Get
            Return Me._PathID4
        End Get
        Set(ByVal value As Integer)
            ' This follows the same version rule as PathID3.
            If Version < 123 Then
                MsgBox("Incorrect version")
                Return
            End If
            Me._PathID4 = value
        End Set
    End Property

    Private _PathID5 As Integer
    <Description("path.data ID for what this gear looks like equipped (Arden♂, Rayan♂)")> _
    <Category("Equipment Information")> _
    <UITypeEditor.PropertyVersionAttribute(123)> _
    Public Property PathID5() As Integer
        Get
            Return Me._PathID5
        End Get
        Set(ByVal value As Integer)
            ' This follows the same version rule as PathID3.
            If Version < 123 Then
                MsgBox("Incorrect version")
                Return
            End If
            Me._PathID5 = value
        End Set
    End Property

    ''' <summary>
    ''' As with PathID3, a record below version 123 keeps 0 here, because Read, Clone and this
    ''' setter all skip the field.
    ''' </summary>
    Private _PathID6 As Integer
    <Description("path.data ID for what this gear looks like equipped (Arden♀, Rayan♀)")> _
    <Category("Equipment Information")> _
    <UITypeEditor.PropertyVersionAttribute(123)> _
    Public Property PathID6() As Integer
        Get
            Return Me._PathID6
        End Get
        Set(ByVal value As Integer)
            ' This follows the same version rule as PathID3.
            If Version < 123 Then
                MsgBox("Incorrect version")
                Return
            End If
            Me._PathID6 = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing until Read, Clone or the setter assigns it.
    ''' </summary>
    Private _Title As String
    <Description("Extra text that is shown in this gear's description.")> _
    <Category("Equipment Information")> _
    Public Property Title() As String
        Get
            ' Read passes at most 16 characters from ReadChars(16), so a value that comes from
            ' loading always passes the setter's length check.
            Return Me._Title
        End Get
        Set(ByVal value As String)
            ' Longer values are refused with a message and the old title is kept. The limit of 16
            ' matches the width Read and Write use for this field. A value of Nothing throws
            ' NullReferenceException at Length.
            If value.Length > 16 Then MsgBox("Cannot be more than 16 characters.") : Return
            Me._Title = FixString(value)
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any ItemPack.Gender value without checking it. Write converts it back with
    ''' CInt.
    ''' </summary>
    Private _RequiredGender As ItemPack.Gender
    <Description("Gender required to equip this gear.")> _
    <Category("Requirements")> _
    Public Property RequiredGender() As ItemPack.Gender
        Get
            Return Me._RequiredGender
        End Get
        Set(ByVal value As ItemPack.Gender)
            Me._RequiredGender = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any integer. Read and Write carry the value as a plain Int32.
    ''' </summary>
    Private _RequiredLevel As Integer
    <Description("Level required to equip this gear.")> _
    <Category("Requirements")> _
    Public Property RequiredLevel() As Integer
        Get
            Return Me._RequiredLevel
        End Get
        Set(ByVal value As Integer)
            If value > 150 Then
            End If
            Me._RequiredLevel = value
        End Set
    End Property

    ''' <summary>
    ''' The Editor attribute only chooses how the grid edits this value. The setter itself checks
    ''' nothing.
    ''' </summary>
    Private _RequiredFaction As Factions
    <Description("Faction required to equip this gear.")> _
    <Category("Requirements")> _
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property RequiredFaction() As Factions
        Get
            Return Me._RequiredFaction
        End Get
        Set(ByVal value As Factions)
            Me._RequiredFaction = value
        End Set
    End Property

    Private _RequiredLastFaction As Factions
    <Description("Pre-ascension faction required to equip this gear.")> _
    <Category("Requirements")> _
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property RequiredLastFaction() As Factions
        Get
            Return Me._RequiredLastFaction
        End Get
        Set(ByVal value As Factions)
            Me._RequiredLastFaction = value
        End Set
    End Property

    Private _RequiredLastLastFaction As Factions
    <Description("2nd ascension faction required to equip this gear.")> _
    <Category("Requirements")> _
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property RequiredLastLastFaction() As Factions
        Get
            Return Me._RequiredLastLastFaction
        End Get
        Set(ByVal value As Factions)
            Me._RequiredLastLastFaction = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last of the four faction requirements. In both Read and Write it sits directly
    ''' before the optional RequiredRace.
    ''' </summary>
    Private _RequiredLastLastLastFaction As Factions
    <Description("3rd ascension faction required to equip this gear.")> _
    <Category("Requirements")> _
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property RequiredLastLastLastFaction() As Factions
        Get
            Return Me._RequiredLastLastLastFaction
        End Get
        Set(ByVal value As Factions)
            Me._RequiredLastLastLastFaction = value
        End Set
    End Property

    ''' <summary>
    ''' For records below version 123 this keeps the enum's zero value, because nothing assigns it.
    ''' </summary>
    Private _RequiredRace As Race
    <Description("Race required to equip this gear.")> _
    <Category("Requirements")> _
    <UITypeEditor.PropertyVersionAttribute(123)> _
    Public Property RequiredRace() As Race
        Get
            Return Me._RequiredRace
        End Get
        Set(ByVal value As Race)
            ' Files below version 123 have no slot for the race, so the setter shows a message and
            ' keeps the previous value.
            If Version < 123 Then
                MsgBox("Incorrect version.")
                Return
            End If
            Me._RequiredRace = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any integer. Read and Write carry the value as a plain Int32.
    ''' </summary>
    Private _RequiredTier As Integer
    <Description("Tier required to equip this gear.")> _
    <Category("Requirements")> _
    Public Property RequiredTier() As Integer
        Get
            Return Me._RequiredTier
        End Get
        Set(ByVal value As Integer)
            If value > 5 Then
            End If
            Me._RequiredTier = value
        End Set
    End Property

    ''' <summary>
    ''' Read fills this through CType, so any Int32 in the file is kept, even one that matches no
    ''' YesNo member.
    ''' </summary>
    Private _RequiredAscended As YesNo
    <Description("Ascended character required to equip this gear.")> _
    <Category("Requirements")> _
    Public Property RequiredAscended() As YesNo
        Get
            Return Me._RequiredAscended
        End Get
        Set(ByVal value As YesNo)
            Me._RequiredAscended = value
        End Set
    End Property

    ''' <summary>
    ''' Health and the stats that follow are plain Integer stores with no range checks.
    ''' </summary>
    Private _Health As Integer
    <Description("Health this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property Health() As Integer
        Get
            Return Me._Health
        End Get
        Set(ByVal value As Integer)
            Me._Health = value
        End Set
    End Property

    Private _Spirit As Integer
    <Description("Spirit this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property Spirit() As Integer
        Get
            Return Me._Spirit
        End Get
        Set(ByVal value As Integer)
            Me._Spirit = value
        End Set
    End Property

    Private _MinAttack As Integer
    <Description("Min-Attack this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property MinAttack() As Integer
        Get
            Return Me._MinAttack
        End Get
        Set(ByVal value As Integer)
            Me._MinAttack = value
        End Set
    End Property

    Private _MaxAttack As Integer
    <Description("Max-Attack this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property MaxAttack() As Integer
        Get
            Return Me._MaxAttack
        End Get
        Set(ByVal value As Integer)
            Me._MaxAttack = value
        End Set
    End Property

    Private _Defense As Integer
    <Description("Defense this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property Defense() As Integer
        Get
            Return Me._Defense
        End Get
        Set(ByVal value As Integer)
            Me._Defense = value
        End Set
    End Property

    Private _Accuracy As Integer
    <Description("Accuracy this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property Accuracy() As Integer
        Get
            Return Me._Accuracy
        End Get
        Set(ByVal value As Integer)
            Me._Accuracy = value
        End Set
    End Property

    Private _Evasion As Integer
    <Description("Evasion this gear gives when equipped.")> _
    <Category("Stats")> _
    Public Property Evasion() As Integer
        Get
            Return Me._Evasion
        End Get
        Set(ByVal value As Integer)
            Me._Evasion = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only stat held as a Single. Read and Write move it as four bytes through
    ''' ReadSingle and the Single overload.
    ''' </summary>
    Private _Range As Single
    <Description("Attack range (weapon only).")> _
    <Category("Stats")> _
    Public Property Range() As Single
        Get
            Return Me._Range
        End Get
        Set(ByVal value As Single)
            Me._Range = value
        End Set
    End Property

    ''' <summary>
    ''' The ListValidate attribute only affects editing in the grid. Read, Clone and this setter
    ''' accept any integer.
    ''' </summary>
    Private _BonusAttrib1 As Integer
    <Description("Added attribute this piece of equipment has.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property BonusAttrib1() As Integer
        Get
            Return Me._BonusAttrib1
        End Get
        Set(ByVal value As Integer)
            Me._BonusAttrib1 = value
        End Set
    End Property

    Private _BonusAttrib2 As Integer
    <Description("Added attribute this piece of equipment has.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property BonusAttrib2() As Integer
        Get
            Return Me._BonusAttrib2
        End Get
        Set(ByVal value As Integer)
            Me._BonusAttrib2 = value
        End Set
    End Property

    Private _BonusAttrib3 As Integer
    <Description("Added attribute this piece of equipment has.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property BonusAttrib3() As Integer
        Get
            Return Me._BonusAttrib3
        End Get
        Set(ByVal value As Integer)
            Me._BonusAttrib3 = value
        End Set
    End Property

    Private _BonusAttrib4 As Integer
    <Description("Added attribute this piece of equipment has.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property BonusAttrib4() As Integer
        Get
            Return Me._BonusAttrib4
        End Get
        Set(ByVal value As Integer)
            Me._BonusAttrib4 = value
        End Set
    End Property

    Private _BonusAttrib5 As Integer
    <Description("Added attribute this piece of equipment has.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property BonusAttrib5() As Integer
        Get
            Return Me._BonusAttrib5
        End Get
        Set(ByVal value As Integer)
            Me._BonusAttrib5 = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any integer. The list check happens only in the grid editor chosen by the
    ''' attributes.
    ''' </summary>
    Private _RefineTalismanID As Integer
    <Description("Refining talisman that can be used to refine this gear (0 for no refining).")> _
    <Category("Equipment Information")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.RefineTalisman)> _
    Public Property RefineTalismanID() As Integer
        Get
            Return Me._RefineTalismanID
        End Get
        Set(ByVal value As Integer)
            Me._RefineTalismanID = value
        End Set
    End Property

    Private _RefineBonus() As Integer
    ''' <summary>
    ''' The setter stores any array, including Nothing. Clone, Write and Export all index elements 0
    ''' to 19, so a shorter array or Nothing makes them throw, and elements past 19 are dropped.
    ''' </summary>
    <Description("Stat bonus given for a particular refinery level.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property RefineBonus() As Integer()
        Get
            ' The getter returns the stored array itself, not a copy. Element edits made through
            ' it change this record in place.
            Return Me._RefineBonus
        End Get
        Set(ByVal value As Integer())
            Me._RefineBonus = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores any integer. Nothing ties this level to the 20 entries of RefineBonus.
    ''' </summary>
    Private _RefineAttrib1LV As Integer
    <Description("Gives this gear an added attribute at this refine level.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1LV() As Integer
        Get
            Return Me._RefineAttrib1LV
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1LV = value
        End Set
    End Property

    Private _RefineAttrib1Attrib1 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib1Attrib1() As Integer
        Get
            Return Me._RefineAttrib1Attrib1
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1Attrib1 = value
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps any Single, including negative values, without checking it.
    ''' </summary>
    Private _RefineAttrib1Attrib1Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1Attrib1Chance() As Single
        Get
            Return Me._RefineAttrib1Attrib1Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib1Attrib1Chance = value
        End Set
    End Property


    Private _RefineAttrib1Attrib2 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib1Attrib2() As Integer
        Get
            Return Me._RefineAttrib1Attrib2
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1Attrib2 = value
        End Set
    End Property

    Private _RefineAttrib1Attrib2Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1Attrib2Chance() As Single
        Get
            Return Me._RefineAttrib1Attrib2Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib1Attrib2Chance = value
        End Set
    End Property


    Private _RefineAttrib1Attrib3 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib1Attrib3() As Integer
        Get
            Return Me._RefineAttrib1Attrib3
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1Attrib3 = value
        End Set
    End Property

    Private _RefineAttrib1Attrib3Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1Attrib3Chance() As Single
        Get
            Return Me._RefineAttrib1Attrib3Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib1Attrib3Chance = value
        End Set
    End Property


    Private _RefineAttrib1Attrib4 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib1Attrib4() As Integer
        Get
            Return Me._RefineAttrib1Attrib4
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1Attrib4 = value
        End Set
    End Property

    Private _RefineAttrib1Attrib4Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1Attrib4Chance() As Single
        Get
            Return Me._RefineAttrib1Attrib4Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib1Attrib4Chance = value
        End Set
    End Property


    Private _RefineAttrib1Attrib5 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib1Attrib5() As Integer
        Get
            Return Me._RefineAttrib1Attrib5
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib1Attrib5 = value
        End Set
    End Property

    Private _RefineAttrib1Attrib5Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib1Attrib5Chance() As Single
        Get
            Return Me._RefineAttrib1Attrib5Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib1Attrib5Chance = value
        End Set
    End Property


    ''' <summary>
    ''' The second refine block mirrors the first one field for field, in both Read and Write.
    ''' </summary>
    Private _RefineAttrib2LV As Integer
    <Description("Gives this gear an added attribute at this refine level.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2LV() As Integer
        Get
            Return Me._RefineAttrib2LV
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2LV = value
        End Set
    End Property

    Private _RefineAttrib2Attrib1 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib2Attrib1() As Integer
        Get
            Return Me._RefineAttrib2Attrib1
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2Attrib1 = value
        End Set
    End Property

    ''' <summary>
    ''' Like the first block's chances, this value is a Single that is stored without any check.
    ''' </summary>
    Private _RefineAttrib2Attrib1Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2Attrib1Chance() As Single
        Get
            Return Me._RefineAttrib2Attrib1Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib2Attrib1Chance = value
        End Set
    End Property


    Private _RefineAttrib2Attrib2 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib2Attrib2() As Integer
        Get
            Return Me._RefineAttrib2Attrib2
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2Attrib2 = value
        End Set
    End Property

    Private _RefineAttrib2Attrib2Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2Attrib2Chance() As Single
        Get
            Return Me._RefineAttrib2Attrib2Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib2Attrib2Chance = value
        End Set
    End Property


    Private _RefineAttrib2Attrib3 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib2Attrib3() As Integer
        Get
            Return Me._RefineAttrib2Attrib3
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2Attrib3 = value
        End Set
    End Property

    Private _RefineAttrib2Attrib3Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2Attrib3Chance() As Single
        Get
            Return Me._RefineAttrib2Attrib3Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib2Attrib3Chance = value
        End Set
    End Property


    Private _RefineAttrib2Attrib4 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib2Attrib4() As Integer
        Get
            Return Me._RefineAttrib2Attrib4
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2Attrib4 = value
        End Set
    End Property

    Private _RefineAttrib2Attrib4Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2Attrib4Chance() As Single
        Get
            Return Me._RefineAttrib2Attrib4Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib2Attrib4Chance = value
        End Set
    End Property


    Private _RefineAttrib2Attrib5 As Integer
    <Description("Added attribute this gear can receive.")> _
    <Category("Stats")> _
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.AddedAttribute)> _
    Public Property RefineAttrib2Attrib5() As Integer
        Get
            Return Me._RefineAttrib2Attrib5
        End Get
        Set(ByVal value As Integer)
            Me._RefineAttrib2Attrib5 = value
        End Set
    End Property

    ''' <summary>
    ''' This is the last field of the second refine block. Read and Write place it just before
    ''' UnknownIntegers(26).
    ''' </summary>
    Private _RefineAttrib2Attrib5Chance As Single
    <Description("Chance for the gear to receive this added atrribute.")> _
    <Category("Stats")> _
    Public Property RefineAttrib2Attrib5Chance() As Single
        Get
            Return Me._RefineAttrib2Attrib5Chance
        End Get
        Set(ByVal value As Single)
            Me._RefineAttrib2Attrib5Chance = value
        End Set
    End Property

End Class

End Namespace
