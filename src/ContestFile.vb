''' <summary>
''' Loads and saves a contest file: an Int32 question count followed by that many questions, read
''' and written with UTF-16. If the file cannot be opened, a message box is shown and Questions
''' stays empty. Save likewise shows a message and writes nothing if it cannot open the file.
''' Otherwise FileMode.Create replaces any existing file. The streams are closed only after the last
''' question has been processed.
''' </summary>
Public Class ContestFile
    Private fh As IO.FileStream
    Private br As IO.BinaryReader
    Public Questions As New List(Of Contest.Question)

    Sub New(ByVal filename As String)
        Dim fh As IO.FileStream
        Dim br As IO.BinaryReader

        Try
            fh = New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            br = New IO.BinaryReader(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCr & ex.Message)
            Exit Sub
        End Try

        Dim qcount As Integer = br.ReadInt32()

        For i = 1 To qcount
            Questions.Add(New Contest.Question(br))
        Next

        br.Close()
        fh.Close()
    End Sub

    Sub New()

    End Sub

    Sub Save(ByVal filename As String)
        Dim fh As IO.FileStream
        Dim bw As IO.BinaryWriter

        Try
            fh = New IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
            bw = New IO.BinaryWriter(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file for writing: " & filename & vbCr & ex.Message)
            Return
        End Try

        bw.Write(Questions.Count)
        For i = 0 To Questions.Count - 1
            Questions(i).Save(bw)
        Next

        bw.Close()
        fh.Close()
    End Sub
End Class
