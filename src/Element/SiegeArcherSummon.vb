' Maps a siege archer summon record to an ID, a 32-wide name and 25 integers that have no named
' property. Clone shows a message box and returns Nothing, and CanDelete reports False.
Namespace Element
Friend Class SiegeArcherSummon
    Inherits JadeEdit.Element.Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.SiegeArcherSummon
    End Sub

    Friend Overrides Function Clone() As Element
        MsgBox("This item cannot be cloned.")
        Return Nothing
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
            ' The 25 values go to UnknownIntegers in order. Write puts index intA - 1 back, so
            ' indices 0 to 24 must exist.
            For intA = 1 To 25
                UnknownIntegers.Add(.ReadInt32)
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            For intA = 1 To 25
                .Write(UnknownIntegers(intA - 1))
            Next
        End With
    End Sub

End Class
End Namespace
