' Defines the remedy and material records and their type and subtype lookup lists, plus auxiliary
' refine items, each as an Element bound to one shared ElementFile. Each class reads its record
' from the file's BinaryReader and writes it back to its BinaryWriter in a fixed field order.
' Export writes the same fields to the file's XmlWriter, sometimes in a different order and under
' different names. Remedy changes its binary and XML layout when Version is 137 or higher. Clone
' copies each field into a new instance on the same ElementFile and appends that copy to the
' element's list.
Namespace Element
''' <summary>
''' A lookup entry that holds only an ID and a 32-character name; the Type property on Remedy points
''' its editor at this list kind.
''' </summary>
Friend Class RemedyType
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        ' Tags the instance with its list kind. Remedy.Type names the same ListType value in its
        ' ListValidate attribute.
        _ListType = ListType.RemedyType
    End Sub

    ''' <summary>
    ''' Builds a copy on the same ElementFile and keeps the ID unchanged, so the original and the
    ''' clone share one ID until a caller changes it.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim e As New RemedyType(Me.ElementFile)
        e.ID = Me.ID
        e.Name = Me.Name
        ' Adding the clone to this element's list is a side effect of cloning, so callers get back
        ' an element that is already listed.
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes one XML element with the version as a "ver" attribute and ID and Name as child
    ''' elements, the same two fields the binary record holds.
    ''' </summary>
    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("RemedyType")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Name", Me.Name)

        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    ''' <summary>
    ''' Record layout: a 32-bit ID followed by 32 characters of name. Read and Write must keep this
    ''' order, or every record after this one is read out of step.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        ' ReadChars counts characters, not bytes, and the resulting string keeps every character
        ' read, including any trailing padding.
        Me.Name = New String(Reader.ReadChars(32))
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        ' Records the stream offset where this record begins, taken before any field is written.
        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        ' Passes 32, the same width Read uses for the name.
        Common.WriteString(Writer, 32, Me.Name)
    End Sub
End Class

''' <summary>
''' Has the same binary layout, clone and export as RemedyType; only the ListType tag and the XML
''' element name differ.
''' </summary>
Friend Class RemedySubtype
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.RemedySubtype
    End Sub

    Friend Overrides Function Clone() As Element
        Dim e As New RemedySubtype(Me.ElementFile)
        e.ID = Me.ID
        e.Name = Me.Name
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("RemedySubtype")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Name", Me.Name)

        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Common.WriteString(Writer, 32, Me.Name)
    End Sub
End Class

