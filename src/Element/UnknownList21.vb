' Maps a record with an ID, a 32-wide name and nine or ten integers that have no named property,
' kept in UnknownIntegers. Clone copies all three into a new element appended to ElementList, and
' CanDelete reports False.
Namespace Element
Friend Class UnknownList21
    Inherits JadeEdit.Element.Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.UnknownList21
    End Sub

    Friend Overrides Function Clone() As Element
        Dim NewElement As New UnknownList21(Me.ElementFile)

        NewElement.ID = ID
        NewElement.Name = Name
        NewElement.UnknownIntegers = New List(Of Integer)(UnknownIntegers)
        ElementList.Add(NewElement)

        Return NewElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return False
    End Function

    Friend Overrides Sub Export()

    End Sub

    Friend Overrides Sub Import()

    End Sub

    Friend Overrides Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32
            Name = New String(.ReadChars(32))
            For intA = 1 To 9
                UnknownIntegers.Add(.ReadInt32)
            Next
            ' A tenth integer is present only when Version is at least 123: a record read at 122
            ' holds nine values, and at 123 it holds ten.
            If Version >= 123 Then
                UnknownIntegers.Add(.ReadInt32)
            End If
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            For intA = 1 To 9
                .Write(UnknownIntegers(intA - 1))
            Next
            ' Uses the same test as Read, so Version must not reach 123 between a Read that saw
            ' less and this Write, or index 9 is absent.
            If Version >= 123 Then
                .Write(UnknownIntegers(9))
            End If
        End With
    End Sub

End Class
End Namespace
