' Parses one record of a binary task data stream into an object tree. Each constructor reads its
' own fields straight from a shared BinaryReader in stream order and advances it, then passes the
' same reader to the constructors of its children: Conversation to Dialog to Question to Answer,
' Reward to Location and ItemGroup to Item, and DateSpan to DateTime. Bytes whose meaning the code
' does not name are still read, into Unknown fields or lists, so every later field starts at the
' right offset. The ver argument is passed down through every constructor, but none of these
' constructors branches on it. After parsing, the values are reached through ordinary get/set
' properties, some tagged with a Category for display grouping.
Namespace Task
''' <summary>
''' One item entry, always 22 bytes: ID (4), one unnamed byte (1), Quantity (4), Chance (4) and nine
''' unnamed bytes (9).
''' </summary>
Public Class Item
    ''' <summary>
    ''' Holds 10 bytes after construction, in reading order: index 0 is the byte between ID and
    ''' Quantity, and indices 1 to 9 are the trailing block.
    ''' </summary>
    Private Unknown As New List(Of Byte)
    Private _ID, _Quantity As Integer
    Private _Chance As Single

    ''' <summary>
    ''' Reads straight from the caller's reader, so the reader is left just past this entry. That is
    ''' where ItemGroup expects the next Item to begin. A stream that ends early makes ReadInt32 or
    ''' ReadSingle throw EndOfStreamException.
    ''' </summary>
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        ID = br.ReadInt32
        Unknown.Add(br.ReadByte)
        Quantity = br.ReadInt32
        Chance = br.ReadSingle
        ' The fixed count of nine keeps the entry at 22 bytes. Changing it would shift every item
        ' and record that follows.
        For i As Integer = 1 To 9
            Unknown.Add(br.ReadByte)
        Next
    End Sub
    Property ID As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Property Quantity As Integer
        Get
            Return _Quantity
        End Get
        Set(ByVal value As Integer)
            _Quantity = value
        End Set
    End Property
    Property Chance As Single
        Get
            Return _Chance
        End Get
        Set(ByVal value As Single)
            _Chance = value
        End Set
    End Property
End Class
''' <summary>
''' A group is one unnamed byte, an Int32 item count and that many 22-byte items, so its size is 5 +
''' 22·n. For example, n = 3 gives 5 + 66 = 71 bytes.
''' </summary>
Public Class ItemGroup
    Private Unknown As Byte
    Property Items As New List(Of Item)
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        Unknown = br.ReadByte
        ' The count comes straight from the stream. For a zero or negative count the loop body
        ' never runs, so the group ends after its 5-byte header with an empty Items list.
        Dim num_items As Integer = br.ReadInt32
        For i As Integer = 1 To num_items
            Items.Add(New Item(br, ver))
        Next
    End Sub
End Class
''' <summary>
''' A fixed 22-byte block: four Int32 values (16 bytes), an unnamed byte, a Single Chance and
''' another unnamed byte.
''' </summary>
Public Class Chase
    Private _MonsterID, _MonsterQty, _DropID, _DropQty As Integer
    Public Unknown1 As Byte
    Private _Chance As Single
    Public Unknown2 As Byte

    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        MonsterID = br.ReadInt32
        MonsterQty = br.ReadInt32
        DropID = br.ReadInt32
        DropQty = br.ReadInt32
        Unknown1 = br.ReadByte
        ' Chance sits between the two unnamed bytes, so the read order here must stay exactly as
        ' written.
        Chance = br.ReadSingle
        Unknown2 = br.ReadByte
    End Sub
    Property MonsterID As Integer
        Get
            Return _MonsterID
        End Get
        Set(ByVal value As Integer)
            _MonsterID = value
        End Set
    End Property
    Property MonsterQty As Integer
        Get
            Return _MonsterQty
        End Get
        Set(ByVal value As Integer)
            _MonsterQty = value
        End Set
    End Property
    Property DropID As Integer
        Get
            Return _DropID
        End Get
        Set(ByVal value As Integer)
            _DropID = value
        End Set
    End Property
    Property DropQty As Integer
        Get
            Return _DropQty
        End Get
        Set(ByVal value As Integer)
            _DropQty = value
        End Set
    End Property
    Property Chance As Single
        Get
            Return _Chance
        End Get
        Set(ByVal value As Single)
            _Chance = value
        End Set
    End Property
End Class
''' <summary>
''' Inside namespace Task, an unqualified DateTime means this class rather than System.DateTime, so
''' code in this namespace that needs the framework type must qualify it. The record is six raw
''' Int32 values (24 bytes), with no range check, so a month of 0 or 13 is stored as read.
''' </summary>
Public Class DateTime
    Private _Year, _Month, _Day, _Hour, _Minute, _DayOfWeek As Integer

    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        Year = br.ReadInt32
        Month = br.ReadInt32
        Day = br.ReadInt32
        Hour = br.ReadInt32
        Minute = br.ReadInt32
        DayOfWeek = br.ReadInt32
    End Sub
    Property Year As Integer
        Get
            Return _Year
        End Get
        Set(ByVal value As Integer)
            _Year = value
        End Set
    End Property
    Property Month As Integer
        Get
            Return _Month
        End Get
        Set(ByVal value As Integer)
            _Month = value
        End Set
    End Property
    Property Day As Integer
        Get
            Return _Day
        End Get
        Set(ByVal value As Integer)
            _Day = value
        End Set
    End Property
    Property Hour As Integer
        Get
            Return _Hour
        End Get
        Set(ByVal value As Integer)
            _Hour = value
        End Set
    End Property
    Property Minute As Integer
        Get
            Return _Minute
        End Get
        Set(ByVal value As Integer)
            _Minute = value
        End Set
    End Property
    Property DayOfWeek As Integer
        Get
            Return _DayOfWeek
        End Get
        Set(ByVal value As Integer)
            _DayOfWeek = value
        End Set
    End Property
