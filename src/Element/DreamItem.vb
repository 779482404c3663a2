' Holds one dream-item record from an element file and moves it between three forms. Read and
' Write stream its fields in one fixed binary order through the ElementFile's shared reader and
' writer. Export writes the same fields as XML through the file's XmlWriter, and Clone makes a
' field-by-field copy that it adds to ElementList. DreamingTime is the only property declared
' here; the other fields come from the base types.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.IO
Imports System.Xml
Imports JadeEdit.Common

Namespace Element
Friend Class DreamItem : Inherits ElementItem

  Public Sub New(ByRef ElementFile As ElementFile)
    MyBase.New(ElementFile)
    _ListType = ListType.DreamItem
  End Sub

  ''' <summary>
  ''' Copies each field one by one, so any field added to this class must also be added here and in
  ''' Read, Write and Export, or copies and saved files will lose it.
  ''' </summary>
  Friend Overrides Function Clone() As Element
    Dim E As DreamItem = New DreamItem(ElementFile)
    E.ID = ID
    E.Name = Name
    E.DropPathID = DropPathID
    E.IconPathID = IconPathID
    E.DreamingTime = DreamingTime
    E.SellPrice = SellPrice
    E.BuyPrice = BuyPrice
    E.StackAmount = StackAmount
    E.TradeBehavior = TradeBehavior
    ElementList.Add(E)
    Return E
  End Function

  Friend Overrides Function CanDelete() As Boolean
    Return True
  End Function

  Friend Overrides Sub Export()
    Dim XmlWriter As XmlWriter = ElementFile.XmlWriter
    XmlWriter.WriteStartElement("DreamItem")
    XmlWriter.WriteAttributeString("ver", CStr(Version))

    XmlWriter.WriteElementString("ID", CStr(ID))
    XmlWriter.WriteElementString("Name", Name)
    XmlWriter.WriteElementString("DropPathID", CStr(DropPathID))
    XmlWriter.WriteElementString("IconPathID", CStr(IconPathID))
    XmlWriter.WriteElementString("DreamingTime", CStr(DreamingTime))
    XmlWriter.WriteElementString("SellPrice", CStr(SellPrice))
    XmlWriter.WriteElementString("BuyPrice", CStr(BuyPrice))
    XmlWriter.WriteElementString("StackAmount", CStr(StackAmount))
    XmlWriter.WriteElementString("TradeBehavior", CStr(TradeBehavior))
    XmlWriter.WriteEndElement()
  End Sub
  Friend Overrides Sub Import()
  End Sub

  ''' <summary>
  ''' Consumes nine values in sequence with no tags or lengths, so Write must emit them in the same
  ''' order and widths, with the name in a 32-character slot.
  ''' </summary>
  Friend Overrides Sub Read()
    Dim BinaryReader As BinaryReader = ElementFile.BinaryReader
    ID = BinaryReader.ReadInt32()
    Name = New String(BinaryReader.ReadChars(32))
    DropPathID = BinaryReader.ReadInt32()
    IconPathID = BinaryReader.ReadInt32()
    DreamingTime = BinaryReader.ReadInt32()
    SellPrice = BinaryReader.ReadInt32()
    BuyPrice = BinaryReader.ReadInt32()
    StackAmount = BinaryReader.ReadInt32()
    ' CType on an enum does not check range, so a number from the file that the enum does not list
    ' is kept as is and written back unchanged.
    TradeBehavior = CType(BinaryReader.ReadInt32(), TradeBehavior)
  End Sub

  Friend Overrides Sub Write()
    Dim BinaryWriter As BinaryWriter = ElementFile.BinaryWriter
    BinaryWriter.Write(ID)
    WriteString(BinaryWriter, 32, Name)
    BinaryWriter.Write(DropPathID)
    BinaryWriter.Write(IconPathID)
    BinaryWriter.Write(DreamingTime)
    BinaryWriter.Write(SellPrice)
    BinaryWriter.Write(BuyPrice)
    BinaryWriter.Write(StackAmount)
    BinaryWriter.Write(CType(TradeBehavior, Integer))
  End Sub

  Public Property DreamingTime As Integer

End Class
End Namespace
