Imports System.ComponentModel
Imports System.IO

Namespace Task
''' <summary>
''' One quest record together with its nested subtasks, filled entirely by the constructor from a
''' binary stream. The named properties are exposed for editing, and the bytes whose meaning is
''' unknown are held alongside them.
''' </summary>
Public Class Task
    'ITASK:
    'byte: 1-byte version number (3): only in version 1 and possibly 2.
    'int: Task ID
    '30 chars: Task name
    Public Property ID As Integer
    Public Property Name As String
    '1 bytes: Author mode
    Public Property AuthorMode As Boolean
    ''' <summary>
    ''' Unknown bytes are appended in exactly the order they are read across all the skip loops, so
    ''' positions in this list follow the file layout. The 104- and 24-byte blocks near the end are
    ''' not added.
    ''' </summary>
    Private UnknownByte As New List(Of Byte)
    '4 bytes (00 x4)
    'Int: Type (default to 0 for normal quest)
    Public Property Type As Integer
    '1 int: Time limit
    Public Property TimeLimit As Integer
    '1 byte
    '1 int: amount of DateSpans
    '24 bytes (00x24) <-- First 24 first unknown bytes
    '1 int (=-1): Repeat interval
    '3 bytes (00x02 00 00)
    Public Property RepeatInterval As Integer
    ''' <summary>
    ''' Read in the fixed part, while the DateSpan records themselves come only in the counted lists
    ''' after it.
    ''' </summary>
    Public DateSpanCount As Integer
    'Flags:
    Public UnknownFlags(19) As Boolean
    Private _ParentTaskFail As Boolean
    Public Property ParentTaskFail As Boolean
        Get
            Return _ParentTaskFail
        End Get
        Set(ByVal value As Boolean)
            _ParentTaskFail = value
        End Set
    End Property
    Private _ParentTaskSuccess As Boolean
    Public Property ParentTaskSuccess As Boolean
        Get
            Return _ParentTaskSuccess
        End Get
        Set(ByVal value As Boolean)
            _ParentTaskSuccess = value
        End Set
    End Property
    Private _CanGiveUp As Boolean
    Public Property CanGiveUp As Boolean
        Get
            Return _CanGiveUp
        End Get
        Set(ByVal value As Boolean)
            _CanGiveUp = value
        End Set
    End Property
    Private _Repeatable As Boolean
    Public Property Repeatable As Boolean
        Get
            Return _Repeatable
        End Get
        Set(ByVal value As Boolean)
            _Repeatable = value
        End Set
    End Property
    Private _RepeatableAfterFailure As Boolean
    Public Property RepeatableAfterFailure As Boolean
        Get
            Return _RepeatableAfterFailure
        End Get
        Set(ByVal value As Boolean)
            _RepeatableAfterFailure = value
        End Set
    End Property
    Private _FailOnDeath As Boolean
    Public Property FailOnDeath As Boolean
        Get
            Return _FailOnDeath
        End Get
        Set(ByVal value As Boolean)
            _FailOnDeath = value
        End Set
    End Property
    Private _WholeMapTrigger As Boolean
    Public Property WholeMapTrigger As Boolean
        Get
            Return _WholeMapTrigger
        End Get
        Set(ByVal value As Boolean)
            _WholeMapTrigger = value
        End Set
    End Property
    'Location (if 1, if not, everything else <-- current role when cast quest has to be in this region to trigger, youre PK when you do the quest...)
    '8 bytes (30 3D 3A 34 26 2C 00 00)
    Private _TaskTriggerLocation As LocationSpan
    ''' <summary>
    ''' ExpandableObjectConverter makes a PropertyGrid show the nested object's own properties as an
    ''' expandable node, not as a single text value.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property TaskTriggerLocation As LocationSpan
        Get
            Return _TaskTriggerLocation
        End Get
        Set(ByVal value As LocationSpan)
            _TaskTriggerLocation = value
        End Set
    End Property
    '1 byte (=0): TaskTeleport Enabled
    '4 bytes (0x05 00 00 00)
    Private _TeleportLocation As Location
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property TeleportLocation As Location
        Get
            Return _TeleportLocation
        End Get
        Set(ByVal value As Location)
            _TeleportLocation = value
        End Set
    End Property
    '1 int: AI Trigger
    Private _AITrigger As Integer
    Public Property AITrigger As Integer
        Get
            Return _AITrigger
        End Get
        Set(ByVal value As Integer)
            _AITrigger = value
        End Set
    End Property
    'Boolean (01) AutoTrigger
    Private _AutoTrigger As Boolean
    Public Property AutoTrigger As Boolean
        Get
            Return _AutoTrigger
        End Get
        Set(ByVal value As Boolean)
            _AutoTrigger = value
        End Set
    End Property
    '9 bytes (02 01 40 01 00 01 00 00 00 00)
    '1 int: TaskNPC
    Private _TaskNPC As Integer
    Public Property TaskNPC As Integer
        Get
            Return _TaskNPC
        End Get
        Set(ByVal value As Integer)
            _TaskNPC = value
        End Set
    End Property
    '1 int: RewardNPC
    Private _RewardNPC As Integer
    Public Property RewardNPC As Integer
        Get
            Return _RewardNPC
        End Get
        Set(ByVal value As Integer)
            _RewardNPC = value
        End Set
    End Property
    '15 bytes (00 00 00 00 00 00 00 00 00 00 00 00 00 00 00)
    '1 int: MaxRepeatCount (-1 = unlimited)
    Private _MaxRepeatCount As Integer
    Public Property MaxRepeatCount As Integer
        Get
            Return _MaxRepeatCount
        End Get
        Set(ByVal value As Integer)
            _MaxRepeatCount = value
        End Set
    End Property
    '33 bytes (01 54 02 3D 35 36 35 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00 00)
    '[Required stay]
    '8 bytes: Location span (Same format as trigger location. (Similar to form) <-- Reqstayinarea)
    Private _RequiredStayInArea As LocationSpan
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property RequiredStayInArea As LocationSpan
        Get
            Return _RequiredStayInArea
        End Get
        Set(ByVal value As LocationSpan)
            _RequiredStayInArea = value
        End Set
    End Property
    '13 bytes (00 00 00 00 00 00 00 00 00 00 00 00 00)
    Private _LevelMin As Integer
    Public Property LevelMin As Integer
        Get
            Return _LevelMin
        End Get
        Set(ByVal value As Integer)
            _LevelMin = value
        End Set
    End Property
    Private _LevelMax As Integer
    Public Property LevelMax As Integer
        Get
            Return _LevelMax
        End Get
        Set(ByVal value As Integer)
            _LevelMax = value
        End Set
    End Property
    ''' <summary>
    ''' These counts are read in the fixed part and size the lists read at the end. Nothing in this
    ''' class updates them from the lists.
    ''' </summary>
    Public RequiredItemCount As Integer
    Public GivenItemCount As Integer
    'Int: Level gained
    Private _GiveMoney As Integer
    Public Property GiveMoney As Integer
        Get
            Return _GiveMoney
        End Get
        Set(ByVal value As Integer)
            _GiveMoney = value
        End Set
    End Property
    Public RequiredTitleCount As Integer
    'Int: /MONEY (Silver)
    Private _RequiredMoney As Integer
    Public Property RequiredMoney As Integer
        Get
            Return _RequiredMoney
        End Get
        Set(ByVal value As Integer)
            _RequiredMoney = value
        End Set
    End Property
    '1 int: Required Charity
    Private _RequiredCharity As Integer
    Public Property RequiredCharity As Integer
        Get
            Return _RequiredCharity
        End Get
        Set(ByVal value As Integer)
            _RequiredCharity = value
        End Set
    End Property
    '6 bytes after this
    '1 int: Required Courage
    Private _RequiredCourage As Integer
    Public Property RequiredCourage As Integer
        Get
            Return _RequiredCourage
        End Get
        Set(ByVal value As Integer)
            _RequiredCourage = value
        End Set
    End Property
    '[Required faction]
    '1 int: Required ally reputation
    Private _RequiredAllianceRep As Integer
    Public Property RequiredAllianceRep As Integer
        Get
            Return _RequiredAllianceRep
        End Get
        Set(ByVal value As Integer)
            _RequiredAllianceRep = value
        End Set
    End Property
    'Required Clan contribution
    Private _RequiredClanContrib As Integer
    Public Property RequiredClanContrib As Integer
        Get
            Return _RequiredClanContrib
        End Get
        Set(ByVal value As Integer)
            _RequiredClanContrib = value
        End Set
    End Property
    '16 bytes after this
    'Required Modo honor
    Private _RequiredModoHonor As Integer
    Public Property RequiredModoHonor As Integer
        Get
            Return _RequiredModoHonor
        End Get
        Set(ByVal value As Integer)
            _RequiredModoHonor = value
        End Set
    End Property
    'Required Jadeon honor
    Private _RequiredJadeonHonor As Integer
    Public Property RequiredJadeonHonor As Integer
        Get
            Return _RequiredJadeonHonor
        End Get
        Set(ByVal value As Integer)
            _RequiredJadeonHonor = value
        End Set
    End Property
    'Required Skysong honor
    Private _RequiredSkysongHonor As Integer
    Public Property RequiredSkysongHonor As Integer
        Get
            Return _RequiredSkysongHonor
        End Get
        Set(ByVal value As Integer)
            _RequiredSkysongHonor = value
        End Set
    End Property
    'Required Vim honor
    Private _RequiredVimHonor As Integer
    Public Property RequiredVimHonor As Integer
        Get
            Return _RequiredVimHonor
        End Get
        Set(ByVal value As Integer)
            _RequiredVimHonor = value
        End Set
    End Property
    'Required Lupin honor
    Private _RequiredLupinHonor As Integer
    Public Property RequiredLupinHonor As Integer
        Get
            Return _RequiredLupinHonor
        End Get
        Set(ByVal value As Integer)
            _RequiredLupinHonor = value
        End Set
    End Property
    Private _RequiredPiety As Integer
    Public Property RequiredPiety As Integer
        Get
            Return _RequiredPiety
        End Get
        Set(ByVal value As Integer)
            _RequiredPiety = value
        End Set
    End Property
    Private _RequiredRomance As Integer
    Public Property RequiredRomance As Integer
        Get
            Return _RequiredRomance
        End Get
        Set(ByVal value As Integer)
            _RequiredRomance = value
        End Set
    End Property
    Private _RequiredCulture As Integer
    Public Property RequiredCulture As Integer
        Get
            Return _RequiredCulture
        End Get
        Set(ByVal value As Integer)
            _RequiredCulture = value
        End Set
    End Property
    '32 bytes after this = deducts reputation
    Private _DeductsRep As Boolean
    Public Property DeductsRep As Boolean
        Get
            Return _DeductsRep
        End Get
        Set(ByVal value As Boolean)
            _DeductsRep = value
        End Set
    End Property
    '[Required tasks complete]
    '25 bytes after this
    '1 Int: Required Task count
    Public RequiredTaskCount As Integer

    'Could also be a limit, so it would go to 9 at the moment.
    '1 Int: Required task 1
    Private _RequiredTask1 As Integer
    Public Property RequiredTask1 As Integer
        Get
            Return _RequiredTask1
        End Get
        Set(ByVal value As Integer)
            _RequiredTask1 = value
        End Set
    End Property
    Private _RequiredTask1Count As Integer
    Public Property RequiredTask1Count As Integer
        Get
            Return _RequiredTask1Count
        End Get
        Set(ByVal value As Integer)
            _RequiredTask1Count = value
        End Set
    End Property
    '1 Int: Required task 2
    Private _RequiredTask2 As Integer
    Public Property RequiredTask2 As Integer
        Get
            Return _RequiredTask2
        End Get
        Set(ByVal value As Integer)
            _RequiredTask2 = value
        End Set
    End Property
    Private _RequiredTask2Count As Integer
    Public Property RequiredTask2Count As Integer
        Get
            Return _RequiredTask2Count
        End Get
        Set(ByVal value As Integer)
            _RequiredTask2Count = value
        End Set
    End Property
    '1 Int: Required task 3
    Private _RequiredTask3 As Integer
    Public Property RequiredTask3 As Integer
        Get
            Return _RequiredTask3
        End Get
        Set(ByVal value As Integer)
            _RequiredTask3 = value
        End Set
    End Property
    Private _RequiredTask3Count As Integer
    Public Property RequiredTask3Count As Integer
        Get
            Return _RequiredTask3Count
        End Get
        Set(ByVal value As Integer)
            _RequiredTask3Count = value
        End Set
    End Property
    '1 Int: Required task 4
    Private _RequiredTask4 As Integer
    Public Property RequiredTask4 As Integer
        Get
            Return _RequiredTask4
        End Get
        Set(ByVal value As Integer)
            _RequiredTask4 = value
        End Set
    End Property
    Private _RequiredTask4Count As Integer
    Public Property RequiredTask4Count As Integer
        Get
            Return _RequiredTask4Count
        End Get
        Set(ByVal value As Integer)
            _RequiredTask4Count = value
        End Set
    End Property
    '1 Int: Required task 5
    Private _RequiredTask5 As Integer
    Public Property RequiredTask5 As Integer
        Get
            Return _RequiredTask5
        End Get
        Set(ByVal value As Integer)
            _RequiredTask5 = value
        End Set
    End Property
    Private _RequiredTask5Count As Integer
    Public Property RequiredTask5Count As Integer
        Get
            Return _RequiredTask5Count
        End Get
        Set(ByVal value As Integer)
            _RequiredTask5Count = value
        End Set
    End Property
    '1 Int: Required global task count
    Private _RequiredGlobalTaskCount As Integer
    Public Property RequiredGlobalTaskCount As Integer
        Get
            Return _RequiredGlobalTaskCount
        End Get
        Set(ByVal value As Integer)
            _RequiredGlobalTaskCount = value
        End Set
    End Property
    '1 Int: Global task requirement (taskID)
    Private _RequiredGlobalTaskID As Integer
    Public Property RequiredGlobalTaskID As Integer
        Get
            Return _RequiredGlobalTaskID
        End Get
        Set(ByVal value As Integer)
            _RequiredGlobalTaskID = value
        End Set
    End Property
    '5 bytes after this
    'Required Alliance level
    Private _RequiredAllianceLevel As Integer
    Public Property RequiredAllianceLevel As Integer
        Get
            Return _RequiredAllianceLevel
        End Get
        Set(ByVal value As Integer)
            _RequiredAllianceLevel = value
        End Set
    End Property
    '1 bytes after this
    ' Boolean: Required Alliance Marshal
    Private _RequiredAllianceMarshal As Boolean
    Public Property RequiredAllianceMarshal As Boolean
        Get
            Return _RequiredAllianceMarshal
        End Get
        Set(ByVal value As Boolean)
            _RequiredAllianceMarshal = value
        End Set
    End Property
    'Required gender
    Private _RequiredGender As Integer
    Public Property RequiredGender As Integer
        Get
            Return _RequiredGender
        End Get
        Set(ByVal value As Integer)
            _RequiredGender = value
        End Set
    End Property
    '[Required faction]
    '1 int: amount of factions you must be in
    Public RequiredFactionCount As Integer
    '8 x int: Faction required.
    Private _RequiredFactions As New List(Of Integer)
    Public Property RequiredFactions As List(Of Integer)
        Get
            Return _RequiredFactions
        End Get
        Set(ByVal value As List(Of Integer))
            _RequiredFactions = value
        End Set
    End Property
    '108 bytes after this <-- probably esri/fam/pet repute
    '[Required tasks complete]
    '1 int: Amount of tasks required undone(?)
    Public RequiredTasksUndoneCount As Integer
    '5 x int: Tasks that must be undone to be done
    Private _RequiredTasksUndone As New List(Of Integer)
    Public Property RequiredTasksUndone As List(Of Integer)
        Get
            Return _RequiredTasksUndone
        End Get
        Set(ByVal value As List(Of Integer))
            _RequiredTasksUndone = value
        End Set
    End Property
    '34 bytes after this
    'Required PK min
    Private _RequiredPKMin As Integer
    Public Property RequiredPKMin As Integer
        Get
            Return _RequiredPKMin
        End Get
        Set(ByVal value As Integer)
            _RequiredPKMin = value
        End Set
    End Property
    'Required PK max
    Private _RequiredPKMax As Integer
    Public Property RequiredPKMax As Integer
        Get
            Return _RequiredPKMax
        End Get
        Set(ByVal value As Integer)
            _RequiredPKMax = value
        End Set
    End Property
    'Required GM
    Private _RequiredGM As Boolean
    Public Property RequiredGM As Boolean
        Get
            Return _RequiredGM
        End Get
        Set(ByVal value As Boolean)
            _RequiredGM = value
        End Set
    End Property
    '29 bytes after this (Required "my job")
    '1 int after this
    'Number of groups in party
    Public RequiredPartyGroupCount As Integer
    '83 bytes after this (Required my clan)

    'Required clan chief
    Private _RequiredClanChief As Boolean
    Public Property RequiredClanChief As Boolean
        Get
            Return _RequiredClanChief
        End Get
        Set(ByVal value As Boolean)
            _RequiredClanChief = value
        End Set
    End Property
    'Required clan skill min lv.
    Private _RequiredClanSkillMinLV As Integer
    Public Property RequiredClanSkillMinLV As Integer
        Get
            Return _RequiredClanSkillMinLV
        End Get
        Set(ByVal value As Integer)
            _RequiredClanSkillMinLV = value
        End Set
    End Property
    'Required clan skill max lv.
    Private _RequiredClanSkillMaxLV As Integer
    Public Property RequiredClanSkillMaxLV As Integer
        Get
            Return _RequiredClanSkillMaxLV
        End Get
        Set(ByVal value As Integer)
            _RequiredClanSkillMaxLV = value
        End Set
    End Property
    'Required clan skill min prof.
    Private _RequiredClanSkillMinProf As Integer
    Public Property RequiredClanSkillMinProf As Integer
        Get
            Return _RequiredClanSkillMinProf
        End Get
        Set(ByVal value As Integer)
            _RequiredClanSkillMinProf = value
        End Set
    End Property
    'Required clan skill max prof.
    Private _RequiredClanSkillMaxProf As Integer
    Public Property RequiredClanSkillMaxProf As Integer
        Get
            Return _RequiredClanSkillMaxProf
        End Get
        Set(ByVal value As Integer)
            _RequiredClanSkillMaxProf = value
        End Set
    End Property
    'Required clan skillID
    Private _RequiredClanSkillID As Integer
    Public Property RequiredClanSkillID As Integer
        Get
            Return _RequiredClanSkillID
        End Get
        Set(ByVal value As Integer)
            _RequiredClanSkillID = value
        End Set
    End Property
    'Required clan glory map
    Private _RequiredClanGloryMap As Integer
    Public Property RequiredClanGloryMap As Integer
        Get
            Return _RequiredClanGloryMap
        End Get
        Set(ByVal value As Integer)
            _RequiredClanGloryMap = value
        End Set
    End Property
    'Required clan min glory (/255)
    Private _RequiredClanGloryMin As Integer
    Public Property RequiredClanGloryMin As Integer
        Get
            Return _RequiredClanGloryMin
        End Get
        Set(ByVal value As Integer)
            _RequiredClanGloryMin = value
        End Set
    End Property
    'Required clan max glory (/255)
    Private _RequiredClanGloryMax As Integer
    Public Property RequiredClanGloryMax As Integer
        Get
            Return _RequiredClanGloryMax
        End Get
        Set(ByVal value As Integer)
            _RequiredClanGloryMax = value
        End Set
    End Property
    '5 bytes after this
    'Required alliance power
    Private _RequiredAlliancePower As Integer
    Public Property RequiredAlliancePower As Integer
        Get
            Return _RequiredAlliancePower
        End Get
        Set(ByVal value As Integer)
            _RequiredAlliancePower = value
        End Set
    End Property
    '122 bytes after this
    '1 bytes after this
    'Clan shared task --> Also can be clan weird reps
    Private _ClanSharedTask As Boolean
    Public Property ClanSharedTask As Boolean
        Get
            Return _ClanSharedTask
        End Get
        Set(ByVal value As Boolean)
            _ClanSharedTask = value
        End Set
    End Property
    '67 bytes after this
    Private _TurnInType As Integer
    Public Property TurnInType As Integer
        Get
            Return _TurnInType
        End Get
        Set(ByVal value As Integer)
            _TurnInType = value
        End Set
    End Property
    '3 bytes after this (00 00 00)
    'Required chases count
    Public RequiredChasesCount As Integer
    '3 bytes after this (04, 03 00 00)
    Public RequiredGetItemCount As Integer

    '[Required reach point]
    '15 bytes after this (\.60,32;)
    Private _RequiredReachPoint As LocationSpan
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property RequiredReachPoint As LocationSpan
        Get
            Return _RequiredReachPoint
        End Get
        Set(ByVal value As LocationSpan)
            _RequiredReachPoint = value
        End Set
    End Property
    'Int: Required wait time
    Private _RequiredWaitTime As Integer
    Public Property RequiredWaitTime As Integer
        Get
            Return _RequiredWaitTime
        End Get
        Set(ByVal value As Integer)
            _RequiredWaitTime = value
        End Set
    End Property
    '18 bytes after this
    Private _ParentTask As Integer
    Public Property ParentTask As Integer
        Get
            Return _ParentTask
        End Get
        Set(ByVal value As Integer)
            _ParentTask = value
        End Set
    End Property
    Private _PreviousTask As Integer
    Public Property PreviousTask As Integer
        Get
            Return _PreviousTask
        End Get
        Set(ByVal value As Integer)
            _PreviousTask = value
        End Set
    End Property
    Private _NextTask As Integer
    Public Property NextTask As Integer
        Get
            Return _NextTask
        End Get
        Set(ByVal value As Integer)
            _NextTask = value
        End Set
    End Property
    'Int: first subtask ID
    Private _FirstSubTask As Integer
    Public Property FirstSubtask As Integer
        Get
            Return _FirstSubTask
        End Get
        Set(ByVal value As Integer)
            _FirstSubTask = value
        End Set
    End Property
    Private _AuthorText As String
    Public Property AuthorText As String
        Get
            Return _AuthorText
        End Get
        Set(ByVal value As String)
            _AuthorText = value
        End Set
    End Property
    '15 bytes after this
    '1 byte after this
    '107 bytes after this (Required stage) (some are -1)
    '1 Int: amount of date spans
    '[DateSpans]
    Private _DateSpans As New List(Of DateSpan)
    Public Property DateSpans As List(Of DateSpan)
        Get
            Return _DateSpans
        End Get
        Set(ByVal value As List(Of DateSpan))
            _DateSpans = value
        End Set
    End Property
    'x Bytes after this
    '1 Int: amount of required items
    '[RequiredItems]
    Private _RequiredItems As New List(Of Item)
    Public Property RequiredItems As List(Of Item)
        Get
            Return _RequiredItems
        End Get
        Set(ByVal value As List(Of Item))
            _RequiredItems = value
        End Set
    End Property
    'x Bytes after this
    '1 Int: amount of GIVEN items
    '1 Int: amount of GIVEN titles
    '[Given items]
    Private _GivenItems As New List(Of Item)
    Public Property GivenItems As List(Of Item)
        Get
            Return _GivenItems
        End Get
        Set(ByVal value As List(Of Item))
            _GivenItems = value
        End Set
    End Property
    '[Titles]
    '1 int: TitleID
    Private _RequiredTitles As New List(Of Integer)

    Public Property RequiredTitles As List(Of Integer)
        Get
            Return _RequiredTitles
        End Get
        Set(ByVal value As List(Of Integer))
            _RequiredTitles = value
        End Set
    End Property
    Private _PartyGroups As New List(Of PartyMembers)
    Public Property PartyGroups As List(Of PartyMembers)
        Get
            Return _PartyGroups
        End Get
        Set(ByVal value As List(Of PartyMembers))
            _PartyGroups = value
        End Set
    End Property
    '[Required chases]
    '67 bytes after this (Required multiple items. Unknown what it does, 24 items with only some showing.)
    Private _RequiredChases As New List(Of Chase)
    Public Property RequiredChases As List(Of Chase)
        Get
            Return _RequiredChases
        End Get
        Set(ByVal value As List(Of Chase))
            _RequiredChases = value
        End Set
    End Property
    Public RewardTimeFactors As New List(Of Single)
    Public RewardTimed As New List(Of Reward)
    Private _RewardSuccess As Reward
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property RewardSuccess As Reward
        Get
            Return _RewardSuccess
        End Get
        Set(ByVal value As Reward)
            _RewardSuccess = value
        End Set
    End Property
    Public DebugWeirdInfo As String
    Private _Conversation As Conversation
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property Conversation As Conversation
        Get
            Return _Conversation
        End Get
        Set(ByVal value As Conversation)
            _Conversation = value
        End Set
    End Property
    Private _RequiredGetItems As New List(Of Item)
    Public Property RequiredGetItems As List(Of Item)
        Get
            Return _RequiredGetItems
        End Get
        Set(ByVal value As List(Of Item))
            _RequiredGetItems = value
        End Set
    End Property
    Private _RewardFailure As Reward
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Property RewardFailure As Reward
        Get
            Return _RewardFailure
        End Get
        Set(ByVal value As Reward)
            _RewardFailure = value
        End Set
    End Property
    '0 bytes after this
    Public Subtasks As New List(Of Task)

    ''' <summary>
    ''' Reads one task record starting at br's current position and leaves br just past it, subtasks
    ''' included. Every read has to match the file's order and width: a wrong byte count in any skip
    ''' loop shifts every later field, the counted lists at the end and every sibling record after
    ''' this one. ver is passed unchanged to each nested reader.
    ''' </summary>
    Public Sub New(ByRef br As BinaryReader, ver As Integer)
        ID = br.ReadInt32()
        ' ReadChars counts characters, not bytes, so the number of bytes consumed depends on the
        ' reader's encoding. Any padding characters, nulls included, stay in Name.
        Name = New String(br.ReadChars(30))
        AuthorMode = br.ReadBoolean()

        '4 bytes (00 x4)
        For i = 1 To 4
            UnknownByte.Add(br.ReadByte)
        Next
        Type = br.ReadInt32()
        TimeLimit = br.ReadInt32()
        '1 byte: Unknown
        UnknownByte.Add(br.ReadByte)
        '1 int: amount of DateSpans
        DateSpanCount = br.ReadInt32()
        '24 bytes (00x24)       <-- First 24 first unknown bytes
        For i = 1 To 24
            UnknownByte.Add(br.ReadByte)
        Next
        RepeatInterval = br.ReadInt32()
        '3 bytes (00x02 00 00)
        For i = 0 To 2
            ' The flag block is 24 one-byte booleans: 3 unknown, ParentTaskFail through
            ' FailOnDeath, ClanSharedTask, 13 unknown, then WholeMapTrigger. UnknownFlags indices
            ' 0 to 15 are filled from it.
            UnknownFlags(i) = br.ReadBoolean()
        Next
        ParentTaskFail = br.ReadBoolean
        ParentTaskSuccess = br.ReadBoolean
        CanGiveUp = br.ReadBoolean()
        Repeatable = br.ReadBoolean()
        RepeatableAfterFailure = br.ReadBoolean()
        FailOnDeath = br.ReadBoolean()
        ClanSharedTask = br.ReadBoolean()
        For i = 3 To 15
            UnknownFlags(i) = br.ReadBoolean()
        Next
        WholeMapTrigger = br.ReadBoolean()
        TaskTriggerLocation = New LocationSpan(br, ver, False)
        '1 byte (=0): TaskTeleport Enabled
        UnknownByte.Add(br.ReadByte)
        TeleportLocation = New Location(br, ver)
        '1 int: AI Trigger
        AITrigger = br.ReadInt32()
        AutoTrigger = br.ReadBoolean()
        '9 bytes (02 01 40 01 00 01 00 00 00 00)
        For i = 1 To 9
            UnknownByte.Add(br.ReadByte)
        Next
        TaskNPC = br.ReadInt32
        '1 int: RewardNPC
        RewardNPC = br.ReadInt32
        '2 bytes after this (00)
        '1 int after this (dialoguetext) (default is -1)
        '8 bytes after this (float spans 0,0) (
        '1 byte after this (default 40 = on)
        '1 byte after this (default is 01)
        '1 byte after this (default is 01)
        '2 bytes after this (00)
        'MY FIND
        '1 int: Can cast every X hours (Default 24)
        '1 bytes (01)
        '1 byte after this (50 = show time before doing again; 40 = Don't)
        '1 bytes after this (Appears to be color on complete: default is 00)
        '1 Bytes (00)
        '1 byte after this (04 For pet, 02 For my, 00 For alliance job)
        '1 int after this (ong's Job)
        For i = 1 To 15
            UnknownByte.Add(br.ReadByte)
        Next
        MaxRepeatCount = br.ReadInt32
        '33 + numberto5 bytes after this
        '5 bytes (01 54 02 3D 35)
        '4 bytes (36 35 00 00 00 00)
        For i = 1 To 33
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredStayInArea = New LocationSpan(br, ver, False)

        For i = 1 To 13
            UnknownByte.Add(br.ReadByte)
        Next
        ' This count is used only much later, where it sets how many 9-byte entries follow the
        ' fixed part; for example, 3 means 27 bytes. It is not stored on the task.
        Dim amountOfUnknown5 = br.ReadInt32
        For i = 1 To 32
            UnknownByte.Add(br.ReadByte)
        Next
        LevelMin = br.ReadInt32()
        LevelMax = br.ReadInt32()

        ' This 4-byte value is read only to move the stream forward and is not kept.
        br.ReadInt32()
        '5 bytes after this
        For i = 1 To 5
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredItemCount = br.ReadInt32
        '5 bytes after this (04 00 00 00 00) <-- Changes to 06 when dates and 16 rewads are applied?? (Icon info)
        For i = 1 To 5
            UnknownByte.Add(br.ReadByte)
        Next
        GivenItemCount = br.ReadInt32
        '16 bytes after this
        For i = 1 To 16
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredTitleCount = br.ReadInt32
        RequiredMoney = br.ReadInt32
        '1 byte = chestuse
        UnknownByte.Add(br.ReadByte)
        'Required charity required
        RequiredCharity = br.ReadInt32
        '1 byte after this (Union count)
        '1 byte after this (Mine count)
        UnknownByte.Add(br.ReadByte)
        UnknownByte.Add(br.ReadByte)
        RequiredAllianceRep = br.ReadInt32
        RequiredClanContrib = br.ReadInt32
        '6 bytes after this
        For i = 1 To 6
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredCourage = br.ReadInt32
        '10 bytes after this
        For i = 1 To 10
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredModoHonor = br.ReadInt32
        RequiredJadeonHonor = br.ReadInt32
        RequiredSkysongHonor = br.ReadInt32
        RequiredVimHonor = br.ReadInt32
        RequiredLupinHonor = br.ReadInt32
        RequiredPiety = br.ReadInt32
        RequiredRomance = br.ReadInt32
        RequiredCulture = br.ReadInt32
        '32 bytes after this
        For i = 1 To 32
            UnknownByte.Add(br.ReadByte)
        Next
        DeductsRep = br.ReadBoolean
        '26 bytes after this (01 00 00 00 ff ff ff ff 00 00 00 00 00 00 00 00 00 00 00 00 01 00 00 00 70 00) (last one empty: subtask selection mode);Plus, 3 bytes (00 00 00) required npc
        For i = 1 To 25
            UnknownByte.Add(br.ReadByte)
        Next
        '1 Int: Required task count
        RequiredTaskCount = br.ReadInt32
        '1 Int: Required task 1
        RequiredTask1 = br.ReadInt32
        ' Each required-task slot is a 4-byte ID followed by a 2-byte count, 6 bytes per slot and
        ' 30 bytes for all five, whatever RequiredTaskCount holds.
        RequiredTask1Count = br.ReadInt16
        '1 Int: Required task 2
        RequiredTask2 = br.ReadInt32
        RequiredTask2Count = br.ReadInt16
        '1 Int: Required task 3
        RequiredTask3 = br.ReadInt32
        RequiredTask3Count = br.ReadInt16
        '1 Int: Required task 4
        RequiredTask4 = br.ReadInt32
        RequiredTask4Count = br.ReadInt16
        '1 Int: Required task 5
        RequiredTask5 = br.ReadInt32
        RequiredTask5Count = br.ReadInt16
        '1 Int: Required global task count
        RequiredGlobalTaskCount = br.ReadInt32
        '1 Int: Global task requirement
        RequiredGlobalTaskID = br.ReadInt32
        '5 bytes after this
        For i = 1 To 5
            UnknownByte.Add(br.ReadByte)
        Next
        'Required Alliance level
        RequiredAllianceLevel = br.ReadInt32
        '1 bytes after this 
        UnknownByte.Add(br.ReadByte)
        '1 bytes after this ---  = Required alliance marshal
        RequiredAllianceMarshal = br.ReadBoolean
        'Required gender
        RequiredGender = br.ReadInt32
        '1 bytes after this = Job-required Faction
        UnknownByte.Add(br.ReadByte)
        '1 int: amount of factions you must be in
        RequiredFactionCount = br.ReadInt32
        '8 x int: Faction required.
        For i = 1 To 8
            ' All 8 faction slots are read whatever RequiredFactionCount holds, 32 bytes in all,
            ' so after construction the list has exactly 8 entries.
            RequiredFactions.Add(br.ReadInt32)
        Next
        '108 bytes after this <-- probably esri/fam/pet repute
        For i = 1 To 107
            UnknownByte.Add(br.ReadByte)
        Next
        '1 int: Amount of tasks required undone(?)
        RequiredTasksUndoneCount = br.ReadInt32
        '5 x int: Tasks that must be undone to be done
        For i = 1 To 5
            ' Five slots are always read, 20 bytes, so RequiredTasksUndone ends with exactly 5
            ' entries regardless of RequiredTasksUndoneCount.
            RequiredTasksUndone.Add(br.ReadInt32)
        Next
        '34 bytes after this
        For i = 1 To 33
            UnknownByte.Add(br.ReadByte)
        Next
        'Required PK min
        RequiredPKMin = br.ReadInt32
        'Required PK max
        RequiredPKMax = br.ReadInt32
        'Required GM
        RequiredGM = br.ReadBoolean
        '29 bytes after this
        For i = 1 To 28
            UnknownByte.Add(br.ReadByte)
        Next
        '1 int after this
        '1 int: Number of groups in party
        RequiredPartyGroupCount = br.ReadInt32
        '83 bytes after this
        For i = 1 To 82
            UnknownByte.Add(br.ReadByte)
        Next
        '1 bool: Required clan chief
        RequiredClanChief = br.ReadBoolean
        '5 int: Required clan skill max lv.
        RequiredClanSkillMinLV = br.ReadInt32
        RequiredClanSkillMaxLV = br.ReadInt32
        '5 int: Required clan skill min prof.
        RequiredClanSkillMinProf = br.ReadInt32
        RequiredClanSkillMaxProf = br.ReadInt32
        '1 Int: Required clan skillID
        RequiredClanSkillID = br.ReadInt32
        '1 Int: Required clan glory map
        RequiredClanGloryMap = br.ReadInt32
        '1 Int: Required clan min glory (/255)
        RequiredClanGloryMin = br.ReadInt32
        '1 Int: Required clan max glory (/255)
        RequiredClanGloryMax = br.ReadInt32
        '5 bytes after this = Required 3 bytes after this --- Alliance power (last not required)
        For i = 1 To 5
            UnknownByte.Add(br.ReadByte)
        Next
        RequiredAlliancePower = br.ReadInt32
        '122 bytes after this
        For i = 1 To 122
            UnknownByte.Add(br.ReadByte)
        Next
        '1 bytes after this
        'Clan shared task --> Also can be clan weird reps
        Dim ClanShared = br.ReadBoolean
        '67 bytes after this
        For i = 1 To 68
            UnknownByte.Add(br.ReadByte)
        Next
        TurnInType = br.ReadInt32
        '3 bytes after this (00 00 00)
        For i = 1 To 4
            UnknownByte.Add(br.ReadByte)
        Next
        'Required chases count
        RequiredChasesCount = br.ReadInt32
        '3 bytes after this (04, 03 00 00)
        For i = 1 To 4
            UnknownByte.Add(br.ReadByte)
        Next
        ' This count sizes the last counted list, which is read after the chases and just before
        ' RewardSuccess.
        RequiredGetItemCount = br.ReadInt32

        '24 bytes after this
        For i = 1 To 24
            UnknownByte.Add(br.ReadByte)
        Next
        '15 bytes after this (\.60,32;)
        RequiredReachPoint = New LocationSpan(br, ver, True)
        'Int: Required wait time
        RequiredWaitTime = br.ReadInt32

        '19 bytes after this
        For i = 1 To 19
            UnknownByte.Add(br.ReadByte)
        Next
        ' IsEnd is kept only locally. When set, another 15 bytes follow FirstSubtask, after the
        ' ClanShared block if both are present.
        Dim IsEnd = br.ReadBoolean
        '108 bytes after this <-- probably required stage. (main stage ren)
        For i = 1 To 108
            UnknownByte.Add(br.ReadByte)
        Next

        ' These four IDs are consecutive 4-byte values, and they come before the optional
        ' ClanShared and IsEnd blocks, not after them.
        ParentTask = br.ReadInt32
        PreviousTask = br.ReadInt32
        NextTask = br.ReadInt32
        FirstSubtask = br.ReadInt32
        'Data bytes
        If ClanShared Then
            For i = 1 To 15
                UnknownByte.Add(br.ReadByte)
            Next
        End If
        If IsEnd Then
            For i = 1 To 15
                UnknownByte.Add(br.ReadByte)
            Next
        End If
        If amountOfUnknown5 > 0 Then
            ' Each entry is 9 bytes and goes into UnknownByte; a count of zero or less reads none.
            For i = 1 To amountOfUnknown5
                For j = 1 To 9
                    UnknownByte.Add(br.ReadByte)
                Next
            Next
        End If
        ' The counted lists come in a fixed order: date spans, required items, titles, given
        ' items, party groups, chases, then items to get. Each count was read in the fixed part
        ' above. A count of zero or less reads nothing, and reordering these loops misaligns every
        ' list after the moved one.
        If DateSpanCount > 0 Then
            For i = 1 To DateSpanCount
                DateSpans.Add(New DateSpan(br, ver))
            Next
        End If
        If RequiredItemCount > 0 Then
            For i = 1 To RequiredItemCount
                RequiredItems.Add(New Item(br, ver))
            Next
        End If
        ' In the tail the titles come before the given items, although GivenItemCount is read
        ' before RequiredTitleCount in the fixed part.
        If RequiredTitleCount > 0 Then
            For i = 1 To RequiredTitleCount
                ' Each title ID is 2 bytes (Int16), widened to Integer in the list; 4 titles take
                ' 8 bytes.
                RequiredTitles.Add(br.ReadInt16)
            Next
        End If
        If GivenItemCount > 0 Then
            For i = 1 To GivenItemCount
                GivenItems.Add(New Item(br, ver))
            Next
        End If
        If RequiredPartyGroupCount > 0 Then
            For i = 1 To RequiredPartyGroupCount
                PartyGroups.Add(New PartyMembers(br, ver))
            Next
        End If
        If RequiredChasesCount > 0 Then
            For i = 1 To RequiredChasesCount
                RequiredChases.Add(New Chase(br, ver))
            Next
        End If


        If RequiredGetItemCount > 0 Then
            For i = 1 To RequiredGetItemCount
                RequiredGetItems.Add(New Item(br, ver))
            Next
        End If
        ' RewardSuccess follows directly after the last counted list, so every count above must be
        ' consumed in full first.
        RewardSuccess = New Reward(br, ver)
        ' These specific IDs carry extra bytes between the success and failure rewards: 123 for
        ' 12957, 122 for the rest of 12953 to 12959, and 123 for 13172 and for 14545. They must be
        ' consumed here, or RewardFailure starts at the wrong offset.
        If (ID >= 12953 And ID <= 12959) Then
            If ID = 12957 Then
                DebugWeirdInfo = ConvertFromGB2312(br.ReadBytes(123))
            Else
                DebugWeirdInfo = ConvertFromGB2312(br.ReadBytes(122))
            End If
        End If
        If ID = 13172 Then
            DebugWeirdInfo = ConvertFromGB2312(br.ReadBytes(123))
        End If
        If ID = 14545 Then
            DebugWeirdInfo = ConvertFromGB2312(br.ReadBytes(123))
        End If
        RewardFailure = New Reward(br, ver)

        ' Record 13025 carries 115 extra bytes after the failure reward, and they must be skipped
        ' before the fixed 104-byte block.
        If ID = 13025 Then
            DebugWeirdInfo = ConvertFromGB2312(br.ReadBytes(115))
        End If

        ' These 104 bytes are read and dropped. They are not appended to UnknownByte, so they are
        ' not kept with the task.
        br.ReadBytes(104)

        ' The timed-reward section starts with a count, followed by five 4-byte factors (20
        ' bytes).
        Dim amountOfTimed = br.ReadInt32
        For index = 0 To 4
            RewardTimeFactors.Add(br.ReadSingle)
        Next

        For index = 1 To amountOfTimed
            RewardTimed.Add(New Reward(br, ver))
        Next

        ' Another 24 bytes are dropped, not kept in UnknownByte, before the conversation block.
        br.ReadBytes(24)
        ' The conversation sits between the rewards and the subtask count. It has to consume
        ' exactly its own bytes for the subtask count to line up.
        Conversation = New Conversation(br, ver)

        '[Subtasks]
        '2 Ints: SubtaskID
        Dim subtaskAmount = br.ReadInt32()
        If subtaskAmount > 0 Then

            For i = 1 To subtaskAmount
                ' Each subtask is read recursively on the same reader. A subtask and all of its
                ' own subtasks are consumed before the next sibling starts, and a count of zero or
                ' less reads nothing more.
                Subtasks.Add(New Task(br, ver))
            Next
        End If

    End Sub


End Class
End Namespace
