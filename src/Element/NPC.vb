' Holds one NPC record: text fields, integer IDs tied by editor attributes to other element lists,
' two flag words, and many integers plus a float with no named meaning, kept in UnknownIntegers
' and UnknownFloats in the order they are read. Read fills these from the ElementFile's
' BinaryReader, adding extra integers when Version is 123 or 130 and above. Write must emit the
' same sequence call for call, tracking how those extra integers shift the list indices with an
' offset. Clone copies the fields into a new element in the same list, and Export writes them as
' XML.
Imports System.ComponentModel

Namespace Element
Class NPC
    Inherits Element

    Private _Title As String
    Private _Greeting As String
    Private _NPCDialog As Integer
    Private _Shop As Integer
    Private _TaskStartMap As Integer
    Private _TaskEndMap As Integer
    Private _Skylord As Integer
    Private _Stash As Integer
    Private _ResetService As Integer
    Private _Exchange As Integer
    Private _Crafting As Integer

    Sub New(ByRef ElementFile As ElementFile) 'Constructor
        MyBase.New(ElementFile)
        _ListType = ListType.NPC
    End Sub

    'Element specific functions

    Public Property Title As String
        Set(value As String)
            ' Every assignment, including those from Read and Clone, goes through FixString, so
            ' the stored Title is FixString's result rather than the raw text.
            _Title = FixString(value)
        End Set
        Get
            Return _Title
        End Get
    End Property
    Public Unknown As Single 'Unknown Float
    ''' <summary>
    ''' The EnumEditor attribute edits Side in the property grid; Read assigns it straight from a
    ''' raw Int32.
    ''' </summary>
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property Side As Sides
    Public Property PathID As Integer
    Public Property ProfilePathID As Integer
    Public Property Greeting As String
        Set(value As String)
            _Greeting = FixString(value)
        End Set
        Get
            Return _Greeting
        End Get
    End Property

    ''' <summary>
    ''' ListValidateEditor together with ListValidate(ListType.NPCDialog) links this ID to the
    ''' NPCDialog list in the editor; the setter itself stores any Integer without a check.
    ''' </summary>
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.NPCDialog)> _
    Public Property NPCDialog As Integer
        Set(value As Integer)
            _NPCDialog = value
        End Set
        Get
            Return _NPCDialog
        End Get
    End Property

    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.Shop)> _
    Public Property Shop As Integer
        Set(value As Integer)
            _Shop = value
        End Set
        Get
            Return _Shop
        End Get
    End Property

    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.TaskStartMap)> _
    Public Property TaskStartMap As Integer
        Set(value As Integer)
            _TaskStartMap = value
        End Set
        Get
            Return _TaskStartMap
        End Get
    End Property
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.TaskEndMap)> _
    Public Property TaskEndMap As Integer
        Set(value As Integer)
            _TaskEndMap = value
        End Set
        Get
            Return _TaskEndMap
        End Get
    End Property

    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.Skylord)> _
    Public Property Skylord As Integer
        Set(value As Integer)
            _Skylord = value
        End Set
        Get
            Return _Skylord
        End Get
    End Property

    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.Stash)> _
    Public Property Stash As Integer
        Set(value As Integer)
            _Stash = value
        End Set
        Get
            Return _Stash
        End Get
    End Property

    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.ResetService)> _
    Public Property ResetService As Integer
        Set(value As Integer)
            _ResetService = value
        End Set
        Get
            Return _ResetService
        End Get
    End Property
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.Exchange)> _
    Public Property Exchange As Integer
        Set(value As Integer)
            _Exchange = value
        End Set
        Get
            Return _Exchange
        End Get
    End Property

    ''' <summary>
    ''' Crafting is linked to the NPCCrafting list, not to a list named Crafting.
    ''' </summary>
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor)), _
     UITypeEditor.ListValidate(ListType.NPCCrafting)> _
    Public Property Crafting As Integer
        Set(value As Integer)
            _Crafting = value
        End Set
        Get
            Return _Crafting
        End Get
    End Property

    ''' <summary>
    ''' Each member is one bit of the 32-bit SpecialMode1 word, so a value can combine several, e.g.
    ''' Read_Mail Or Auction_House = &amp;H40 Or &amp;H80 = &amp;HC0; the UnknownN members are named
    ''' by their decimal bit value, e.g. Unknown512 = &amp;H200.
    ''' </summary>
    <Flags> Public Enum ModeFlags1 As UInteger
        Train_Mount = &H1UI
        Intraserver_PVP_Register = &H2UI
        Lock_and_Unlock = &H4UI
        Unknown8 = &H8UI
        Clan_and_Alliance = &H10UI
        Repair_and_Demolish = &H20UI
        Read_Mail = &H40UI
        Auction_House = &H80UI
        Get_Double_Bonus = &H100UI
        Unknown512 = &H200UI
        Unknown1024 = &H400UI
        Unknown2048 = &H800UI
        Leave_Adventure = &H1000UI
        Jaden_Trade = &H2000UI
        Leave_Clan = &H4000UI
        Esper_Mystic = &H8000UI
        Siege_Info = &H10000UI
        Siege_Teleport = &H20000UI
        Siege_Construction = &H40000UI
        Tame_Pet = &H80000UI
        Release_Pet = &H100000UI
        Train_Pet = &H200000UI
        Rename_Pet = &H400000UI
        Bloodbond = &H800000UI
        Embed_Seal = &H1000000UI
        Remove_Seal = &H2000000UI
        Restore_Soul = &H4000000UI
        Decompose_Gear = &H8000000UI
        Battleground_Register = &H10000000UI
        Chu_Han_Battleground = &H20000000UI
        Martial_Arena = &H40000000UI
        ''' <summary>
        ''' The top bit, &amp;H80000000UI = 2147483648, is larger than Integer's maximum, which is
        ''' why the enum's base type is UInteger.
        ''' </summary>
        Induction_Agent = &H80000000UI
    End Enum
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property SpecialMode1 As ModeFlags1
    ''' <summary>
    ''' Only the low four bits have names; since the base type is UInteger, other bits of the word
    ''' can still be held in a value.
    ''' </summary>
    <Flags> Public Enum ModeFlags2 As UInteger
        Makeover = &H1UI
        Fortify_Pet_Gear = &H2UI
        Unknown4 = &H4UI
        Unknown8 = &H8UI
    End Enum
    <Editor(GetType(UITypeEditor.EnumEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property SpecialMode2 As ModeFlags2
    ''' <summary>
    ''' Plain Integers with no flag names, read and written as signed 32-bit values.
    ''' </summary>
    Public Property SpecialMode3 As Integer
    Public Property SpecialMode4 As Integer
    Public Property SpecialMode5 As Integer

    'Base functions

    Friend Overrides Function Clone() As Element
        Dim NewElement As New NPC(Me.ElementFile)
        'Add Values
        NewElement.ID = Me.ID
        NewElement.Name = Me.Name
        NewElement.Title = Me.Title
        NewElement.Side = Me.Side
        NewElement.PathID = Me.PathID
        NewElement.ProfilePathID = Me.ProfilePathID
        NewElement.Greeting = Me.Greeting
        NewElement.NPCDialog = Me.NPCDialog
        NewElement.Shop = Me.Shop
        NewElement.TaskEndMap = Me.TaskEndMap
        NewElement.TaskStartMap = Me.TaskStartMap
        NewElement.Skylord = Me.Skylord
        NewElement.Stash = Me.Stash
        NewElement.ResetService = Me.ResetService
        NewElement.Exchange = Me.Exchange
        NewElement.Crafting = Me.Crafting
        NewElement.SpecialMode1 = Me.SpecialMode1
        NewElement.SpecialMode2 = Me.SpecialMode2
        NewElement.SpecialMode3 = Me.SpecialMode3
        NewElement.SpecialMode4 = Me.SpecialMode4
        NewElement.SpecialMode5 = Me.SpecialMode5
        ' The lists are copied into new List instances, so editing the clone's unknown values
        ' leaves this element's lists unchanged.
        NewElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        NewElement.UnknownFloats = New List(Of Single)(Me.UnknownFloats)
        'Add to list
        Me.ElementList.Add(NewElement)
        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            ' The NPC element carries the ver attribute first; each value below is converted to
            ' text implicitly by WriteElementString's String parameter.
            .WriteStartElement("NPC") ' Start Element
            .WriteAttributeString("ver", Version)

            'Attributes

            .WriteElementString("ID", ID)
            .WriteElementString("Name", Name)
            .WriteElementString("Title", Title)
            .WriteElementString("Side", Side)
            .WriteElementString("PathID", PathID)
            .WriteElementString("ProfilePathID", ProfilePathID)
            .WriteElementString("Greeting", Greeting)
            .WriteElementString("NPCDialog", NPCDialog)
            .WriteElementString("Shop", Shop)
            .WriteElementString("TaskStartMap", TaskStartMap)
            .WriteElementString("TaskEndMap", TaskEndMap)
            .WriteElementString("Skylord", Skylord)
            .WriteElementString("Stash", Stash)
            .WriteElementString("ResetService", ResetService)
            .WriteElementString("Exchance", Exchange)
            .WriteElementString("Crafting", Crafting)
            .WriteElementString("SpecialMode1", SpecialMode1)
            .WriteElementString("SpecialMode2", SpecialMode2)
            .WriteElementString("SpecialMode3", SpecialMode3)
            .WriteElementString("SpecialMode4", SpecialMode4)
            .WriteElementString("SpecialMode5", SpecialMode5)

            'Unknown Integers
            .WriteStartElement("UnknownIntegers")
            ' Children are numbered from 1, so list index a - 1 becomes Integer<a>; at Version 130
            ' or later the 27 integers Read collects become Integer1 to Integer27.
            For a = 1 To UnknownIntegers.Count
                .WriteElementString("Integer" & a, UnknownIntegers(a - 1))
            Next
            .WriteEndElement()
            'Unknown Floats
            .WriteStartElement("UnknownFloats")
            ' Read adds exactly one float per record, so this single child covers what Read
            ' stores.
            .WriteElementString("Float1", UnknownFloats(0))
            .WriteEndElement()

            .WriteEndElement()
        End With
    End Sub
    Friend Overrides Sub Import()

    End Sub
    ''' <summary>
    ''' The order of reads here is the record layout; the list index of each unknown integer follows
    ''' from the order of the Add calls, which is what Write relies on.
    ''' </summary>
    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32()
            ' Strings are fixed-width character blocks: 32 for Name, 16 for Title and 256 for
            ' Greeting, matching the widths Write passes to WriteString.
            Me.Name = New String(.ReadChars(32))
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.Title = New String(.ReadChars(16))
            Me.UnknownFloats.Add(.ReadSingle())
            ' Side takes the raw Int32 through an implicit conversion to the Sides enum.
            Me.Side = .ReadInt32()

            Me.PathID = .ReadInt32()
            Me.ProfilePathID = .ReadInt32()
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.Greeting = New String(.ReadChars(256))

            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())

            ' At Version 123 or later this integer lands at index 6 and pushes every later unknown
            ' integer up by one position in the list.
            If Me.Version >= 123 Then Me.UnknownIntegers.Add(.ReadInt32()) 'Unknown Integer

            Me.NPCDialog = .ReadInt32()
            Me.Shop = .ReadInt32()
            ' These are indices 6 and 7 below Version 123, and 7 and 8 from 123 on.
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.TaskStartMap = .ReadInt32()
            Me.TaskEndMap = .ReadInt32()
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.Skylord = .ReadInt32()
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.Stash = .ReadInt32()
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.ResetService = .ReadInt32()
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.Exchange = .ReadInt32()
            Me.Crafting = .ReadInt32()
            ' Present only at Version 130 or later, where it is stored at index 17.
            If Me.Version >= 130 Then Me.UnknownIntegers.Add(.ReadInt32())

            ' The first two flag fields are read unsigned to match the UInteger enums; the other
            ' three are Integer properties, read signed so a set top bit fits.
            Me.SpecialMode1 = .ReadUInt32()
            Me.SpecialMode2 = .ReadUInt32()
            Me.SpecialMode3 = .ReadInt32()
            Me.SpecialMode4 = .ReadInt32()
            Me.SpecialMode5 = .ReadInt32()

            'Unknown Integers
            Me.UnknownIntegers.Add(.ReadInt32())
            Me.UnknownIntegers.Add(.ReadInt32())

            ' The tail block is six integers from the file, then a seventh that is read at Version
            ' 130 or later, or a 0 added without reading below that.
            If Me.Version >= 123 Then
                'Version 1.23 Adds 7 new integers
                For i = 1 To 6
                    Me.UnknownIntegers.Add(.ReadInt32())
                Next
                If Me.Version >= 130 Then
                    Me.UnknownIntegers.Add(.ReadInt32())
                Else
                    ' This filler is the last list entry, at index 25 for Versions 123 to 129.
                    Me.UnknownIntegers.Add(0)
                End If
            End If
        End With
    End Sub
    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            ' _position keeps the stream offset where this record starts, taken before any of its
            ' bytes are written.
            Me._position = .BaseStream.Position ' LEGACY - Temporary
            .Write(ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Name)
            ' Unknown integers are written back by index in the order Read added them; index 0
            ' sits between Name and Title.
            .Write(UnknownIntegers(0))
            WriteString(Me.ElementFile.BinaryWriter, 16, Title)
            .Write(UnknownFloats.Item(0))
            .Write(Side)
            .Write(PathID)
            .Write(ProfilePathID)
            .Write(UnknownIntegers(1))
            WriteString(Me.ElementFile.BinaryWriter, 256, Greeting)

            .Write(UnknownIntegers(2))
            .Write(UnknownIntegers(3))
            .Write(UnknownIntegers(4))
            .Write(UnknownIntegers(5))

            ' Integers that newer versions add shift the indices of the later ones by o.
            Dim o As Integer = 0
            ' The colon puts o = 1 inside the single-line If, so o changes only when Version is at
            ' least 123.
            If Version >= 123 Then .Write(UnknownIntegers(6)) : o = 1
            .Write(Me.NPCDialog)
            .Write(Me.Shop)
            .Write(UnknownIntegers(6 + o))
            .Write(UnknownIntegers(7 + o))
            .Write(Me.TaskStartMap)
            .Write(Me.TaskEndMap)
            .Write(UnknownIntegers(8 + o))
            .Write(UnknownIntegers(9 + o))
            .Write(Me.Skylord)
            .Write(UnknownIntegers(10 + o))
            .Write(Me.Stash)
            .Write(UnknownIntegers(11 + o))
            .Write(Me.ResetService)
            .Write(UnknownIntegers(12 + o))
            .Write(UnknownIntegers(13 + o))
            .Write(UnknownIntegers(14 + o))
            .Write(UnknownIntegers(15 + o))
            .Write(Me.Exchange)
            .Write(Me.Crafting)
            ' Same single-line If form: o reaches 2 only when both checks pass, e.g. at Version
            ' 130 this writes index 17 and later writes use indices 18 to 26.
            If Version >= 130 Then .Write(UnknownIntegers(16 + o)) : o += 1

            .Write(SpecialMode1)
            .Write(SpecialMode2)
            .Write(SpecialMode3)
            .Write(SpecialMode4)
            .Write(SpecialMode5)

            ' Below 123 these are indices 16 and 17, from 123 to 129 they are 17 and 18, and from
            ' 130 they are 18 and 19.
            .Write(UnknownIntegers(16 + o))
            .Write(UnknownIntegers(17 + o))
            ' Read adds a seventh tail integer below 130 without taking it from the file.
            If Version >= 123 Then
                ' With o = 1 (Versions 123 to 129) this writes indices 19 to 24, and with o = 2
                ' indices 20 to 25.
                For i As Integer = 18 To 23
                    .Write(UnknownIntegers(i + o))
                Next
                ' This is index 26 when Version is 130 or more, since o is 2 by then.
                If Version >= 130 Then .Write(UnknownIntegers(24 + o))
            End If
        End With
    End Sub
End Class
End Namespace
