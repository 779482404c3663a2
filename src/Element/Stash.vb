' Represents a stash entry stored as an integer ID followed by a 32-character name. It reads and
' writes those two fields through the element file's binary streams, exports them as a Stash XML
' element and clones them into a new entry.
Namespace Element
Friend Class Stash : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Stash
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newItem As New Stash(ElementFile)
        newItem.ID = Me.ID
        newItem.Name = Me.Name
        ' The clone joins this element's ElementList before it is returned.
        Me.ElementList.Add(newItem)

        Return newItem
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("Stash")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteEndElement()
        End With
    End Sub

    Friend Overrides Sub Import()

    End Sub

    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            Me.Name = CStr(.ReadChars(32))
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            ' Write passes the same width, 32, that Read consumes, which keeps the record size
            ' fixed.
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
        End With
    End Sub

End Class
End Namespace