''' <summary>
''' An item record with remedy-specific fields. Its layout grows by four 32-bit vigor values when
''' Version is 137 or higher.
''' </summary>
Friend Class Remedy
    Inherits ElementItem


    ''' <summary>
    ''' Values 6 and 7 are the vigor behaviors, which the Behavior setter rejects below version 137.
    ''' Values 0 to 5 are accepted at any version.
    ''' </summary>
    Friend Enum RemedyBehavior As Integer
        HP_Battery = 0
        SP_Battery = 1
        HP_and_SP_Battery = 2
        HP_Potion = 3
        SP_Potion = 4
        HP_and_SP_Potion = 5
        Vigor_Battery = 6
        Vigor_Potion = 7
    End Enum

    Friend Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.Remedy
    End Sub

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The XML order differs from the binary one: Cooldown follows IconPathID directly, and the two
    ''' unknown integers come last inside their own wrapper element.
    ''' </summary>
    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("Remedy")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Type", Me.Type)
        Writer.WriteElementString("Subtype", Me.SubType)
        Writer.WriteElementString("Name", Me.Name)
        Writer.WriteElementString("DropPathID", Me.DropPathID)
        Writer.WriteElementString("IconPathID", Me.IconPathID)
        Writer.WriteElementString("Cooldown", Me.Cooldown)
        Writer.WriteElementString("RequiredLevel", Me.RequiredLevel)
        Writer.WriteElementString("Behavior", Me.Behavior)
        Writer.WriteElementString("Health1", Me.Health1)
        Writer.WriteElementString("Health2", Me.Health2)
        Writer.WriteElementString("Health3", Me.Health3)
        Writer.WriteElementString("Health4", Me.Health4)
        Writer.WriteElementString("Spirit1", Me.Spirit1)
        Writer.WriteElementString("Spirit2", Me.Spirit2)
        Writer.WriteElementString("Spirit3", Me.Spirit3)
        Writer.WriteElementString("Spirit4", Me.Spirit4)
        ' The vigor values are exported under the names God1 to God4, not under their property
        ' names, and only from version 137 upward, as in the binary record.
        If Me.Version >= 137 Then
            Writer.WriteElementString("God1", Me.Vigor1)
            Writer.WriteElementString("God2", Me.Vigor2)
            Writer.WriteElementString("God3", Me.Vigor3)
            Writer.WriteElementString("God4", Me.Vigor4)
        End If
        Writer.WriteElementString("SellPrice", Me.SellPrice)
        Writer.WriteElementString("BuyPrice", Me.BuyPrice)
        Writer.WriteElementString("StackAmount", Me.StackAmount)
        Writer.WriteElementString("TradeBehavior", Me.TradeBehavior)
        ' Child elements are numbered from 1, so index 0 becomes Integer1. An empty list produces
        ' an empty wrapper element.
        Writer.WriteStartElement("UnknownIntegers")

        For i As Integer = 1 To Me.UnknownIntegers.Count
            Writer.WriteElementString("Integer" & i, Me.UnknownIntegers(i - 1))
        Next

        Writer.WriteEndElement()
        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    ''' <summary>
    ''' With version below 137 the record is 22 Int32 values plus the 32-character name, which is 88
    ''' bytes plus the name. From version 137 it adds four vigor values, for 104 bytes plus the
    ''' name.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Type = Reader.ReadInt32()
        Me.SubType = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
        Me.DropPathID = Reader.ReadInt32()
        Me.IconPathID = Reader.ReadInt32()
        ' The two unknown values sit between IconPathID and Cooldown. Read appends them to the
        ' list, so each call adds two more entries, and Write emits only the first two.
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.Cooldown = Reader.ReadInt32()
        Me.RequiredLevel = Reader.ReadInt32()
        ' The value goes through the Behavior setter. Below version 137, a stored 6 or 7 shows the
        ' message box and leaves the previous behavior in place, and reading continues with the
        ' next field.
        Me.Behavior = Reader.ReadInt32()
        Me.Health1 = Reader.ReadInt32()
        Me.Health2 = Reader.ReadInt32()
        Me.Health3 = Reader.ReadInt32()
        Me.Health4 = Reader.ReadInt32()
        Me.Spirit1 = Reader.ReadInt32()
        Me.Spirit2 = Reader.ReadInt32()
        Me.Spirit3 = Reader.ReadInt32()
        Me.Spirit4 = Reader.ReadInt32()
        ' This condition must match the one in Write, or the two records disagree in length by 16
        ' bytes and every later field shifts.
        If Me.Version >= 137 Then
            Me.Vigor1 = Reader.ReadInt32()
            Me.Vigor2 = Reader.ReadInt32()
            Me.Vigor3 = Reader.ReadInt32()
            Me.Vigor4 = Reader.ReadInt32()
        End If
        Me.SellPrice = Reader.ReadInt32()
        Me.BuyPrice = Reader.ReadInt32()
        Me.StackAmount = Reader.ReadInt32()
        Me.TradeBehavior = Reader.ReadInt32()
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        ' Records where this record starts in the output stream.
        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Writer.Write(Me.Type)
        Writer.Write(Me.SubType)
        Common.WriteString(Writer, 32, Me.Name)
        Writer.Write(Me.DropPathID)
        Writer.Write(Me.IconPathID)
        ' Indexes 0 and 1 directly, so the list must already hold at least two entries. Read
        ' ensures this; otherwise the indexer throws ArgumentOutOfRangeException.
        Writer.Write(Me.UnknownIntegers(0))
        Writer.Write(Me.UnknownIntegers(1))
        Writer.Write(Me.Cooldown)
        Writer.Write(Me.RequiredLevel)
        Writer.Write(Me.Behavior)
        Writer.Write(Me.Health1)
        Writer.Write(Me.Health2)
        Writer.Write(Me.Health3)
        Writer.Write(Me.Health4)
        Writer.Write(Me.Spirit1)
        Writer.Write(Me.Spirit2)
        Writer.Write(Me.Spirit3)
        Writer.Write(Me.Spirit4)
        ' The vigor block is written only for version 137 and above, matching Read and Export.
        If Me.Version >= 137 Then
            Writer.Write(Me.Vigor1)
            Writer.Write(Me.Vigor2)
            Writer.Write(Me.Vigor3)
            Writer.Write(Me.Vigor4)
        End If
        Writer.Write(Me.SellPrice)
        Writer.Write(Me.BuyPrice)
        Writer.Write(Me.StackAmount)
        Writer.Write(Me.TradeBehavior)
    End Sub

    ''' <summary>
    ''' Copies each field through its property setter, so the Behavior and Vigor setters' version
    ''' checks apply to the clone's own Version.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim e As New Remedy(Me.ElementFile)
        e.ID = Me.ID
        e.Type = Me.Type
        e.SubType = Me.SubType
        e.Name = Me.Name
        e.DropPathID = Me.DropPathID
        e.IconPathID = Me.IconPathID
        e.Cooldown = Me.Cooldown
        e.RequiredLevel = Me.RequiredLevel
        e.Behavior = Me.Behavior
        e.Health1 = Me.Health1
        e.Health2 = Me.Health2
        e.Health3 = Me.Health3
        e.Health4 = Me.Health4
        e.Spirit1 = Me.Spirit1
        e.Spirit2 = Me.Spirit2
        e.Spirit3 = Me.Spirit3
        e.Spirit4 = Me.Spirit4
        ' Skips the vigor setters when the source is below version 137. Those setters would show a
        ' message box and discard the value at that version.
        If Me.Version >= 137 Then
            e.Vigor1 = Me.Vigor1
            e.Vigor2 = Me.Vigor2
            e.Vigor3 = Me.Vigor3
            e.Vigor4 = Me.Vigor4
        End If
        e.SellPrice = Me.SellPrice
        e.BuyPrice = Me.BuyPrice
        e.StackAmount = Me.StackAmount
        e.TradeBehavior = Me.TradeBehavior
        ' Copies the list into a new one, so changing the clone's unknown integers does not change
        ' the original's.
        e.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        ' The clone is appended to this element's list before it is returned.
        Me.ElementList.Add(e)
        Return e
    End Function

    Private _Type As Integer
    ''' <summary>
    ''' The editor attributes connect this value to the RemedyType list kind, so the property grid
    ''' edits it against that list. The field itself accepts any integer.
    ''' </summary>
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("This remedy's type.")> _
    <System.ComponentModel.Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.RemedyType)> _
    Public Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property

    Private _Subtype As Integer
    ''' <summary>
    ''' Tied to the RemedySubtype list in the same way as Type is tied to RemedyType.
    ''' </summary>
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("This remedy's subtype.")> _
    <System.ComponentModel.Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.RemedySubtype)> _
    Public Property SubType() As Integer
        Get
            Return _Subtype
        End Get
        Set(ByVal value As Integer)
            _Subtype = value
        End Set
    End Property

    Private _Cooldown As Integer
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Cooldown of this remedy (in milliseconds).")> _
    Public Property Cooldown() As Integer
        Get
            Return _Cooldown
        End Get
        Set(ByVal value As Integer)
            _Cooldown = value
        End Set
    End Property

    Private _RequiredLevel As Integer
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Level required to use this remedy.")> _
    Public Property RequiredLevel() As Integer
        Get
            Return _RequiredLevel
        End Get
        Set(ByVal value As Integer)
            _RequiredLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as the RemedyBehavior enum, but read and written as a 32-bit integer.
    ''' </summary>
    Private _Behavior As RemedyBehavior
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("The behavior of this remedy item.")> _
    Public Property Behavior() As RemedyBehavior
        Get
            Return _Behavior
        End Get
        Set(ByVal value As RemedyBehavior)
            ' The check is version below 137 and value above 5. For example, at version 136,
            ' setting Vigor_Potion (7) shows "Incorrect version." and keeps the old value, while
            ' HP_Potion (3) is stored.
            If Me.Version < 137 And value > 5 Then
                MsgBox("Incorrect version.")
                Exit Property
            End If
            _Behavior = value
        End Set
    End Property

    ''' <summary>
    ''' The four health values are stored, read, written and exported as separate integers in the
    ''' order 1 to 4. The code gives no further meaning to the index.
    ''' </summary>
    Private _Health1 As Integer
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of health to restore.")> _
    Public Property Health1() As Integer
        Get
            Return _Health1
        End Get
        Set(ByVal value As Integer)
            _Health1 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of health to restore.")> _
    Public Property Health2() As Integer
        Get
            Return _Health2
        End Get
        Set(ByVal value As Integer)
            _Health2 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of health to restore.")> _
    Public Property Health3() As Integer
        Get
            Return _Health3
        End Get
        Set(ByVal value As Integer)
            _Health3 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of health to restore.")> _
    Public Property Health4() As Integer
        Get
            Return _Health4
        End Get
        Set(ByVal value As Integer)
            _Health4 = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields for Health2 to Health4. In VB their position after the properties has no
    ''' effect.
    ''' </summary>
    Private _Health2 As Integer
    Private _Health3 As Integer
    Private _Health4 As Integer

    ''' <summary>
    ''' The four spirit values follow the health values in the binary record and are handled the
    ''' same way.
    ''' </summary>
    Private _Spirit1 As Integer
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of spirit to restore.")> _
    Public Property Spirit1() As Integer
        Get
            Return _Spirit1
        End Get
        Set(ByVal value As Integer)
            _Spirit1 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of spirit to restore.")> _
    Public Property Spirit2() As Integer
        Get
            Return _Spirit2
        End Get
        Set(ByVal value As Integer)
            _Spirit2 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of spirit to restore.")> _
    Public Property Spirit3() As Integer
        Get
            Return _Spirit3
        End Get
        Set(ByVal value As Integer)
            _Spirit3 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Amount of spirit to restore.")> _
    Public Property Spirit4() As Integer
        Get
            Return _Spirit4
        End Get
        Set(ByVal value As Integer)
            _Spirit4 = value
        End Set
    End Property

    Private _Spirit2 As Integer
    Private _Spirit3 As Integer
    Private _Spirit4 As Integer

    ''' <summary>
    ''' Each vigor setter refuses any value below version 137, so the field keeps its previous
    ''' value, which is 0 if it was never set. The getters carry no such check.
    ''' </summary>
    Private _Vigor1 As Integer
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Number of vigor points to restore (version >= 137).")> _
    Public Property Vigor1() As Integer
        Get
            Return _Vigor1
        End Get
        Set(ByVal value As Integer)
            ' At version 136, assigning 50 shows the message box and leaves the stored value
            ' unchanged. At version 137, the 50 is stored.
            If Me.Version < 137 Then
                MsgBox("Incorrect version.")
                Exit Property
            End If
            _Vigor1 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Number of vigor points to restore (version >= 137).")> _
    Public Property Vigor2() As Integer
        Get
            Return _Vigor2
        End Get
        Set(ByVal value As Integer)
            If Me.Version < 137 Then
                MsgBox("Incorrect version.")
                Exit Property
            End If
            _Vigor2 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Number of vigor points to restore (version >= 137).")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Vigor3() As Integer
        Get
            Return _Vigor3
        End Get
        Set(ByVal value As Integer)
            If Me.Version < 137 Then
                MsgBox("Incorrect version.")
                Exit Property
            End If
            _Vigor3 = value
        End Set
    End Property
    <System.ComponentModel.Category("Remedy Information")> _
    <System.ComponentModel.Description("Number of vigor points to restore (version >= 137).")> _
    Public Property Vigor4() As Integer
        Get
            Return _Vigor4
        End Get
        Set(ByVal value As Integer)
            If Me.Version < 137 Then
                MsgBox("Incorrect version.")
                Exit Property
            End If
            _Vigor4 = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields for Vigor2 to Vigor4.
    ''' </summary>
    Private _Vigor2 As Integer
    Private _Vigor3 As Integer
    Private _Vigor4 As Integer
