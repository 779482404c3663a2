' Serves as the abstract base for the file's record types. It holds the owning file, the file
' version, the record's stream position and the common ID and Name, and it declares the clone,
' delete, export, import, read and write operations that each record type supplies. Loading
' happens in the constructor: when the file has a BinaryReader open, constructing any subclass
' immediately reads one record from the current stream position. ElementItem sits between this
' base and the item record types and adds shared item fields such as prices, icons, stack size and
' trade behavior.
Imports System.IO
Imports System.Drawing.Design
Imports System.ComponentModel
Imports JadeEdit.UITypeEditor
Namespace Element

MustInherit Class Element
    Friend _UnknownIntegers As New List(Of Integer)
    Friend _UnknownFloats As New List(Of Single)
    Friend _UnknownStrings As New List(Of String)
    Friend _position As Integer
    Friend _version As Integer
    ''' <summary>
    ''' This field is shared by all instances, so it holds the version of whichever element was
    ''' constructed last.
    ''' </summary>
    Friend Shared _VerShared As Integer
    Friend _ElementFile As ElementFile
    Friend _ListType As ListType 'Determines which list we add elements to.

    Friend MustOverride Function Clone() As Element
    Friend MustOverride Function CanDelete() As Boolean
    Friend MustOverride Sub Export()
    Friend MustOverride Sub Import()
    Friend MustOverride Sub Read()
    Friend MustOverride Sub Write()

    ''' <summary>
    ''' Read runs from here, before the subclass constructor body, so subclass fields assigned there
    ''' (such as _ListType) are not yet set during Read. The position is captured first so it marks
    ''' the start of the record about to be read. CInt throws on a stream position beyond Int32
    ''' range.
    ''' </summary>
    Friend Sub New(ByRef ElementFile As ElementFile)
        _ElementFile = ElementFile
        _version = _ElementFile.Version
        _VerShared = Version
        If ElementFile.BinaryReader IsNot Nothing Then
            _position = CInt(ElementFile.BinaryReader.BaseStream.Position)
            Read()
        End If
    End Sub

    ''' <summary>
    ''' For example, ID 7 with the name "Axe" gives "7: Axe".
    ''' </summary>
    Overrides Function ToString() As String
        Return ID & ": " & Name
    End Function

    ''' <summary>
    ''' A record may be cloned exactly when it may be deleted.
    ''' </summary>
    Friend Function CanClone() As Boolean
        Return CanDelete()
    End Function


    <CategoryAttribute("Internal Information"), _
    BrowsableAttribute(True), _
    EditorAttribute(GetType(FixedCollectionEditor), GetType(Global.System.Drawing.Design.UITypeEditor)), _
    DescriptionAttribute("Unknown integers read from this item. Editing these items has not been fully tested; only change these if you know what you are doing.")> _
    Public Property UnknownIntegers() As List(Of Integer)
        Get
            Return _UnknownIntegers
        End Get
        Set(ByVal value As List(Of Integer))
            _UnknownIntegers = value
        End Set
    End Property

    <CategoryAttribute("Internal Information"), _
    BrowsableAttribute(True), _
    EditorAttribute(GetType(FixedCollectionEditor), GetType(Global.System.Drawing.Design.UITypeEditor)), _
    DescriptionAttribute("Unknown floating point numbers read from this item. Editing these items has not been fully tested; only change these if you know what you are doing.")> _
    Public Property UnknownFloats() As List(Of Single)
        Get
            Return _UnknownFloats
        End Get
        Set(ByVal value As List(Of Single))
            _UnknownFloats = value
        End Set
    End Property

    ''' <summary>
    ''' Set in the constructor when reading, and overwritten by each Write with the record's offset
    ''' in the output stream.
    ''' </summary>
    <CategoryAttribute("Internal Information"), _
    DescriptionAttribute("The position inside the file this item exists at.")> _
    ReadOnly Property Position() As Integer
        Get
            Return _position
        End Get
    End Property

    <CategoryAttribute("Internal Information"), _
    DescriptionAttribute("The version number of the file")> _
    ReadOnly Property Version() As Integer
        Get
            Return _version
        End Get
    End Property

    ''' <summary>
    ''' Taken from the owning list rather than measured from this record, so every record in a list
    ''' reports the same size.
    ''' </summary>
    <CategoryAttribute("Internal Information"), _
    DescriptionAttribute("The size in bytes of this item.")> _
    ReadOnly Property Size() As Integer
        Get
            Return ElementList.ListItemSize()
        End Get
    End Property

    <CategoryAttribute("Internal Information"), _
    DescriptionAttribute("Reference to the ElementFile this item belongs to."), _
    BrowsableAttribute(False)> _
    ReadOnly Property ElementFile() As ElementFile
        Get
            Return _ElementFile
        End Get
    End Property

    ''' <summary>
    ''' Looked up through the file on each access using _ListType, so it only resolves correctly
    ''' once the subclass constructor has set that field.
    ''' </summary>
    <CategoryAttribute("Internal Information"), _
    DescriptionAttribute("Reference to the ElementList this item belongs to."), _
    BrowsableAttribute(False)> _
    ReadOnly Property ElementList() As ElementList
        Get
            Return ElementFile.GetList(_ListType)
        End Get
    End Property


    <CategoryAttribute("Basic Information"), _
    DescriptionAttribute("ID number of this item. Must be unique to this list of items. ")> _
    Public Property ID() As Integer

    ''' <summary>
    ''' A name over 32 characters is refused with a message and the old name is kept; any other name
    ''' is stored after passing through Common.FixString. Names loaded by Read come from
    ''' ReadChars(32), so they have at most 32 characters and always pass the check.
    ''' </summary>
    <CategoryAttribute("Basic Information"), _
    DescriptionAttribute("Name of this item. Cannot be longer than 32 unicode characters.")> _
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            If Value.Length > 32 Then
                MsgBox("Must be less than 32 characters")
            Else
                _Name = Common.FixString(Value)
            End If
        End Set
    End Property

    Private _Name As String
End Class

''' <summary>
''' Intermediate base for item records. It restates the abstract members, so each item type must
''' still implement them. The item fields below are neither read nor written by this class itself.
''' </summary>
MustInherit Class ElementItem
    Inherits Element


#Region "Item Information"
    Friend MustOverride Overrides Function Clone() As Element
    Friend MustOverride Overrides Function CanDelete() As Boolean
    Friend MustOverride Overrides Sub Export()
    Friend MustOverride Overrides Sub Import()
    Friend MustOverride Overrides Sub Read()
    Friend MustOverride Overrides Sub Write()

    Friend Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
    End Sub

    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("path.data ID for what this item looks like on the ground.")> _
    Public Property DropPathID() As Integer

    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("path.data ID for the icon of this item.")> _
    Public Property IconPathID() As Integer

    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("The money a player receives for selling the item to a NPC."), _
    EditorAttribute(GetType(MoneyEditor), GetType(Global.System.Drawing.Design.UITypeEditor))> _
    Public Property SellPrice() As Integer

    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("The money a player needs to purchase the item from a NPC."), _
    EditorAttribute(GetType(MoneyEditor), GetType(Global.System.Drawing.Design.UITypeEditor))> _
    Public Property BuyPrice() As Integer


    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("The maximum number of this item that can consume one inventory slot.")> _
    Public Property StackAmount() As Integer

    <CategoryAttribute("Item Information"), _
    DescriptionAttribute("Item trading behavior."), _
    EditorAttribute(GetType(EnumEditor), GetType(Global.System.Drawing.Design.UITypeEditor))> _
    Public Property TradeBehavior() As TradeBehavior

#End Region


End Class

End Namespace