End Class
''' <summary>
''' Two DateTime records back to back, 48 bytes in all: FromDate first, then ToDate. Nothing checks
''' that FromDate comes before ToDate.
''' </summary>
Public Class DateSpan
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        ' The order of these two reads sets which value is the start. Swapping them would swap the
        ' span's ends.
        FromDate = New DateTime(br, ver)
        ToDate = New DateTime(br, ver)
    End Sub
    Private _FromDate, _ToDate As DateTime
    Property FromDate As DateTime
        Get
            Return _FromDate
        End Get
        Set(ByVal value As DateTime)
            _FromDate = value
        End Set
    End Property
    Property ToDate As DateTime
        Get
            Return _ToDate
        End Get
        Set(ByVal value As DateTime)
            _ToDate = value
        End Set
    End Property
End Class
''' <summary>
''' A 16-byte point: an Int32 MapID, then three Singles in the order X, Altitude, Y, so Y is stored
''' last rather than second.
''' </summary>
Public Class Location
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        MapID = br.ReadInt32
        X = br.ReadSingle
        Altitude = br.ReadSingle
        Y = br.ReadSingle
    End Sub
    Private _MapID As Integer
    Private _X, _Y, _Altitude As Single
    Property MapID As Integer
        Get
            Return _MapID
        End Get
        Set(ByVal value As Integer)
            _MapID = value
        End Set
    End Property
    Property X As Single
        Get
            Return _X
        End Get
        Set(ByVal value As Single)
            _X = value
        End Set
    End Property
    Property Y As Single
        Get
            Return _Y
        End Get
        Set(ByVal value As Single)
            _Y = value
        End Set
    End Property
    Property Altitude As Single
        Get
            Return _Altitude
        End Get
        Set(ByVal value As Single)
            _Altitude = value
        End Set
    End Property
