' Loads and saves a whole policy file: a signature and a controller count, followed by that many
' controller records. Each record is parsed by ActionController and its nested readers from one
' shared BinaryReader. If the file cannot be opened, a message is shown and the object stays
' empty. Save rewrites the file from the in-memory lists.
Imports JadeEdit.AIPolicy

Public Class AIPolicyFile
    Dim fh As System.IO.FileStream
    Dim br As System.IO.BinaryReader
    Dim bw As System.IO.BinaryWriter
    Public Signature As Integer
    Public ActionControllers As New List(Of ActionController)

    Public Sub New(ByVal filename As String)
        Dim numActionControllers As Integer

        Try
            fh = New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            br = New IO.BinaryReader(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCr & ex.Message)
            Exit Sub
        End Try

        Try
            Signature = br.ReadInt32()
            numActionControllers = br.ReadInt32()
            For i = 1 To numActionControllers
                Try
                    ' If a controller fails to read, the loop stops and keeps the controllers read
                    ' before it, so a later Save writes only those.
                    ActionControllers.Add(New ActionController(br))
                Catch ex As Exception
                    MsgBox("Failed on reading #" & i)
                    Exit For
                End Try
            Next
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()
        End Try
    End Sub

    Public Sub Save(ByVal filename As String)
        Try
            ' FileMode.Create truncates any existing file, so the output holds only what this Save
            ' writes.
            fh = New IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write)
            bw = New IO.BinaryWriter(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCr & ex.Message)
            Exit Sub
        End Try

        bw.Write(Signature)
        bw.Write(ActionControllers.Count)

        For Each ac As ActionController In ActionControllers
            ac.Save(bw)
        Next

        bw.Close()
        fh.Close()
    End Sub
End Class
