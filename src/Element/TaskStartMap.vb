' Stores an ID, a 32-character name, one integer and a 256-entry task table, moving them through
' the element file's binary streams and exporting them as TaskStartMap XML. Unlike the end-map
' record, the single integer sits between the name and the tasks, and Read, Write and Export each
' handle it in that place. Clone copies both the task table and the integer list into a new entry
' appended to this element's list.
Imports System.ComponentModel

Namespace Element
Friend Class TaskStartMap : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.TaskStartMap
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New TaskStartMap(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name
        newElement.Tasks = CType(Me.Tasks.Clone(), Integer())
        ' A new list is built from the old one, so adding to either list later does not affect the
        ' other.
        newElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        Me.ElementList.Add(newElement)

        Return newElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("TaskStartMap")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("Tasks")
            For i As Integer = 1 To 256
                .WriteElementString("Task" & i, Me.Tasks(i - 1))
            Next i
            .WriteEndElement()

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
            ' This integer must be read before the tasks. Reading it after them, as in the end-map
            ' layout, would shift every task value by one slot.
            Me.UnknownIntegers.Add(.ReadInt32)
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
            ' Written before the task table to mirror Read; UnknownIntegers must hold at least one
            ' value.
            .Write(Me.UnknownIntegers(0))
            For i As Integer = 1 To 256
                .Write(Me.Tasks(i - 1))
            Next i
        End With
    End Sub

    Public Property Dispatcher As YesNo
        Get
            Return _Dispatcher
        End Get
        Set(ByVal value As YesNo)
            _Dispatcher = value
        End Set
    End Property
    Private _Dispatcher As YesNo

    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Tasks As Integer()
        Get
            Return _Tasks
        End Get
        Set(ByVal value As Integer())
            _Tasks = value
        End Set
    End Property
    Private _Tasks As Integer()

End Class
End Namespace
