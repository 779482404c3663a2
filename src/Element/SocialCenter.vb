' Reads and writes a fixed-layout social-center record made of four settings blocks followed by
' sixteen trailing integers. Each block keeps six values in SCSettings, interleaved with ten other
' integers that Read skips. Write rebuilds the same layout. It puts -1 in every skipped slot
' inside a block and 0 in each trailing integer, so only ID, Name and the six kept fields carry
' over from what was read. Write expects four SCSettings entries, as Read leaves them.
Namespace Element
Friend Class SocialCenter
    Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        Me._ListType = ListType.SocialCenter
    End Sub

#Region " Public Classes "
    Friend Class SCSettings
        Public Property PostItem1 As Integer
        Public Property PostItem2 As Integer
        Public Property PraiseItem As Integer
        Public Property ObjectItem As Integer
        Public Property PostPrice As Integer
        Public Property ApplyPrice As Integer
    End Class
#End Region

#Region " Properties "

    Private _SocialCenterSettings() As SCSettings
    Public Property SocialCenterSettings() As SCSettings()
        Get
            Return _SocialCenterSettings
        End Get
        Set(ByVal value As SCSettings())
            _SocialCenterSettings = value
        End Set
    End Property

#End Region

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
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            Me.Name = New String(.ReadChars(32))

            Dim x As SCSettings
            ' Four slots, indexes 0 to 3, one for each settings block.
            ReDim SocialCenterSettings(3)
            For i As Integer = 1 To 4
                x = New SCSettings
                ' Each block is sixteen integers, and the reads without an assignment consume the
                ' ones SCSettings does not hold, which keeps the stream aligned for the next kept
                ' field.
                .ReadInt32()
                x.PostItem1 = .ReadInt32
                x.PostItem2 = .ReadInt32
                .ReadInt32()
                x.PraiseItem = .ReadInt32
                .ReadInt32()
                x.ObjectItem = .ReadInt32
                .ReadInt32()
                x.PostPrice = .ReadInt32
                .ReadInt32()

                .ReadInt32()
                x.ApplyPrice = .ReadInt32
                .ReadInt32()
                .ReadInt32()
                .ReadInt32()
                .ReadInt32()
                SocialCenterSettings(i - 1) = x
            Next

            ' Sixteen integers close the record; they are read and dropped, which leaves the
            ' reader past the end of this record.
            For i As Integer = 1 To 16
                .ReadInt32()
            Next
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            ' Stores the stream offset where this record begins.
            Me._position = .BaseStream.Position
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Name)
            For i As Integer = 1 To 4
                ' Each -1 sits exactly where Read skips a value; removing or moving one would
                ' shift every later field in the block.
                .Write(-1)
                .Write(SocialCenterSettings(i - 1).PostItem1)
                .Write(SocialCenterSettings(i - 1).PostItem2)
                .Write(-1)
                .Write(SocialCenterSettings(i - 1).PraiseItem)
                .Write(-1)
                .Write(SocialCenterSettings(i - 1).ObjectItem)
                .Write(-1)
                .Write(SocialCenterSettings(i - 1).PostPrice)
                .Write(-1)
                .Write(-1)
                .Write(SocialCenterSettings(i - 1).ApplyPrice)
                .Write(-1)
                .Write(-1)
                .Write(-1)
                .Write(-1)
            Next

            ' The sixteen trailing integers are always written as 0.
            For i As Integer = 1 To 16
                .Write(0)
            Next
        End With
    End Sub

End Class
End Namespace
