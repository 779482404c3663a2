' Carries an integer ID, a 32-character name and a single additional integer held in
' UnknownIntegers. It moves them through the element file's binary streams in that order, exports
' them as UnknownList6 XML and clones them into a new entry added to this element's list.
Namespace Element
Friend Class UnknownList6 : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList6
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New UnknownList6(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name
        ' Copying the whole list keeps every stored integer, though Write and Export use only the
        ' first.
        newElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        Me.ElementList.Add(newElement)

        Return newElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("UnknownList6")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("UnknownIntegers")
            .WriteElementString("Integer1", Me.UnknownIntegers(0))
            .WriteEndElement()

            .WriteEndElement()
        End With
    End Sub

    Friend Overrides Sub Import()

    End Sub

    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            Me.Name = CStr(.ReadChars(32))
            Me.UnknownIntegers.Add(.ReadInt32)
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
            ' Index 0 is required, so Write throws if UnknownIntegers is empty.
            .Write(Me.UnknownIntegers(0))
        End With
    End Sub

End Class
End Namespace
