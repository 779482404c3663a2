' Defines the element-list record classes for a binary element file; each one reads, writes,
' exports, clones and deletes records of one list kind. Read pulls a fixed sequence of fields from
' ElementFile.BinaryReader, and Write puts them back in exactly the same order, so the two must be
' changed together or every later record in the stream shifts. Export writes one XML element per
' record through ElementFile.XmlWriter, tagged with a ver attribute. Clone builds a new instance
' of the same class, copies its fields, appends it to ElementList and returns it. In every class
' shown, CanDelete returns True and Import does nothing.
Imports System.ComponentModel

Namespace Element
''' <summary>
''' List kind whose records hold no stored fields: Read consumes no bytes and Write emits none, so
''' ID and Name exist only in memory.
''' </summary>
Class UnknownList1
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        ' The constructor sets _ListType, and each class sets its own value here, which tags the
        ' instance with the list it belongs to.
        _ListType = ListType.UnknownList1
    End Sub
    ''' <summary>
    ''' Copies only ID and Name, then adds the copy to ElementList, so the caller gets an object
    ''' that is already registered rather than a detached one.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim NewUnknownElement As New UnknownList1(ElementFile)
        NewUnknownElement.ID = ID
        NewUnknownElement.Name = Name

        ElementList.Add(NewUnknownElement)

        Return NewUnknownElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        'Nothing to export
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import
    End Sub
    Friend Overrides Sub Read()
        ' The reader is taken but never advanced, so the stream stays where it was and the next
        ' record starts at the same offset.
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader
        'There is no UnknownList1Item
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        ' Records where this record would begin; because nothing is written after it, the next
        ' element's _position will equal this value.
        _position = Writer.BaseStream.Position
        'There is no UnknownList1Item
    End Sub
End Class
''' <summary>
''' Same empty-record behaviour as UnknownList1, under its own list tag.
''' </summary>
Class UnknownList2
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList2
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewUnknownElement As New UnknownList2(ElementFile)
        NewUnknownElement.ID = ID
        NewUnknownElement.Name = Name

        ElementList.Add(NewUnknownElement)

        Return NewUnknownElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        'Nothing to export.
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader
        'There is no UnknownList2Item
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        'There is no UnknownList2Item.
    End Sub
