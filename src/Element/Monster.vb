' Holds one monster record from an element file, whose binary layout changes with the record's
' Version. Read walks the layout through the ElementFile's shared BinaryReader, storing named
' fields in properties and every unnamed slot, in order, in UnknownIntegers or UnknownFloats.
' Write replays the same layout from those lists, so a record goes back out in the order it came
' in. Fields that exist only from version 123 or 130 are read and written only at those versions,
' and the version-123 drop-table properties refuse assignment below that version. Export writes
' the named fields and both lists as XML.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports JadeEdit.Common

Namespace Element
Friend Class Monster : Inherits Element

  ''' <summary>
  ''' Backing fields exist only for properties whose setters do extra work; the other properties are
  ''' auto-properties.
  ''' </summary>
  Private _Description1 As String
  Private _Description2 As String
  Private _DropTable1Chance As Single
  Private _DropTable2 As Integer
  Private _DropTable2Chance As Single

  Public Sub New(ByRef ElementFile As ElementFile)
    MyBase.New(ElementFile)
    _ListType = ListType.Monster
  End Sub

  ''' <summary>
  ''' The version-gated fields are copied only from version 123, because the setters below reject
  ''' these values with a message box under that version. The unknown lists are copied into new
  ''' lists, so editing the clone's slots does not change this record.
  ''' </summary>
  Friend Overrides Function Clone() As Element
    Dim E As Monster = New Monster(ElementFile)
    E.ID = ID
    E.Type = Type
    E.Name = Name
    E.Description1 = Description1
    E.Description2 = Description2
    E.FriendlyTeam = FriendlyTeam
    E.EnemyTeam = EnemyTeam
    E.PathID = PathID
    E.Level = Level
    E.MonsterType = MonsterType
    E.Range = Range
    E.AgroDistance = AgroDistance
    E.AgroTime = AgroTime
    E.AIPolicy = AIPolicy
    E.Experience = Experience
    E.Money = Money
    E.MoneyGiveTake = MoneyGiveTake
    E.Health = Health
    E.Spirit = Spirit
    E.AttackPower = AttackPower
    E.Defense = Defense
    E.Accuracy = Accuracy
    E.Evasion = Evasion
    E.CritstrikeRate = CritstrikeRate
    E.CritstrikeBonus = CritstrikeBonus
    E.BonusDamage = BonusDamage
    E.DamageReduction = DamageReduction
    E.StunResistance = StunResistance
    E.WeakenResistance = WeakenResistance
    E.ParalyzeResistance = ParalyzeResistance
    E.SilenceResistance = SilenceResistance
    E.SleepResistance = SleepResistance
    E.SlowResistance = SlowResistance
    E.DropCount = DropCount
    E.DropTable1 = DropTable1
    If Version >= 123 Then
      E.DropTable1Chance = DropTable1Chance
      E.DropTable2 = DropTable2
      E.DropTable2Chance = DropTable2Chance
    End If
    E.UnknownIntegers = New List(Of Integer)(UnknownIntegers)
    E.UnknownFloats = New List(Of Single)(UnknownFloats)
    ElementList.Add(E)
    Return E
  End Function

  Friend Overrides Function CanDelete() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' The element order here differs from the binary order of Read and Write, so only the element
  ''' names identify each value.
  ''' </summary>
  Friend Overrides Sub Export()
    Dim XmlWriter As XmlWriter = ElementFile.XmlWriter
    XmlWriter.WriteStartElement("Monster")
    XmlWriter.WriteAttributeString("ver", CStr(Version))

    XmlWriter.WriteElementString("ID", CStr(ID))
    XmlWriter.WriteElementString("Type", CStr(Type))
    XmlWriter.WriteElementString("Name", Name)
    XmlWriter.WriteElementString("Description1", Description1)
    XmlWriter.WriteElementString("Description2", Description2)
    XmlWriter.WriteElementString("FriendlyTeam", CStr(FriendlyTeam))
    XmlWriter.WriteElementString("EnemyTeam", CStr(EnemyTeam))
    XmlWriter.WriteElementString("PathID", CStr(PathID))
    XmlWriter.WriteElementString("Level", CStr(Level))
    XmlWriter.WriteElementString("MonsterType", CStr(MonsterType))
    XmlWriter.WriteElementString("Range", CStr(Range))
    XmlWriter.WriteElementString("AgroDistance", CStr(AgroDistance))
    XmlWriter.WriteElementString("AgroTime", CStr(AgroTime))
    XmlWriter.WriteElementString("AIPolicy", CStr(AIPolicy))
    XmlWriter.WriteElementString("Experience", CStr(Experience))
    XmlWriter.WriteElementString("Money", CStr(Money))
    XmlWriter.WriteElementString("MoneyGiveTake", CStr(MoneyGiveTake))
    XmlWriter.WriteElementString("Health", CStr(Health))
    XmlWriter.WriteElementString("Spirit", CStr(Spirit))
    XmlWriter.WriteElementString("AttackPower", CStr(AttackPower))
    XmlWriter.WriteElementString("Defense", CStr(Defense))
    XmlWriter.WriteElementString("Accuracy", CStr(Accuracy))
    XmlWriter.WriteElementString("Evasion", CStr(Evasion))
    XmlWriter.WriteElementString("CritstrikeRate", CStr(CritstrikeRate))
    XmlWriter.WriteElementString("CritstrikeBonus", CStr(CritstrikeBonus))
    XmlWriter.WriteElementString("BonusDamage", CStr(BonusDamage))
    XmlWriter.WriteElementString("DamageReduction", CStr(DamageReduction))
    XmlWriter.WriteElementString("StunResistance", CStr(StunResistance))
    XmlWriter.WriteElementString("WeakenResistance", CStr(WeakenResistance))
    XmlWriter.WriteElementString("ParalyzeResistance", CStr(ParalyzeResistance))
    XmlWriter.WriteElementString("SilenceResistance", CStr(SilenceResistance))
    XmlWriter.WriteElementString("SleepResistance", CStr(SleepResistance))
    XmlWriter.WriteElementString("SlowResistance", CStr(SlowResistance))
    XmlWriter.WriteElementString("DropCount", CStr(DropCount))
    XmlWriter.WriteElementString("DropTable1", CStr(DropTable1))
    If Version >= 123 Then
      XmlWriter.WriteElementString("DropTable1Chance", CStr(DropTable1Chance))
      XmlWriter.WriteElementString("DropTable2", CStr(DropTable2))
      XmlWriter.WriteElementString("DropTable2Chance", CStr(DropTable2Chance))
    End If
    XmlWriter.WriteStartElement("UnknownIntegers")
    ' Element names are numbered from one, so Integer1 holds UnknownIntegers(0); an empty list
    ' still produces its empty wrapper element.
    For I As Integer = 1 To UnknownIntegers.Count
      XmlWriter.WriteElementString("Integer" & CStr(I), CStr(UnknownIntegers(I - 1)))
    Next
    XmlWriter.WriteEndElement()
    XmlWriter.WriteStartElement("UnknownFloats")
    For I As Integer = 1 To UnknownFloats.Count
      XmlWriter.WriteElementString("Float" & CStr(I), CStr(UnknownFloats(I - 1)))
    Next
    XmlWriter.WriteEndElement()
    XmlWriter.WriteEndElement()
  End Sub
  Friend Overrides Sub Import()
  End Sub

  ''' <summary>
  ''' Reads strictly in file order with no tags, so every slot must be consumed even when its
  ''' meaning is unknown; skipping one shifts all later values. Unnamed integers and floats are
  ''' appended to the two lists in the order they are met, and Write relies on that order to find
  ''' them by index.
  ''' </summary>
  Friend Overrides Sub Read()
    Dim BinaryReader As BinaryReader = ElementFile.BinaryReader
    ID = BinaryReader.ReadInt32()
    Type = BinaryReader.ReadInt32()
    Name = New String(BinaryReader.ReadChars(32))
    Description1 = New String(BinaryReader.ReadChars(16))
    Description2 = New String(BinaryReader.ReadChars(16))

    ' These fill UnknownIntegers 0 to 7.
    For I As Integer = 1 To 8
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    FriendlyTeam = CType(BinaryReader.ReadInt32(), Sides)
    EnemyTeam = CType(BinaryReader.ReadInt32(), Sides)
    ' This is integer index 8, and the one after PathID is index 9; the float after that is
    ' UnknownFloats(0).
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    PathID = BinaryReader.ReadInt32()
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    UnknownFloats.Add(BinaryReader.ReadSingle())
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    ' This slot is present only from version 130. When it is read it takes index 12 and moves
    ' every later integer up one index, which Write tracks with its offset o.
    If Version >= 130 Then _UnknownIntegers.Add(BinaryReader.ReadInt32())
    Level = BinaryReader.ReadInt32()
    ' Stored as the raw Int32; CType does not validate, so a number outside 0 to 4 survives a read
    ' and write unchanged.
    MonsterType = CType(BinaryReader.ReadInt32(), MonsterTypes)
    ' These are indices 12 to 16 below version 130 and 13 to 17 from it.
    For I As Integer = 1 To 5
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    UnknownFloats.Add(BinaryReader.ReadSingle())
    Range = BinaryReader.ReadSingle()
    For I As Integer = 1 To 3
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    AgroDistance = BinaryReader.ReadSingle()
    AgroTime = BinaryReader.ReadSingle()
    UnknownFloats.Add(BinaryReader.ReadSingle())
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    UnknownFloats.Add(BinaryReader.ReadSingle())
    UnknownFloats.Add(BinaryReader.ReadSingle())
    AIPolicy = BinaryReader.ReadInt32()
    For I As Integer = 1 To 3
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    ' This slot is present only from version 123, and like the version-130 slot it moves later
    ' integer indices up by one more.
    If Version >= 123 Then UnknownIntegers.Add(BinaryReader.ReadInt32())
    Experience = BinaryReader.ReadInt32()
    Money = BinaryReader.ReadInt32()
    MoneyGiveTake = BinaryReader.ReadInt32()
    Health = BinaryReader.ReadInt32()
    Spirit = BinaryReader.ReadInt32()
    AttackPower = BinaryReader.ReadInt32()
    Defense = BinaryReader.ReadInt32()
    BonusDamage = BinaryReader.ReadInt32()
    DamageReduction = BinaryReader.ReadInt32()
    Accuracy = BinaryReader.ReadInt32()
    Evasion = BinaryReader.ReadInt32()
    CritstrikeRate = BinaryReader.ReadInt32()
    CritstrikeBonus = BinaryReader.ReadInt32()
    StunResistance = BinaryReader.ReadInt32()
    WeakenResistance = BinaryReader.ReadInt32()
    ParalyzeResistance = BinaryReader.ReadInt32()
    SilenceResistance = BinaryReader.ReadInt32()
    SleepResistance = BinaryReader.ReadInt32()
    SlowResistance = BinaryReader.ReadInt32()
    ' These are UnknownFloats 5 to 21. No float slot depends on the version, so float indices are
    ' the same at every version.
    For I As Integer = 1 To 17
      UnknownFloats.Add(BinaryReader.ReadSingle())
    Next
    For I As Integer = 1 To 5
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    DropCount = BinaryReader.ReadInt32()
    ' The three drop-table values after DropTable1 exist only from version 123 and go to
    ' properties, not the lists, so they shift no index.
    DropTable1 = BinaryReader.ReadInt32()
    If Version >= 123 Then
      DropTable1Chance = BinaryReader.ReadSingle()
      DropTable2 = BinaryReader.ReadInt32()
      DropTable2Chance = BinaryReader.ReadSingle()
    End If
    ' This single read and the 63 after it fill 64 consecutive integer slots, which Write emits as
    ' one loop from 30 to 93 plus the offset.
    UnknownIntegers.Add(BinaryReader.ReadInt32())
    For I As Integer = 1 To 63
      UnknownIntegers.Add(BinaryReader.ReadInt32())
    Next
    ' UnknownFloats 22 to 25 are the last floats of the record, making 26 floats at every version.
    For I As Integer = 1 To 4
      UnknownFloats.Add(BinaryReader.ReadSingle())
    Next
    ' Trailing version-130 integer. The totals are 94 integers below version 123, 95 from 123 and
    ' 97 from 130.
    If Version >= 130 Then UnknownIntegers.Add(BinaryReader.ReadInt32())
  End Sub

  ''' <summary>
  ''' Emits the same sequence as Read, taking named fields from properties and unnamed slots from
  ''' the lists by index. The lists must therefore hold exactly the counts Read would have produced
  ''' for this Version.
  ''' </summary>
  Friend Overrides Sub Write()
    Dim BinaryWriter As BinaryWriter = ElementFile.BinaryWriter
    BinaryWriter.Write(ID)
    BinaryWriter.Write(Type)
    WriteString(BinaryWriter, 32, Name)
    WriteString(BinaryWriter, 16, Description1)
    WriteString(BinaryWriter, 16, Description2)

    For I As Integer = 0 To 7
      BinaryWriter.Write(UnknownIntegers(I))
    Next
    BinaryWriter.Write(CType(FriendlyTeam, Integer))
    BinaryWriter.Write(CType(EnemyTeam, Integer))
    BinaryWriter.Write(UnknownIntegers(8))
    BinaryWriter.Write(PathID)
    BinaryWriter.Write(UnknownIntegers(9))
    BinaryWriter.Write(UnknownFloats(0))
    BinaryWriter.Write(_UnknownIntegers(10))
    BinaryWriter.Write(_UnknownIntegers(11))
    ' Integers that newer versions add shift the indices of the later ones by o.
    Dim o As Integer = 0
    ' In a single-line If, the statements after the colon run only when the condition holds, so o
    ' becomes 1 only at version 130 and above.
    If Version >= 130 Then BinaryWriter.Write(_UnknownIntegers(12)) : o = 1
    BinaryWriter.Write(Level)
    BinaryWriter.Write(CType(MonsterType, Integer))
    ' Loop bounds are the indices used below version 123, and adding o lands on the shifted slots;
    ' at version 130, I = 12 writes index 13, the slot Read filled after the version-130 integer.
    For I As Integer = 12 To 16
      BinaryWriter.Write(_UnknownIntegers(I + o))
    Next
    BinaryWriter.Write(UnknownFloats(1))
    BinaryWriter.Write(Range)
    For I As Integer = 17 To 19
      BinaryWriter.Write(UnknownIntegers(I + o))
    Next
    BinaryWriter.Write(AgroDistance)
    BinaryWriter.Write(AgroTime)
    BinaryWriter.Write(UnknownFloats(2))
    BinaryWriter.Write(UnknownIntegers(20 + o))
    BinaryWriter.Write(UnknownIntegers(21 + o))
    BinaryWriter.Write(UnknownFloats(3))
    BinaryWriter.Write(UnknownFloats(4))
    BinaryWriter.Write(AIPolicy)
    For I As Integer = 22 To 24
      BinaryWriter.Write(UnknownIntegers(I + o))
    Next
    ' o grows by one after the version-123 slot, so at version 130 it is 2 from here on. Index 25
    ' + 2 = 27 is then the first of the five integers after the 17 floats.
    If Version >= 123 Then BinaryWriter.Write(UnknownIntegers(25 + o)) : o += 1
    BinaryWriter.Write(Experience)
    BinaryWriter.Write(Money)
    BinaryWriter.Write(MoneyGiveTake)
    BinaryWriter.Write(Health)
    BinaryWriter.Write(Spirit)
    BinaryWriter.Write(AttackPower)
    BinaryWriter.Write(Defense)
    BinaryWriter.Write(BonusDamage)
    BinaryWriter.Write(DamageReduction)
    BinaryWriter.Write(Accuracy)
    BinaryWriter.Write(Evasion)
    BinaryWriter.Write(CritstrikeRate)
    BinaryWriter.Write(CritstrikeBonus)
    BinaryWriter.Write(StunResistance)
    BinaryWriter.Write(WeakenResistance)
    BinaryWriter.Write(ParalyzeResistance)
    BinaryWriter.Write(SilenceResistance)
    BinaryWriter.Write(SleepResistance)
    BinaryWriter.Write(SlowResistance)
    For I As Integer = 5 To 21
      BinaryWriter.Write(UnknownFloats(I))
    Next
    For I As Integer = 25 To 29
      BinaryWriter.Write(UnknownIntegers(I + o))
    Next
    BinaryWriter.Write(DropCount)
    BinaryWriter.Write(DropTable1)
    If Version >= 123 Then
      BinaryWriter.Write(DropTable1Chance)
      BinaryWriter.Write(DropTable2)
      BinaryWriter.Write(DropTable2Chance)
    End If
    ' Covers the 64 slots read as one integer plus 63; at version 130 this is indices 32 to 95,
    ' which leaves 96 for the final slot.
    For I As Integer = 30 To 93
      BinaryWriter.Write(UnknownIntegers(I + o))
    Next
    For I As Integer = 22 To 25
      BinaryWriter.Write(UnknownFloats(I))
    Next
    If Version >= 130 Then BinaryWriter.Write(UnknownIntegers(94 + o))
  End Sub

  Public Enum MonsterTypes As Integer
    Normal = 0
    Elite1 = 1
    Elite2 = 2
    Elite3 = 3
    Boss = 4
  End Enum

  <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), UITypeEditor.ListValidate(ListType.MonsterType)> _
  Public Property Type As Integer
  ''' <summary>
  ''' Both descriptions pass through FixString on every assignment, including the 16-character
  ''' values Read takes from the file.
  ''' </summary>
  Public Property Description1 As String
    Get
      Return _Description1
    End Get
    Set(ByVal Value As String)
      _Description1 = FixString(Value)
    End Set
  End Property
  Public Property Description2 As String
    Get
      Return _Description2
    End Get
    Set(ByVal Value As String)
      _Description2 = FixString(Value)
    End Set
  End Property
  Public Property FriendlyTeam As Sides
  Public Property EnemyTeam As Sides
  Public Property PathID As Integer
  Public Property Level As Integer
  Public Property MonsterType As MonsterTypes
  Public Property Range As Single
  Public Property AgroTime As Single
  Public Property AgroDistance As Single
  Public Property AIPolicy As Integer
  Public Property Experience As Integer
  <Editor(GetType(UITypeEditor.MoneyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Public Property Money As Integer
  <Editor(GetType(UITypeEditor.MoneyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
  Public Property MoneyGiveTake As Integer
  Public Property Health As Integer
  Public Property Spirit As Integer
  Public Property AttackPower As Integer
  Public Property Defense As Integer
  Public Property BonusDamage As Integer
  Public Property DamageReduction As Integer
  Public Property Accuracy As Integer
  Public Property Evasion As Integer
  Public Property CritstrikeRate As Integer
  Public Property CritstrikeBonus As Integer
  Public Property StunResistance As Integer
  Public Property WeakenResistance As Integer
  Public Property ParalyzeResistance As Integer
  Public Property SilenceResistance As Integer
  Public Property SleepResistance As Integer
  Public Property SlowResistance As Integer
  Public Property DropCount As Integer
  <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), UITypeEditor.ListValidate(ListType.ItemDropTable)> _
  Public Property DropTable1 As Integer
  <UITypeEditor.PropertyVersion(123)> _
  Public Property DropTable1Chance As Single
    Get
      Return _DropTable1Chance
    End Get
    Set(ByVal Value As Single)
      ' Below version 123 the assignment is dropped after a message box, because Write, Export and
      ' Clone skip this field at those versions and the value would not be kept.
      If Version < 123 Then MsgBox("Incorrect version.") : Exit Property
      _DropTable1Chance = Value
    End Set
  End Property
  <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), UITypeEditor.ListValidate(ListType.ItemDropTable), UITypeEditor.PropertyVersion(123)> _
  Public Property DropTable2 As Integer
    Get
      Return _DropTable2
    End Get
    Set(ByVal Value As Integer)
      If Version < 123 Then MsgBox("Incorrect version.") : Exit Property
      _DropTable2 = Value
    End Set
  End Property
  <UITypeEditor.PropertyVersion(123)> _
  Public Property DropTable2Chance As Single
    Get
      Return _DropTable2Chance
    End Get
    Set(ByVal Value As Single)
      If Version < 123 Then MsgBox("Incorrect version.") : Exit Property
      _DropTable2Chance = Value
    End Set
  End Property

End Class
End Namespace
