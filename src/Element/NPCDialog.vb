' Holds one NPC dialog record made of ID, a 32-character name and DialogID. The record is read and
' written in that fixed binary order through the ElementFile's shared streams, exported as XML,
' and copied by Clone into ElementList.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.IO
Imports System.Xml
Imports JadeEdit.Common

Namespace Element
Friend Class NPCDialog : Inherits Element

  Public Sub New(ByRef ElementFile As ElementFile)
    MyBase.New(ElementFile)
    _ListType = ListType.NPCDialog
  End Sub

  ''' <summary>
  ''' Clone adds the copy to ElementList before returning it, so callers receive an item that is
  ''' already in the list.
  ''' </summary>
  Friend Overrides Function Clone() As Element
    Dim E As NPCDialog = New NPCDialog(ElementFile)
    E.ID = ID
    E.Name = Name
    E.DialogID = DialogID
    ElementList.Add(E)
    Return E
  End Function

  Friend Overrides Function CanDelete() As Boolean
    Return True
  End Function

  Friend Overrides Sub Export()
    Dim XmlWriter As XmlWriter = ElementFile.XmlWriter
    XmlWriter.WriteStartElement("NPCDialog")
    XmlWriter.WriteAttributeString("ver", CStr(Version))

    XmlWriter.WriteElementString("ID", CStr(ID))
    XmlWriter.WriteElementString("Name", Name)
    XmlWriter.WriteElementString("DialogID", CStr(DialogID))
    XmlWriter.WriteEndElement()
  End Sub
  Friend Overrides Sub Import()
  End Sub

  ''' <summary>
  ''' Write mirrors this order exactly; changing one without the other misaligns the shared reader
  ''' for every record that follows in the file.
  ''' </summary>
  Friend Overrides Sub Read()
    Dim BinaryReader As BinaryReader = ElementFile.BinaryReader
    ID = BinaryReader.ReadInt32()
    Name = New String(BinaryReader.ReadChars(32))
    DialogID = BinaryReader.ReadInt32()
  End Sub

  Friend Overrides Sub Write()
    Dim BinaryWriter As BinaryWriter = ElementFile.BinaryWriter
    BinaryWriter.Write(ID)
    WriteString(BinaryWriter, 32, Name)
    BinaryWriter.Write(DialogID)
  End Sub

  Public Property DialogID As Integer

End Class
End Namespace