End Class
''' <summary>
''' Item record that adds a map ID and a three-component position to the common item fields.
''' </summary>
Class TeleportItem
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.TeleportItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewTeleportItem As New TeleportItem(ElementFile)
        NewTeleportItem.ID = ID
        NewTeleportItem.Name = Name
        NewTeleportItem.DropPathID = DropPathID
        NewTeleportItem.IconPathID = IconPathID
        NewTeleportItem.MapID = MapID
        NewTeleportItem.X = X
        ' Altitude sits between X and Y here, mirroring its place in the binary layout.
        NewTeleportItem.Altitude = Altitude
        NewTeleportItem.Y = Y
        NewTeleportItem.SellPrice = SellPrice
        NewTeleportItem.BuyPrice = BuyPrice
        NewTeleportItem.StackAmount = StackAmount
        NewTeleportItem.TradeBehavior = TradeBehavior

        ElementList.Add(NewTeleportItem)

        Return NewTeleportItem
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        ' Each field becomes a child element; numeric values are turned into text by Visual
        ' Basic's implicit conversion.
        Writer.WriteStartElement("TeleportItem")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteElementString("DropPathID", DropPathID)
        Writer.WriteElementString("IconPathID", IconPathID)
        Writer.WriteElementString("MapID", MapID)
        Writer.WriteElementString("X", X)
        Writer.WriteElementString("Altitude", Altitude)
        Writer.WriteElementString("Y", Y)
        Writer.WriteElementString("SellPrice", SellPrice)
        Writer.WriteElementString("BuyPrice", BuyPrice)
        Writer.WriteElementString("StackAmount", StackAmount)
        Writer.WriteElementString("TradeBehavior", TradeBehavior)
        Writer.WriteEndElement()
    End Sub
    Friend Overrides Sub Import()
        'Nothing to do.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ' Layout is ID, a 32-character name, then ten 4-byte values, so eleven Int32 or Single
        ' fields take 44 bytes besides the name.
        ID = Reader.ReadInt32
        Name = Reader.ReadChars(32)
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        MapID = Reader.ReadInt32
        ' The three Singles come in the order X, Altitude, Y; Write keeps that order, so
        ' reordering only one side swaps the stored height and Y value.
        X = Reader.ReadSingle
        Altitude = Reader.ReadSingle
        Y = Reader.ReadSingle
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        ' The record's start offset is captured before any field is written; the fields then
        ' follow in the same order Read takes them.
        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        ' WriteString fills the same 32-character name slot that Read takes with ReadChars(32),
        ' keeping the fields after it aligned.
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        Writer.Write(MapID)
        Writer.Write(X)
        Writer.Write(Altitude)
        Writer.Write(Y)
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
    ''' <summary>
    ''' Fields specific to this record; the price, stack and path fields are used here but not
    ''' declared in this class.
    ''' </summary>
    Public Property MapID As Integer
    Public Property X As Single
    Public Property Y As Single
    Public Property Altitude As Single
End Class
''' <summary>
''' Item record with one extra Int32 between IconPathID and SellPrice, kept in UnknownIntegers.
''' </summary>
Class DeathProtector
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.DeathProtector
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewDeathProtector As New DeathProtector(ElementFile)
        NewDeathProtector.ID = ID
        NewDeathProtector.Name = Name
        NewDeathProtector.DropPathID = DropPathID
        NewDeathProtector.IconPathID = IconPathID
        ' A new list is built from the old one, so editing the clone's integers leaves the
        ' original's untouched.
        NewDeathProtector.UnknownIntegers = New List(Of Integer)(UnknownIntegers)
        NewDeathProtector.SellPrice = SellPrice
        NewDeathProtector.BuyPrice = BuyPrice
        NewDeathProtector.StackAmount = StackAmount
        NewDeathProtector.TradeBehavior = TradeBehavior

        ElementList.Add(NewDeathProtector)

        Return NewDeathProtector
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("DeathProtector")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteElementString("DropPathID", DropPathID)
        Writer.WriteElementString("IconPathID", IconPathID)
        Writer.WriteElementString("SellPrice", SellPrice)
        Writer.WriteElementString("BuyPrice", BuyPrice)
        Writer.WriteElementString("StackAmount", StackAmount)
        Writer.WriteElementString("TradeBehavior", TradeBehavior)
        Writer.WriteStartElement("UnknownIntegers")
        ' Only the first list entry is exported, as Integer1, so at least one entry must be
        ' present.
        Writer.WriteElementString("Integer1", UnknownIntegers(0))
        Writer.WriteEndElement() 'UnknownIntegers
        Writer.WriteEndElement() 'Element
    End Sub
    Friend Overrides Sub Import()
        'There is nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = Reader.ReadChars(32)
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        ' Read appends to the list rather than replacing it; on a new object the value lands at
        ' index 0, the slot Write and Export use.
        UnknownIntegers.Add(Reader.ReadInt32)
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        ' Writes index 0 at the same position Read took it from, right after IconPathID.
        Writer.Write(UnknownIntegers(0))
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
End Class
''' <summary>
''' Item record with one extra Single and one extra Int32 placed at different points of the common
''' item layout.
''' </summary>
Class PortalCharm
    Inherits ElementItem
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.PortalCharm
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewPortalCharm As New PortalCharm(ElementFile)
        NewPortalCharm.ID = ID
        NewPortalCharm.Name = Name
        NewPortalCharm.DropPathID = DropPathID
        NewPortalCharm.IconPathID = IconPathID
        NewPortalCharm.SellPrice = SellPrice
        NewPortalCharm.BuyPrice = BuyPrice
        NewPortalCharm.StackAmount = StackAmount
        NewPortalCharm.TradeBehavior = TradeBehavior
        ' Both lists are copied into new lists, so the clone owns its own values.
        NewPortalCharm.UnknownIntegers = New List(Of Integer)(UnknownIntegers)
        NewPortalCharm.UnknownFloats = New List(Of Single)(UnknownFloats)

        ElementList.Add(NewPortalCharm)

        Return NewPortalCharm
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("PortalCharm")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteElementString("DropPathID", DropPathID)
        Writer.WriteElementString("IconPathID", IconPathID)
        Writer.WriteElementString("SellPrice", SellPrice)
        Writer.WriteElementString("BuyPrice", BuyPrice)
        Writer.WriteElementString("StackAmount", StackAmount)
        Writer.WriteElementString("TradeBehavior", TradeBehavior)
        Writer.WriteStartElement("UnknownIntegers")
        Writer.WriteElementString("Integer1", UnknownIntegers(0))
        Writer.WriteEndElement() 'UnknownIntegers
        ' The XML groups the extra values by type, which differs from their order in the binary
        ' record.
        Writer.WriteStartElement("UnknownFloats")
        Writer.WriteElementString("Float1", UnknownFloats(0))
        Writer.WriteEndElement() 'UnknownFloats
        Writer.WriteEndElement() 'Element
    End Sub
    Friend Overrides Sub Import()
        'There is nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = Reader.ReadChars(32)
        DropPathID = Reader.ReadInt32
        IconPathID = Reader.ReadInt32
        ' In the binary record the Single follows IconPathID and the Int32 follows BuyPrice; Write
        ' reproduces exactly these two positions.
        UnknownFloats.Add(Reader.ReadSingle)
        SellPrice = Reader.ReadInt32
        BuyPrice = Reader.ReadInt32
        UnknownIntegers.Add(Reader.ReadInt32)
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(DropPathID)
        Writer.Write(IconPathID)
        ' Index 0 of each list is written back at the same point Read took it from.
        Writer.Write(UnknownFloats(0))
        Writer.Write(SellPrice)
        Writer.Write(BuyPrice)
        Writer.Write(UnknownIntegers(0))
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
End Class
''' <summary>
''' Third empty list kind: no bytes are read or written for its records.
''' </summary>
Class UnknownList3
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList3
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewUnknownElement As New UnknownList3(ElementFile)
        NewUnknownElement.ID = ID
        NewUnknownElement.Name = Name

        ElementList.Add(NewUnknownElement)

        Return NewUnknownElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        'Nothing to export
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader
        'There is no UnknownList3Item
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        'There is no UnknownList3Item
    End Sub
End Class
''' <summary>
''' Derives straight from Element and declares its own icon, stack and trade properties; the record
''' is ID, a 32-character name and three Int32 values.
''' </summary>
Class TaskBagItem
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.TaskBagItem
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewMine As New TaskBagItem(ElementFile)
        NewMine.ID = ID
        NewMine.Name = Name
        NewMine.IconPathID = IconPathID
        NewMine.StackAmount = StackAmount
        NewMine.TradeBehavior = TradeBehavior

        ' As in the other classes, the copy is added to ElementList before being returned.
        ElementList.Add(NewMine)

        Return NewMine
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("TaskBagItem")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteElementString("IconPathID", IconPathID)
        Writer.WriteElementString("StackAmount", StackAmount)
        Writer.WriteElementString("TradeBehavior", TradeBehavior)
        Writer.WriteEndElement()
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        ' Name is followed directly by IconPathID; this record has no drop path or prices.
        Name = Reader.ReadChars(32)
        IconPathID = Reader.ReadInt32
        StackAmount = Reader.ReadInt32
        TradeBehavior = Reader.ReadInt32
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
        Writer.Write(IconPathID)
        Writer.Write(StackAmount)
        Writer.Write(TradeBehavior)
    End Sub
    ''' <summary>
    ''' The Description and Category attributes from System.ComponentModel supply the text and
    ''' grouping a property grid shows for these three properties.
    ''' </summary>
    <Description("path.data ID for the icon of this item."), Category("Item Information")>
    Public Property IconPathID As Integer
    <Category("Item Information"), Description("The maximum number of this item that can consume one inventory slot.")>
    Public Property StackAmount As Integer
    <Description("Item trading behavior."), Category("Item Information")>
    Public Property TradeBehavior As Integer
End Class
''' <summary>
''' Record of just ID and a 32-character name; ItemDropTable.Type refers to this list through its
''' validation attribute.
''' </summary>
Class ItemDropTableType
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.ItemDropTableType
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewElement As New ItemDropTableType(ElementFile)
        NewElement.ID = ID
        NewElement.Name = Name

        ElementList.Add(NewElement)

        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("ItemDropTableType")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteEndElement()
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = Reader.ReadChars(32)
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
    End Sub
End Class
''' <summary>
''' Drop table record: ID, Type, a 32-character name, five Single chances, then 64 item and chance
''' pairs.
''' </summary>
Class ItemDropTable
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.ItemDropTable
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewElement As New ItemDropTable(ElementFile)
        NewElement.ID = ID
        NewElement.Type = [Type]
        NewElement.Name = Name
        NewElement.ItemChance0 = ItemChance0
        NewElement.ItemChance1 = ItemChance1
        NewElement.ItemChance2 = ItemChance2
        NewElement.ItemChance3 = ItemChance3
        NewElement.ItemChance4 = ItemChance4
        ' An upper bound of 63 gives 64 slots, matching the fixed entry count used by Read, Write
        ' and Export.
        ReDim NewElement.Items(63)

        ' Each entry is rebuilt as a new ItemDropTableItem, so the clone and the original never
        ' share entry objects; the source Items array must already hold 64 entries.
        For n As Integer = 1 To 64
            Dim NewDropItem As New ItemDropTableItem
            NewDropItem.ItemID = Items(n - 1).ItemID
            NewDropItem.Chance = Items(n - 1).Chance
            NewElement.Items(n - 1) = NewDropItem
        Next n

        ElementList.Add(NewElement)

        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("ItemDropTable")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Type", [Type])
        Writer.WriteElementString("Name", Name)
        Writer.WriteElementString("ItemChance0", ItemChance0)
        Writer.WriteElementString("ItemChance1", ItemChance1)
        Writer.WriteElementString("ItemChance2", ItemChance2)
        Writer.WriteElementString("ItemChance3", ItemChance3)
        Writer.WriteElementString("ItemChance4", ItemChance4)

        For n As Integer = 1 To 64
            ' Element names run Item1 to Item64 while the array is zero-based, so Item1 holds
            ' entry 0; ItemID and Chance go out as attributes, not child elements.
            Writer.WriteStartElement("Item" & n)
            Writer.WriteAttributeString("ItemID", Items(n - 1).ItemID)
            Writer.WriteAttributeString("Chance", Items(n - 1).Chance)
            Writer.WriteEndElement() 'Item
        Next n

        Writer.WriteEndElement() 'ItemDropTable
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        ' Unlike the other records here, Type comes between ID and Name, and Write keeps that
        ' order.
        [Type] = Reader.ReadInt32
        Name = Reader.ReadChars(32)
        ItemChance0 = Reader.ReadSingle
        ItemChance1 = Reader.ReadSingle
        ItemChance2 = Reader.ReadSingle
        ItemChance3 = Reader.ReadSingle
        ItemChance4 = Reader.ReadSingle
        ' _Items is the backing field of the Items property, so Read and Write work on the same
        ' array that Items exposes; ReDim replaces any earlier array.
        ReDim _Items(63)

        ' Each pair is an Int32 and a Single, so the 64 pairs take 512 bytes after the 8 bytes of
        ' ID and Type, the name and the 20 bytes of chances.
        For n As Integer = 1 To 64
            Dim NewDropItem As New ItemDropTableItem
            NewDropItem.ItemID = Reader.ReadInt32
            NewDropItem.Chance = Reader.ReadSingle
            _Items(n - 1) = NewDropItem
        Next n
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        _position = Writer.BaseStream.Position
        Writer.Write(ID)
        Writer.Write([Type])
        WriteString(Writer, 32, Name)
        Writer.Write(ItemChance0)
        Writer.Write(ItemChance1)
        Writer.Write(ItemChance2)
        Writer.Write(ItemChance3)
        Writer.Write(ItemChance4)

        ' Write expects _Items to hold 64 non-null entries, as Read or Clone leave it.
        For n As Integer = 1 To 64
            Writer.Write(_Items(n - 1).ItemID)
            Writer.Write(_Items(n - 1).Chance)
        Next n
    End Sub
    ''' <summary>
    ''' The editor attributes tie Type to the ItemDropTableType list, so the value is entered
    ''' against that list instead of as a free number.
    ''' </summary>
    <Editor(GetType(UITypeEditor.ListValidateEditor), GetType(System.Drawing.Design.UITypeEditor))>
    <UITypeEditor.ListValidate(ListType.ItemDropTableType)>
    Property [Type] As Integer
    Property ItemChance0 As Single
    Property ItemChance1 As Single
    Property ItemChance2 As Single
    Property ItemChance3 As Single
    Property ItemChance4 As Single
    ''' <summary>
    ''' Edited through a fixed-size collection editor, which fits the 64 entries assumed everywhere
    ''' else.
    ''' </summary>
    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(System.Drawing.Design.UITypeEditor))>
    Property Items As ItemDropTableItem()

    ''' <summary>
    ''' One entry of the drop table: an item ID and its drop chance, with Chance stored as a
    ''' fraction.
    ''' </summary>
    Public Class ItemDropTableItem
        Public Overrides Function ToString() As String
            ' FormatPercent multiplies by 100 and adds a percent sign, so ItemID 100 with Chance
            ' 0.25 shows as "100: 25.00%" under common regional settings.
            Return ItemID & ": " & FormatPercent(Chance)
        End Function

        Property ItemID As Integer
        Property Chance As Single
    End Class
End Class
''' <summary>
''' List kind whose records are just an ID and a 32-character name.
''' </summary>
Class MonsterType
    Inherits Element
    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.MonsterType
    End Sub
    Friend Overrides Function Clone() As Element
        Dim NewElement As New MonsterType(ElementFile)
        NewElement.ID = ID
        NewElement.Name = Name

        ElementList.Add(NewElement)

        Return NewElement
    End Function
    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function
    Friend Overrides Sub Export()
        Dim Writer As Xml.XmlWriter = ElementFile.XmlWriter

        Writer.WriteStartElement("MonsterType")
        Writer.WriteAttributeString("ver", Version)

        Writer.WriteElementString("ID", ID)
        Writer.WriteElementString("Name", Name)
        Writer.WriteEndElement()
    End Sub
    Friend Overrides Sub Import()
        'Nothing to import.
    End Sub
    Friend Overrides Sub Read()
        Dim Reader As IO.BinaryReader = ElementFile.BinaryReader

        ID = Reader.ReadInt32
        Name = Reader.ReadChars(32)
    End Sub
    Friend Overrides Sub Write()
        Dim Writer As IO.BinaryWriter = ElementFile.BinaryWriter

        ' ID then the 32-character name, the same order Read takes them.
        Writer.Write(ID)
        WriteString(Writer, 32, Name)
    End Sub
End Class
End Namespace
