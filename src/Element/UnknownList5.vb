' Holds a record of an integer ID, a 32-character name and 144 further integers kept in
' UnknownIntegers. These are read and written through the element file's binary streams and
' exported as numbered XML elements. Clone copies the list into a new entry appended to this
' element's list.
Namespace Element
Friend Class UnknownList5 : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.UnknownList5
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New UnknownList5(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name
        newElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        Me.ElementList.Add(newElement)

        Return newElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("UnknownList5")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("UnknownIntegers")
            ' Export writes every entry the list holds, from Integer1 up to Integer followed by
            ' its count, whereas Write always emits exactly 144.
            For i As Integer = 1 To Me.UnknownIntegers.Count
                .WriteElementString("Integer" & i, Me.UnknownIntegers(i - 1))
            Next i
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
            For i As Integer = 1 To 144
                Me.UnknownIntegers.Add(.ReadInt32)
            Next i
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
            ' The list needs at least 144 entries here; any beyond index 143 are left out of the
            ' binary record.
            For i As Integer = 1 To 144
                .Write(Me.UnknownIntegers(i - 1))
            Next i
        End With
    End Sub

End Class
End Namespace