End Class

''' <summary>
''' A lookup entry of an ID and a 32-character name; Material.Type points its editor at this list
''' kind.
''' </summary>
Friend Class MaterialType
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.MaterialType
    End Sub

    Friend Overrides Function Clone() As Element
        Dim e As New MaterialType(Me.ElementFile)
        e.ID = Me.ID
        e.Name = Me.Name
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("MaterialType")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Name", Me.Name)

        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Common.WriteString(Writer, 32, Me.Name)
    End Sub
End Class

''' <summary>
''' Shares the ID-plus-name layout with MaterialType and points Material.SubType's editor at this
''' list kind.
''' </summary>
Friend Class MaterialSubtype
    Inherits Element

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.MaterialSubtype
    End Sub

    Friend Overrides Function Clone() As Element
        Dim e As New MaterialSubtype(Me.ElementFile)
        e.ID = Me.ID
        e.Name = Me.Name
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("MaterialSubtype")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Name", Me.Name)

        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Common.WriteString(Writer, 32, Me.Name)
    End Sub
End Class

''' <summary>
''' An item record with no version-dependent fields. Its binary record is 13 Int32 values plus the
''' 32-character name, which is 52 bytes plus the name.
''' </summary>
Friend Class Material
    Inherits ElementItem

    Friend Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.Material
    End Sub

    ''' <summary>
    ''' Copies the fields into a new Material on the same ElementFile, keeping the same ID.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim e As New Material(Me.ElementFile)
        e.ID = Me.ID
        e.Type = Me.Type
        e.SubType = Me.SubType
        e.Name = Me.Name
        e.DropPathID = Me.DropPathID
        e.IconPathID = Me.IconPathID
        e.SellPrice = Me.SellPrice
        e.BuyPrice = Me.BuyPrice
        e.StackAmount = Me.StackAmount
        e.TradeBehavior = Me.TradeBehavior
        ' A new list is made here, so the clone does not share the original's list of unknown
        ' integers.
        e.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The export order puts StackAmount directly after BuyPrice; the binary record places the four
    ''' unknown integers between them.
    ''' </summary>
    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("Material")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Type", Me.Type)
        Writer.WriteElementString("Subtype", Me.SubType)
        Writer.WriteElementString("Name", Me.Name)
        Writer.WriteElementString("DropPathID", Me.DropPathID)
        Writer.WriteElementString("IconPathID", Me.IconPathID)
        Writer.WriteElementString("SellPrice", Me.SellPrice)
        Writer.WriteElementString("BuyPrice", Me.BuyPrice)
        Writer.WriteElementString("StackAmount", Me.StackAmount)
        Writer.WriteElementString("TradeBehavior", Me.TradeBehavior)
        Writer.WriteStartElement("UnknownIntegers")

        For i As Integer = 1 To Me.UnknownIntegers.Count
            Writer.WriteElementString("Integer" & i, Me.UnknownIntegers(i - 1))
        Next

        Writer.WriteEndElement()
        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    ''' <summary>
    ''' The four unknown values sit between BuyPrice and StackAmount, unlike in Remedy, where the
    ''' two unknown values follow IconPathID.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Type = Reader.ReadInt32()
        Me.SubType = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
        Me.DropPathID = Reader.ReadInt32()
        Me.IconPathID = Reader.ReadInt32()
        Me.SellPrice = Reader.ReadInt32()
        Me.BuyPrice = Reader.ReadInt32()
        ' Appends, so each Read adds four entries, and Write uses only indexes 0 to 3.
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.UnknownIntegers.Add(Reader.ReadInt32())
        Me.StackAmount = Reader.ReadInt32()
        Me.TradeBehavior = Reader.ReadInt32()
    End Sub

    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Writer.Write(Me.Type)
        Writer.Write(Me.SubType)
        Common.WriteString(Writer, 32, Me.Name)
        Writer.Write(Me.DropPathID)
        Writer.Write(Me.IconPathID)
        Writer.Write(Me.SellPrice)
        Writer.Write(Me.BuyPrice)
        ' Requires at least four entries in the list, which Read provides; fewer makes the indexer
        ' throw.
        Writer.Write(Me.UnknownIntegers(0))
        Writer.Write(Me.UnknownIntegers(1))
        Writer.Write(Me.UnknownIntegers(2))
        Writer.Write(Me.UnknownIntegers(3))
        Writer.Write(Me.StackAmount)
        Writer.Write(Me.TradeBehavior)
    End Sub

    ''' <summary>
    ''' The editor attributes link Type to the MaterialType list kind and SubType to
    ''' MaterialSubtype.
    ''' </summary>
    Private _Type As Integer
    <System.ComponentModel.Category("Material Information")> _
    <System.ComponentModel.Description("This material's type.")> _
    <System.ComponentModel.Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.MaterialType)> _
    Public Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property

    Private _Subtype As Integer
    <System.ComponentModel.Category("Material Information")> _
    <System.ComponentModel.Description("This material's subtype.")> _
    <System.ComponentModel.Editor(GetType(UITypeEditor.ListValidateEditor), GetType(Drawing.Design.UITypeEditor))> _
    <UITypeEditor.ListValidate(ListType.MaterialSubtype)> _
    Public Property SubType() As Integer
        Get
            Return _Subtype
        End Get
        Set(ByVal value As Integer)
            _Subtype = value
        End Set
    End Property
End Class

''' <summary>
''' A refine-helper item with no Type or SubType. Its record is the 32-character name plus 32
''' four-byte values: 10 Int32, 2 Single and 20 Single refine chances, which is 128 bytes plus the
''' name.
''' </summary>
Friend Class AuxilaryRefineItem
    Inherits ElementItem

    Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)

        _ListType = ListType.AuxilaryRefineItem
    End Sub

    ''' <summary>
    ''' Copies the scalar fields, then gives the clone its own 20-slot refine-chance array.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim e As New AuxilaryRefineItem(Me.ElementFile)
        e.ID = Me.ID
        e.Name = Me.Name
        e.DropPathID = Me.DropPathID
        e.IconPathID = Me.IconPathID
        e.ShatterProtect = Me.ShatterProtect
        e.SuccessIncrease = Me.SuccessIncrease
        e.SigilMode = Me.SigilMode
        e.MaxEnchantLevel = Me.MaxEnchantLevel
        e.BindGearOnUse = Me.BindGearOnUse

        ' ReDim with upper bound 19 makes 20 slots, indexes 0 to 19. Copying element by element
        ' means the clone does not share the source's array. The loop reads indexes 0 to 19 of the
        ' source, so the source array must have at least 20 entries.
        ReDim e.RefineChance(19)
        For i As Integer = 1 To 20
            e.RefineChance(i - 1) = Me.RefineChance(i - 1)
        Next

        e.SellPrice = Me.SellPrice
        e.BuyPrice = Me.BuyPrice
        e.StackAmount = Me.StackAmount
        e.TradeBehavior = Me.TradeBehavior
        Me.ElementList.Add(e)
        Return e
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Writes the same fields as the binary record and in the same order, with the refine chances
    ''' as 20 numbered child elements.
    ''' </summary>
    Friend Overrides Sub Export()
        Dim Writer As System.Xml.XmlWriter = Me.ElementFile.XmlWriter
        Writer.WriteStartElement("AuxilaryRefineItem")
        Writer.WriteAttributeString("ver", Me.Version)

        Writer.WriteElementString("ID", Me.ID)
        Writer.WriteElementString("Name", Me.Name)
        Writer.WriteElementString("DropPathID", Me.DropPathID)
        Writer.WriteElementString("IconPathID", Me.IconPathID)
        Writer.WriteElementString("ShatterProtect", Me.ShatterProtect)
        Writer.WriteElementString("SuccessIncrease", Me.SuccessIncrease)
        Writer.WriteElementString("SigilMode", Me.SigilMode)
        Writer.WriteElementString("MaxEnchantLevel", Me.MaxEnchantLevel)
        Writer.WriteElementString("BindGearOnUse", Me.BindGearOnUse)

        ' Numbered from 1, so RefineChance(0) is exported as RefineChance1 and RefineChance(19) as
        ' RefineChance20.
        For i As Integer = 1 To 20
            Writer.WriteElementString("RefineChance" & i, Me.RefineChance(i - 1))
        Next

        Writer.WriteElementString("SellPrice", Me.SellPrice)
        Writer.WriteElementString("BuyPrice", Me.BuyPrice)
        Writer.WriteElementString("StackAmount", Me.StackAmount)
        Writer.WriteElementString("TradeBehavior", Me.TradeBehavior)

        Writer.WriteEndElement()
    End Sub

    Friend Overrides Sub Import()
    End Sub

    ''' <summary>
    ''' The two Single fields follow IconPathID directly, and the three 32-bit fields after them are
    ''' read as integers even though two of the properties are typed YesNo.
    ''' </summary>
    Friend Overrides Sub Read()
        Dim Reader As System.IO.BinaryReader = Me.ElementFile.BinaryReader

        Me.ID = Reader.ReadInt32()
        Me.Name = New String(Reader.ReadChars(32))
        Me.DropPathID = Reader.ReadInt32()
        Me.IconPathID = Reader.ReadInt32()
        Me.ShatterProtect = Reader.ReadSingle()
        Me.SuccessIncrease = Reader.ReadSingle()
        Me.SigilMode = Reader.ReadInt32()
        Me.MaxEnchantLevel = Reader.ReadInt32()
        Me.BindGearOnUse = Reader.ReadInt32()

        ' Replaces any existing array with a new 20-slot one before it is filled, so a repeated
        ' Read does not accumulate entries.
        ReDim Me.RefineChance(19)
        For i As Integer = 0 To 19
            Me.RefineChance(i) = Reader.ReadSingle()
        Next

        Me.SellPrice = Reader.ReadInt32()
        Me.BuyPrice = Reader.ReadInt32()
        Me.StackAmount = Reader.ReadInt32()
        Me.TradeBehavior = Reader.ReadInt32()
    End Sub

    ''' <summary>
    ''' Writes the fields in the order Read consumes them.
    ''' </summary>
    Friend Overrides Sub Write()
        Dim Writer As System.IO.BinaryWriter = Me.ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position

        Writer.Write(Me.ID)
        Common.WriteString(Writer, 32, Me.Name)
        Writer.Write(Me.DropPathID)
        Writer.Write(Me.IconPathID)
        Writer.Write(Me.ShatterProtect)
        Writer.Write(Me.SuccessIncrease)
        Writer.Write(Me.SigilMode)
        Writer.Write(Me.MaxEnchantLevel)
        Writer.Write(Me.BindGearOnUse)

        ' Writes exactly 20 values whatever the array's length. An array shorter than 20 throws,
        ' and entries past index 19 are not written.
        For i As Integer = 0 To 19
            Writer.Write(Me.RefineChance(i))
        Next

        Writer.Write(Me.SellPrice)
        Writer.Write(Me.BuyPrice)
        Writer.Write(Me.StackAmount)
        Writer.Write(Me.TradeBehavior)
    End Sub

    ''' <summary>
    ''' A 32-bit float in the record. The code gives the value no meaning beyond storing it.
    ''' </summary>
    Private _ShatterProtect As Single
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Protect against shattering the gear (??) 1.2 = Serenity Jade.")> _
    Public Property ShatterProtect() As Single
        Get
            Return _ShatterProtect
        End Get
        Set(ByVal value As Single)
            _ShatterProtect = value
        End Set
    End Property

    Private _SuccessIncrease As Single
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Increase the chance of refine success.")> _
    Public Property SuccessIncrease() As Single
        Get
            Return _SuccessIncrease
        End Get
        Set(ByVal value As Single)
            _SuccessIncrease = value
        End Set
    End Property

    ''' <summary>
    ''' Typed YesNo, but stored in the record as a 32-bit integer.
    ''' </summary>
    Private _SigilMode As YesNo
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Item acts as a sigil.")> _
    Public Property SigilMode() As YesNo
        Get
            Return _SigilMode
        End Get
        Set(ByVal value As YesNo)
            _SigilMode = value
        End Set
    End Property

    Private _MaxEnchantLevel As Integer
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Maximum refine/imbue level item can be used on.")> _
    Public Property MaxEnchantLevel() As Integer
        Get
            Return _MaxEnchantLevel
        End Get
        Set(ByVal value As Integer)
            _MaxEnchantLevel = value
        End Set
    End Property

    Private _BindGearOnUse As YesNo
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Binds the gear used with this item to the refiner.")> _
    Public Property BindGearOnUse() As YesNo
        Get
            Return _BindGearOnUse
        End Get
        Set(ByVal value As YesNo)
            _BindGearOnUse = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts an array of any length, but Clone and Write index slots 0 to 19, so the
    ''' array must hold at least 20 entries; Read always supplies exactly 20.
    ''' </summary>
    Private _RefineChance() As Single
    <System.ComponentModel.Category("Auxilary Refine Item Information")> _
    <System.ComponentModel.Description("Chances of success for each refinery level.")> _
    <System.ComponentModel.Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property RefineChance() As Single()
        Get
            Return _RefineChance
        End Get
        Set(ByVal value As Single())
            _RefineChance = value
        End Set
    End Property
End Class
End Namespace
