' Defines the equipment type record, which has only an ID and a 32-character name and relies on
' the Element base for loading, saving, cloning and export.
Imports System.IO
Imports System.Xml

Namespace Element
Class EquipmentType
    Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.EquipmentType
    End Sub

    ''' <summary>
    ''' The copy keeps this record's ID and name and joins the same list as the original.
    ''' </summary>
    Friend Overrides Function Clone() As Element
        Dim copy As New EquipmentType(Me.ElementFile)
        copy.ID = ID
        copy.Name = Name
        Me.ElementList.Add(copy)
        Return copy
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function 'CanDelete

    Friend Overrides Sub Export()
        With ElementFile.XmlWriter
            .WriteStartElement("EquipmentType")
            .WriteAttributeString("ver", Version)
            .WriteElementString("ID", ID)
            .WriteElementString("Name", Name)
            .WriteEndElement()
        End With
    End Sub

    Friend Overrides Sub Import()

    End Sub

    ''' <summary>
    ''' Reads an Int32 ID and then 32 characters of name, the same order that Write emits.
    ''' </summary>
    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32()
            Name = New String(.ReadChars(32))
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            ' Captured first so Position reflects where this record begins in the output.
            _position = .BaseStream.Position
            .Write(ID)
            Common.WriteString(ElementFile.BinaryWriter, 32, Name)
        End With
    End Sub

End Class
End Namespace
