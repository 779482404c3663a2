' Reads and writes one fixed-layout adjustments record through the element file's shared binary
' reader and writer. The record holds sixteen level entries of four multipliers each and nine
' party-size entries. Read and Write walk the same field order, so the unnamed values gathered
' into UnknownIntegers and UnknownFloats go back into the slots they came from. Write indexes
' every array and list at fixed positions, so Read must run first or the properties must be filled
' to the same sizes. The record cannot be cloned or deleted.
Namespace Element
Friend Class Adjustments
    Inherits Element

#Region " Public Class Items "

    Friend Class LevelOffset
        Property Level As Integer
        Property Adjust1 As Single
        Property Adjust2 As Single
        Property Adjust3 As Single
        Property Adjust4 As Single

        Public Overrides Function ToString() As String
            ' FormatPercent multiplies by 100, so an Adjust1 of 0.25 shows as about 25% inside the
            ' parentheses, with digits and symbol placement taken from the current locale.
            Return Me.Level & " (" & FormatPercent(Me.Adjust1) & ", " & FormatPercent(Me.Adjust2) & ", " & FormatPercent(Me.Adjust3) & ", " & FormatPercent(Me.Adjust4) & ")"
        End Function

    End Class

    Friend Class PartyBonus
        Property Members As Integer
        Property Adjust As Single

        Public Overrides Function ToString() As String
            Return Me.Members & ": " & FormatPercent(Me.Adjust)
        End Function

    End Class

#End Region

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        Me._ListType = ListType.Adjustments
    End Sub

#Region " Properties "

    Private _LevelOffsets() As LevelOffset
    Public Property LevelOffsets() As LevelOffset()
        Get
            Return _LevelOffsets
        End Get
        Set(ByVal value As LevelOffset())
            _LevelOffsets = value
        End Set
    End Property

    Private _PartyMemberBonus() As PartyBonus
    Public Property PartyMemberBonus() As PartyBonus()
        Get
            Return _PartyMemberBonus
        End Get
        Set(ByVal value As PartyBonus())
            _PartyMemberBonus = value
        End Set
    End Property

#End Region

#Region " Routine Functions "

    Friend Overrides Function Clone() As Element
        ' Shows a message and returns Nothing, so any caller of Clone must handle getting no copy
        ' for this type.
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
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            ' The name occupies a fixed 32-character field, so any padding characters stay in Name
            ' as read; Write puts the name back through a 32-wide WriteString.
            Me.Name = New String(.ReadChars(32))

            ' This value becomes UnknownIntegers(0); the nine integers read further down follow it
            ' at indexes 1 to 9, which is the split Write relies on.
            Me.UnknownIntegers.Add(.ReadInt32)

            ' Sixteen slots, indexes 0 to 15, which the loop below fills using i - 1.
            ReDim _LevelOffsets(15)
            For i As Integer = 1 To 16
                Dim Offset As New LevelOffset
                Offset.Level = .ReadInt32
                Offset.Adjust1 = .ReadSingle
                Offset.Adjust2 = .ReadSingle
                Offset.Adjust3 = .ReadSingle
                Offset.Adjust4 = .ReadSingle
                LevelOffsets(i - 1) = Offset
            Next

            For i As Integer = 1 To 11
                Me.UnknownFloats.Add(.ReadSingle)
            Next

            For i As Integer = 1 To 9
                Me.UnknownIntegers.Add(.ReadInt32)
            Next

            Dim x As PartyBonus
            ReDim PartyMemberBonus(8)
            For i As Integer = 1 To 9
                x = New PartyBonus
                x.Members = .ReadInt32
                x.Adjust = .ReadSingle
                PartyMemberBonus(i - 1) = x
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            ' Stores the stream offset where this record begins, taken before any of its bytes are
            ' written.
            Me._position = .BaseStream.Position
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)

            .Write(Me.UnknownIntegers(0))

            For i As Integer = 1 To 16
                .Write(Me.LevelOffsets(i - 1).Level)
                .Write(LevelOffsets(i - 1).Adjust1)
                .Write(LevelOffsets(i - 1).Adjust2)
                .Write(LevelOffsets(i - 1).Adjust3)
                .Write(LevelOffsets(i - 1).Adjust4)
            Next

            For i As Integer = 0 To 10
                .Write(Me.UnknownFloats(i))
            Next

            ' Indexes 1 to 9 skip the integer already written first, which matches the order in
            ' which Read appended them.
            For i As Integer = 1 To 9
                .Write(Me.UnknownIntegers(i))
            Next

            For i As Integer = 1 To 9
                .Write(Me.PartyMemberBonus(i - 1).Members)
                .Write(Me.PartyMemberBonus(i - 1).Adjust)
            Next
        End With
    End Sub

#End Region

End Class
End Namespace
