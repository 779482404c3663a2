' Maps a siege asset attribute record as an ID, a 32-wide name and long runs of integers and
' floats that have no named property. Read appends blocks of 42, 42, 7 and 7 integers, each
' followed by three floats, then four closing integers, giving 102 integers and 12 floats. Write
' rebuilds the same interleaving from list indices, so both methods must keep the same block
' sizes. Cloning is refused and CanDelete reports False.
Namespace Element
Friend Class SiegeAssetAttribute
    Inherits JadeEdit.Element.Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = Common.ListType.SiegeAssetAttribute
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
            For intA = 1 To 42
                UnknownIntegers.Add(.ReadInt32)
            Next
            For intA = 1 To 3
                UnknownFloats.Add(.ReadSingle)
            Next
            For intA = 1 To 42
                UnknownIntegers.Add(.ReadInt32)
            Next
            For intA = 1 To 3
                UnknownFloats.Add(.ReadSingle)
            Next
            For intA = 1 To 7
                UnknownIntegers.Add(.ReadInt32)
            Next
            For intA = 1 To 3
                UnknownFloats.Add(.ReadSingle)
            Next
            For intA = 1 To 7
                UnknownIntegers.Add(.ReadInt32)
            Next
            For intA = 1 To 3
                UnknownFloats.Add(.ReadSingle)
            Next
            For intA = 1 To 4
                UnknownIntegers.Add(.ReadInt32)
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With ElementFile.BinaryWriter
            _position = .BaseStream.Position
            .Write(ID)
            WriteString(ElementFile.BinaryWriter, 32, Name)
            For intA = 1 To 42
                .Write(UnknownIntegers(intA - 1))
            Next
            For intA = 1 To 3
                .Write(UnknownFloats(intA - 1))
            Next
            ' The loop bounds count on from the earlier block. With intA - 1 this writes
            ' UnknownIntegers 42 to 83, the second run of 42 that Read appended.
            For intA = 43 To 84
                .Write(UnknownIntegers(intA - 1))
            Next
            For intA = 4 To 6
                .Write(UnknownFloats(intA - 1))
            Next
            For intA = 85 To 91
                .Write(UnknownIntegers(intA - 1))
            Next
            For intA = 7 To 9
                .Write(UnknownFloats(intA - 1))
            Next
            For intA = 92 To 98
                .Write(UnknownIntegers(intA - 1))
            Next
            ' The fourth float block is UnknownFloats 9 to 11, the last three of the twelve.
            For intA = 10 To 12
                .Write(UnknownFloats(intA - 1))
            Next
            ' The closing four integers are UnknownIntegers 98 to 101.
            For intA = 99 To 102
                .Write(UnknownIntegers(intA - 1))
            Next
        End With
    End Sub

End Class
End Namespace