End Class
''' <summary>
''' Two corner points of three Singles each, plus an Int32 MapID, 28 bytes in all. Reversed moves
''' only MapID: it is the first 4 bytes when False and the last 4 bytes when True.
''' </summary>
Public Class LocationSpan
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer, Optional ByVal Reversed As Boolean = False)
        ' With Reversed = False, MapID takes offsets 0 to 3 and the corners take 4 to 27. With
        ' Reversed = True, the corners take 0 to 23 and MapID takes 24 to 27.
        If Not Reversed Then MapID = br.ReadInt32
        X1 = br.ReadSingle
        ' Each corner is stored as X, Z, Y, the same middle-axis order as Location's X, Altitude,
        ' Y. That is why Z is read before Y.
        Z1 = br.ReadSingle
        Y1 = br.ReadSingle
        X2 = br.ReadSingle
        Z2 = br.ReadSingle
        Y2 = br.ReadSingle
        ' Skipped when Reversed is False, because MapID was already read at the start, so MapID is
        ' read exactly once either way.
        If Reversed Then MapID = br.ReadInt32
    End Sub
    Private _MapID As Integer
    Private _X1, _Y1, _Z1, _X2, _Y2, _Z2 As Single
    Property MapID As Integer
        Get
            Return _MapID
        End Get
        Set(ByVal value As Integer)
            _MapID = value
        End Set
    End Property
    Property X1 As Single
        Get
            Return _X1
        End Get
        Set(ByVal value As Single)
            _X1 = value
        End Set
    End Property
    Property Y1 As Single
        Get
            Return _Y1
        End Get
        Set(ByVal value As Single)
            _Y1 = value
        End Set
    End Property
    Property Z1 As Single
        Get
            Return _Z1
        End Get
        Set(ByVal value As Single)
            _Z1 = value
        End Set
    End Property
    Property X2 As Single
        Get
            Return _X2
        End Get
        Set(ByVal value As Single)
            _X2 = value
        End Set
    End Property
    Property Y2 As Single
        Get
            Return _Y2
        End Get
        Set(ByVal value As Single)
            _Y2 = value
        End Set
    End Property
    Property Z2 As Single
        Get
            Return _Z2
        End Get
        Set(ByVal value As Single)
            _Z2 = value
        End Set
    End Property
End Class
''' <summary>
''' A fixed 37-byte block: five Int32 values (20 bytes), five unnamed bytes, then three Int32 values
''' (12 bytes). Nothing checks that LevelMin ≤ LevelMax or MemberMin ≤ MemberMax.
''' </summary>
Public Class PartyMembers
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        LevelMin = br.ReadInt32
        LevelMax = br.ReadInt32
        Unknown1 = br.ReadInt32
        Unknown2 = br.ReadInt32
        Unknown3 = br.ReadInt32
        ' These five bytes separate the two runs of Int32 values. They go into the public Unknown
        ' list in stream order, so MemberMin starts at offset 25.
        For i As Integer = 1 To 5
            Unknown.Add(br.ReadByte)
        Next
        MemberMin = br.ReadInt32
        MemberMax = br.ReadInt32
        MemberTaskID = br.ReadInt32
    End Sub
    Private _LevelMin, _LevelMax As Integer
    Public Unknown1, Unknown2, Unknown3 As Integer
    Public Unknown As New List(Of Byte)
    Private _MemberMin, _MemberMax, _MemberTaskID As Integer
    Property LevelMin As Integer
        Get
            Return _LevelMin
        End Get
        Set(ByVal value As Integer)
            _LevelMin = value
        End Set
    End Property
    Property LevelMax As Integer
        Get
            Return _LevelMax
        End Get
        Set(ByVal value As Integer)
            _LevelMax = value
        End Set
    End Property
    Property MemberMin As Integer
        Get
            Return _MemberMin
        End Get
        Set(ByVal value As Integer)
            _MemberMin = value
        End Set
    End Property
    Property MemberMax As Integer
        Get
            Return _MemberMax
        End Get
        Set(ByVal value As Integer)
            _MemberMax = value
        End Set
    End Property
    Property MemberTaskID As Integer
        Get
            Return _MemberTaskID
        End Get
        Set(ByVal value As Integer)
            _MemberTaskID = value
        End Set
    End Property
