' Loads and saves a list of path records stored as a 4-byte signature, an Int32 count, then each
' Path.Path record in turn. The constructor fills Paths from a file, and Save writes the current
' list back out.
Imports System.IO
Public Class PathFile
    Dim fh As FileStream
    Dim bw As BinaryWriter
    Public Paths As New List(Of Path.Path)

    Public Sub New(ByVal filename As String)
        Dim fh As FileStream
        Dim br As BinaryReader

        ' Open the file.
        Try
            ' If opening fails, the message is shown and the object is left with Paths empty.
            fh = New FileStream(filename, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fh, System.Text.Encoding.ASCII)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCr & ex.Message)
            Exit Sub
        End Try
        Try
            ' The 4-byte signature is skipped without being checked.
            br.ReadBytes(4)
            Dim count = br.ReadInt32
            For i = 1 To count
                Paths.Add(New Path.Path(br))
            Next
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()
        End Try

    End Sub

    Public Sub New()

    End Sub

    Public Sub Save(ByVal filename As String)
        fh = New FileStream(filename, FileMode.Create, FileAccess.Write)
        bw = New BinaryWriter(fh, System.Text.Encoding.ASCII)

        ' Writes exactly four ASCII bytes, so the reader's fixed 4-byte skip stays aligned.
        bw.Write("DIMP".ToCharArray(), 0, 4)
        bw.Write(Paths.Count)
        For Each p In Paths
            p.Save(bw)
        Next

        bw.Close()
        fh.Close()
    End Sub

End Class
