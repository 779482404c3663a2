' Stores an ID, a 32-character name and a table of 256 integer task values, which are read from
' and written to the element file's binary streams in that order. Export writes the table as Task1
' to Task256 XML elements. Clone copies the table into a new entry appended to this element's
' list.
Imports System.ComponentModel

Namespace Element
Friend Class TaskEndMap : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.TaskEndMap
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New TaskEndMap(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name
        ' Array.Clone makes a new Integer array, so changing a task in the copy leaves the
        ' original's table untouched.
        newElement.Tasks = CType(Me.Tasks.Clone(), Integer())
        Me.ElementList.Add(newElement)

        Return newElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("TaskEndMap")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("Tasks")
            For i As Integer = 1 To 256
                .WriteElementString("Task" & i, Me.Tasks(i - 1))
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
            ' ReDim(255) allocates 256 slots, indexes 0 through 255, matching the loop below.
            ReDim Me.Tasks(255)
            For i As Integer = 1 To 256
                Me.Tasks(i - 1) = .ReadInt32
            Next i
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)
            For i As Integer = 1 To 256
                .Write(Me.Tasks(i - 1))
            Next i
        End With
    End Sub

    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Tasks As Integer()
        Get
            Return _Tasks
        End Get
        Set(ByVal value As Integer())
            ' No length check is made here, but Write and Export index 0 through 255, so any array
            ' assigned must hold at least 256 entries.
            _Tasks = value
        End Set
    End Property
    Private _Tasks As Integer()

End Class
End Namespace