End Class
''' <summary>
''' The fixed part of this record is 351 bytes, followed by a variable list of item groups. The
''' fields must be read in exactly this order, because each read starts where the previous one
''' stopped.
''' </summary>
Public Class Reward 'Tested (work fine for version 122)
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        Money = br.ReadInt32
        Experience = br.ReadInt32
        ' The three Singles are read into a throwaway local only to move the reader past these 12
        ' bytes. NewTask therefore starts at offset 20.
        Dim temp As Single = br.ReadSingle
        temp = br.ReadSingle
        temp = br.ReadSingle
        NewTask = br.ReadInt32

        ' These two values become UnknownInt(0) and UnknownInt(1), at offsets 24 and 28.
        _UnknownInt.Add(br.ReadInt32)
        _UnknownInt.Add(br.ReadInt32)
        AllianceRenown = br.ReadInt32 'AllianceRenown
        ClanContrib = br.ReadInt32 'ClanContrib
        ' UnknownInt(2), at offset 40.
        _UnknownInt.Add(br.ReadInt32)
        Title = br.ReadInt32 'Title
        ' Writes the title number to the debug output when it matches one of the four listed
        ' values. Debug.Print runs only in builds that define DEBUG, and it has no effect on what
        ' is read.
        If Title = 10432 Or Title = 10264 Or Title = 10425 Or Title = 10294 Then Debug.Print(CStr(Title))
        AdjustPKValue = br.ReadInt32 'Adjust PKValue
        ' ReadBoolean consumes a single byte, and any nonzero byte gives True. This is why the
        ' field takes 1 byte, not 4.
        ClearPKValue = br.ReadBoolean 'Clear PKValue
        ' UnknownByte(0), at offset 53. It brings the next Int32 to offset 54.
        _UnknownByte.Add(br.ReadByte)

        ' These twelve Int32 values fill offsets 54 to 101. Their read order is fixed by the
        ' stream, not by the order in which the properties are declared below.
        ModoHonor = br.ReadInt32 'ModoHonor
        JadeonHonor = br.ReadInt32 'JadeonHonor
        SkysongHonor = br.ReadInt32 'SkysongHonor
        VimHonor = br.ReadInt32 'VimHonor
        LupinHonor = br.ReadInt32 'LupinHonor
        Piety = br.ReadInt32 'Piety
        Romance = br.ReadInt32 'Romance
        Culture = br.ReadInt32 'Culture
        Expertise = br.ReadInt32 'Expertise
        DagosAffinity = br.ReadInt32 'DagosAffinity
        FelkinAffinity = br.ReadInt32 'FelkinAffinity
        FuwaAffinity = br.ReadInt32 'FuwaAffinity

        ' These become UnknownByte(1) through UnknownByte(28), at offsets 102 to 129.
        For i As Integer = 1 To 28 'available apparel slot, 28 bytes, rest all 1
            _UnknownByte.Add(br.ReadByte)
        Next

        WarehouseSlots = br.ReadInt32 'Warehouse Slots
        ' UnknownInt(3), read between WarehouseSlots and BagSlots.
        _UnknownInt.Add(br.ReadInt32)
        BagSlots = br.ReadInt32 'Regular Bag Slots
        ProvisionBagSlots = br.ReadInt32 'Provision Bag Slots
        PetSlots = br.ReadInt32
        ' UnknownInt(4), read right after PetSlots.
        _UnknownInt.Add(br.ReadInt32)
        CraftLV = br.ReadInt32
        ' UnknownByte(29). This single byte makes TierFaction start at offset 159.
        _UnknownByte.Add(br.ReadByte)
        TierFaction = br.ReadInt32
        ' UnknownInt(5), read between TierFaction and Ascend.
        _UnknownInt.Add(br.ReadInt32)
        Ascend = br.ReadInt32 'Ascend
        ' The nested Location consumes its bytes from the same reader, so AITrigger starts at
        ' offset 187.
        Teleport = New Location(br, ver) 'Teleport, 16 bytes
        AITrigger = br.ReadInt32 'AI Trigger
        ' UnknownByte(30), at offset 191.
        _UnknownByte.Add(br.ReadByte)
        Buff = br.ReadInt32 'Buff
        BuffStrength = br.ReadInt32 'Buff Strength
        ClanSkillProficiency = br.ReadInt32
        ClanSkillLV = br.ReadInt32
        ClanSkillID = br.ReadInt32
        ClanGloryID = br.ReadInt32
        ' UnknownInt(6), the last unnamed Int32. After it, UnknownInt holds seven entries in
        ' stream order.
        _UnknownInt.Add(br.ReadInt32)
        AlliancePower = br.ReadInt32
        BroadcastMessage = br.ReadBoolean 'Broadcast
        ' These become UnknownByte(31) through UnknownByte(34), at offsets 225 to 228.
        For i As Integer = 1 To 4 'Apparance & StopTimer, 4 bytes
            _UnknownByte.Add(br.ReadByte)
        Next
        ClearGlobalTaskCount = br.ReadInt32
        DoubleExpTime = br.ReadInt32
        ' The group count is read at offset 237, but the groups themselves come only after the
        ' 110-byte block below. Moving the group loop up to here would parse those bytes as
        ' groups.
        Dim num_item_groups As Integer = br.ReadInt32

        ' These become UnknownByte(35) through UnknownByte(144), at offsets 241 to 350. After this
        ' loop, UnknownByte holds 145 entries.
        For i As Integer = 1 To 110
            _UnknownByte.Add(br.ReadByte)
        Next

        ' Item groups start at offset 351, and each one sizes itself from its own count. A zero or
        ' negative count reads nothing more, leaving ItemGroups empty.
        If num_item_groups > 0 Then
            For j As Integer = 1 To num_item_groups
                ItemGroups.Add(New ItemGroup(br, ver))
            Next
        End If
    End Sub
    ''' <summary>
    ''' Both lists are filled only by the constructor, in stream order. Code that reads them by
    ''' index depends on that order, as traced in the constructor.
    ''' </summary>
    Property UnknownInt As New List(Of Integer)
    Property UnknownByte As New List(Of Byte)
    Private _Money, _Experience, _NewTask, _AllianceRenown, _ClanContrib As Integer
    Private _Title, _AdjustPKValue As Integer
    Private _ClearPKValue As Boolean
    Private _ModoHonor, _JadeonHonor, _SkysongHonor, _VimHonor, _LupinHonor As Integer
    Private _Piety, _Romance, _Culture, _Expertise As Integer
    Private _DagosAffinity, _FelkinAffinity, _FuwaAffinity As Integer
    Private _BagSlots, _WarehouseSlots, _ProvisionBagSlots, _PetSlots As Integer
    ''' <summary>
    ''' Set only by the constructor, always to a newly read Location.
    ''' </summary>
    Private _Teleport As Location
    Private _AITrigger, _Buff, _CraftLV As Integer
    Private _BroadcastMessage As Boolean
    Private _TierFaction, _Ascend, _BuffStrength As Integer
    Private _ClanSkillProficiency, _ClanSkillLV, _ClanSkillID, _ClanGloryID, _AlliancePower As Integer
    Private _ClearGlobalTaskCount, _DoubleExpTime As Integer
    ''' <summary>
    ''' Filled in stream order, once per group counted in the record.
    ''' </summary>
    Property ItemGroups As New List(Of ItemGroup)
    Property Money As Integer
        Get
            Return _Money
        End Get
        Set(ByVal value As Integer)
            _Money = value
        End Set
    End Property
    Property Experience As Integer
        Get
            Return _Experience
        End Get
        Set(ByVal value As Integer)
            _Experience = value
        End Set
    End Property
    Property NewTask As Integer
        Get
            Return _NewTask
        End Get
        Set(ByVal value As Integer)
            _NewTask = value
        End Set
    End Property
    ''' <summary>
    ''' The Category attribute groups the property under "Reputations" in a PropertyGrid-style
    ''' display. It does not affect the binary layout.
    ''' </summary>
    <ComponentModel.Category("Reputations")>
    Property AllianceRenown As Integer
        Get
            Return _AllianceRenown
        End Get
        Set(ByVal value As Integer)
            _AllianceRenown = value
        End Set
    End Property
    <ComponentModel.Category("Reputations")>
    Property ClanContrib As Integer
        Get
            Return _ClanContrib
        End Get
        Set(ByVal value As Integer)
            _ClanContrib = value
        End Set
    End Property
    Property Title As Integer
        Get
            Return _Title
        End Get
        Set(ByVal value As Integer)
            _Title = value
        End Set
    End Property
    Property AdjustPKValue As Integer
        Get
            Return _AdjustPKValue
        End Get
        Set(ByVal value As Integer)
            _AdjustPKValue = value
        End Set
    End Property
    Property ClearPKValue As Boolean
        Get
            Return _ClearPKValue
        End Get
        Set(ByVal value As Boolean)
            _ClearPKValue = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property ModoHonor As Integer
        Get
            Return _ModoHonor
        End Get
        Set(ByVal value As Integer)
            _ModoHonor = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property SkysongHonor As Integer
        Get
            Return _SkysongHonor
        End Get
        Set(ByVal value As Integer)
            _SkysongHonor = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property VimHonor As Integer
        Get
            Return _VimHonor
        End Get
        Set(ByVal value As Integer)
            _VimHonor = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property LupinHonor As Integer
        Get
            Return _LupinHonor
        End Get
        Set(ByVal value As Integer)
            _LupinHonor = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property JadeonHonor As Integer
        Get
            Return _JadeonHonor
        End Get
        Set(ByVal value As Integer)
            _JadeonHonor = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property Piety As Integer
        Get
            Return _Piety
        End Get
        Set(ByVal value As Integer)
            _Piety = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property Romance As Integer
        Get
            Return _Romance
        End Get
        Set(ByVal value As Integer)
            _Romance = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property Culture As Integer
        Get
            Return _Culture
        End Get
        Set(ByVal value As Integer)
            _Culture = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property Expertise As Integer
        Get
            Return _Expertise
        End Get
        Set(ByVal value As Integer)
            _Expertise = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property DagosAffinity As Integer
        Get
            Return _DagosAffinity
        End Get
        Set(ByVal value As Integer)
            _DagosAffinity = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property FelkinAffinity As Integer
        Get
            Return _FelkinAffinity
        End Get
        Set(ByVal value As Integer)
            _FelkinAffinity = value
        End Set
    End Property
    <System.ComponentModel.Category("Reputations")> _
    Property FuwaAffinity As Integer
        Get
            Return _FuwaAffinity
        End Get
        Set(ByVal value As Integer)
            _FuwaAffinity = value
        End Set
    End Property
    Property WarehouseSlots As Integer
        Get
            Return _WarehouseSlots
        End Get
        Set(ByVal value As Integer)
            _WarehouseSlots = value
        End Set
    End Property
    Property BagSlots As Integer
        Get
            Return _BagSlots
        End Get
        Set(ByVal value As Integer)
            _BagSlots = value
        End Set
    End Property
    Property ProvisionBagSlots As Integer
        Get
            Return _ProvisionBagSlots
        End Get
        Set(ByVal value As Integer)
            _ProvisionBagSlots = value
        End Set
    End Property
    Property PetSlots As Integer
        Get
            Return _PetSlots
        End Get
        Set(ByVal value As Integer)
            _PetSlots = value
        End Set
    End Property
    Property Teleport As Location
        Get
            Return _Teleport
        End Get
        Set(ByVal value As Location)
            _Teleport = value
        End Set
    End Property
    Property AITrigger As Integer
        Get
            Return _AITrigger
        End Get
        Set(ByVal value As Integer)
            _AITrigger = value
        End Set
    End Property
    Property Buff As Integer
        Get
            Return _Buff
        End Get
        Set(ByVal value As Integer)
            _Buff = value
        End Set
    End Property
    Property BuffStrength As Integer
        Get
            Return _BuffStrength
        End Get
        Set(ByVal value As Integer)
            _BuffStrength = value
        End Set
    End Property
    Property BroadcastMessage As Boolean
        Get
            Return _BroadcastMessage
        End Get
        Set(ByVal value As Boolean)
            _BroadcastMessage = value
        End Set
    End Property
    Property CraftLV As Integer
        Get
            Return _CraftLV
        End Get
        Set(ByVal value As Integer)
            _CraftLV = value
        End Set
    End Property
    Property TierFaction As Integer
        Get
            Return _TierFaction
        End Get
        Set(ByVal value As Integer)
            _TierFaction = value
        End Set
    End Property
    Property Ascend As Integer
        Get
            Return _Ascend
        End Get
        Set(ByVal value As Integer)
            _Ascend = value
        End Set
    End Property
    Property ClanSkillProficiency As Integer
        Get
            Return _ClanSkillProficiency
        End Get
        Set(ByVal value As Integer)
            _ClanSkillProficiency = value
        End Set
    End Property
    Property ClanSkillLV As Integer
        Get
            Return _ClanSkillLV
        End Get
        Set(ByVal value As Integer)
            _ClanSkillLV = value
        End Set
    End Property
    Property ClanSkillID As Integer
        Get
            Return _ClanSkillID
        End Get
        Set(ByVal value As Integer)
            _ClanSkillID = value
        End Set
    End Property
    Property ClanGloryID As Integer
        Get
            Return _ClanGloryID
        End Get
        Set(ByVal value As Integer)
            _ClanGloryID = value
        End Set
    End Property
    Property AlliancePower As Integer
        Get
            Return _AlliancePower
        End Get
        Set(ByVal value As Integer)
            _AlliancePower = value
        End Set
    End Property
    Property ClearGlobalTaskCount As Integer
        Get
            Return _ClearGlobalTaskCount
        End Get
        Set(ByVal value As Integer)
            _ClearGlobalTaskCount = value
        End Set
    End Property
    Property DoubleExpTime As Integer
        Get
            Return _DoubleExpTime
        End Get
        Set(ByVal value As Integer)
            _DoubleExpTime = value
        End Set
    End Property
End Class
''' <summary>
''' A record of an Int32 QuestionLink, exactly 64 characters of text and an Int32 TaskLink. The
''' text's byte size depends on the encoding the caller gave the BinaryReader.
''' </summary>
Public Class Answer
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        QuestionLink = br.ReadInt32
        ' The length is fixed at 64 characters. New String keeps every character read, including
        ' any trailing padding, and at end of stream ReadChars may return fewer characters instead
        ' of throwing.
        AnswerText = New String(br.ReadChars(64))
        TaskLink = br.ReadInt32
    End Sub
    Private _QuestionLink, _TaskLink As Integer
    Private _AnswerText As String
    Property QuestionLink As Integer
        Get
            Return _QuestionLink
        End Get
        Set(ByVal value As Integer)
            _QuestionLink = value
        End Set
    End Property
    Property AnswerText As String
        Get
            Return _AnswerText
        End Get
        Set(ByVal value As String)
            _AnswerText = value
        End Set
    End Property
    Property TaskLink As Integer
        Get
            Return _TaskLink
        End Get
        Set(ByVal value As Integer)
            _TaskLink = value
        End Set
    End Property
End Class
''' <summary>
''' A question record: QuestionID, PreviousQuestion, length-prefixed text, an answer count and that
''' many Answer records.
''' </summary>
Public Class Question
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        QuestionID = br.ReadInt32
        PreviousQuestion = br.ReadInt32
        ' The prefix is a character count, not a byte count, because it is passed to ReadChars. A
        ' negative value makes ReadChars throw ArgumentOutOfRangeException.
        Dim temp As Integer = br.ReadInt32
        QuestionText = New String(br.ReadChars(temp))
        Dim num_ans As Integer = br.ReadInt32
        ' For zero or a negative count, no answers are read and Answers stays empty. The next
        ' record then begins right after the count.
        If num_ans > 0 Then
            For i As Integer = 1 To num_ans
                Answers.Add(New Answer(br, ver))
            Next
        End If
    End Sub
    Private _QuestionID, _PreviousQuestion As Integer
    Private _QuestionText As String
    Property Answers As New List(Of Answer)
    Property QuestionID As Integer
        Get
            Return _QuestionID
        End Get
        Set(ByVal value As Integer)
            _QuestionID = value
        End Set
    End Property
    Property PreviousQuestion As Integer
        Get
            Return _PreviousQuestion
        End Get
        Set(ByVal value As Integer)
            _PreviousQuestion = value
        End Set
    End Property
    Property QuestionText As String
        Get
            Return _QuestionText
        End Get
        Set(ByVal value As String)
            _QuestionText = value
        End Set
    End Property
End Class
''' <summary>
''' An unnamed Int32, 64 characters of fixed-length text, a question count and that many nested
''' Question records.
''' </summary>
Public Class Dialog
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        Unknown = br.ReadInt32
        DialogText = New String(br.ReadChars(64))
        ' Each Question consumes its own variable-length text and answers, so the questions must
        ' be parsed one after another from the same reader.
        Dim num_ques As Integer = br.ReadInt32
        If num_ques > 0 Then
            For i As Integer = 1 To num_ques
                Questions.Add(New Question(br, ver))
            Next
        End If
    End Sub
    Public Unknown As Integer
    Private _DialogText As String
    Property Questions As New List(Of Question)
    Property DialogText As String
        Get
            Return _DialogText
        End Get
        Set(ByVal value As String)
            _DialogText = value
        End Set
    End Property
End Class
''' <summary>
''' Four length-prefixed strings followed by exactly five Dialog records. This is the top of the
''' nested parse chain down to Answer.
''' </summary>
Public Class Conversation
    Sub New(ByRef br As IO.BinaryReader, ByVal ver As Integer)
        ' One local serves all four strings. Each prefix is read right before the characters it
        ' counts, so the order of each read pair must stay as written.
        Dim size As Integer = br.ReadInt32
        Prompt = New String(br.ReadChars(size))
        size = br.ReadInt32
        GeneralText = New String(br.ReadChars(size))
        size = br.ReadInt32
        UnknownText = New String(br.ReadChars(size))
        size = br.ReadInt32
        Broadcast = New String(br.ReadChars(size))
        ' No dialog count is stored in the stream. The loop always reads five Dialog records, so a
        ' Conversation that has just been built holds exactly five.
        For i As Integer = 1 To 5
            Dialogs.Add(New Dialog(br, ver))
        Next
    End Sub
    Private _Prompt, _GeneralText, _UnknownText, _Broadcast As String
    Property Prompt As String
        Get
            Return _Prompt
        End Get
        Set(ByVal value As String)
            _Prompt = value
        End Set
    End Property
    Property GeneralText As String
        Get
            Return _GeneralText
        End Get
        Set(ByVal value As String)
            _GeneralText = value
        End Set
    End Property
    Property UnknownText As String
        Get
            Return _UnknownText
        End Get
        Set(ByVal value As String)
            _UnknownText = value
        End Set
    End Property
    Property Broadcast As String
        Get
            Return _Broadcast
        End Get
        Set(ByVal value As String)
            _Broadcast = value
        End Set
    End Property
    ''' <summary>
    ''' Filled with five Dialog records by the constructor, in stream order.
    ''' </summary>
    Property Dialogs As New List(Of Dialog)
End Class
End Namespace
