' Loads every task from a task data file laid out as a version byte, three flag bytes, a task
' count, then a table of Int32 offsets. Each task is read by seeking to its offset, so tasks may
' lie anywhere in the file and in any order. The version byte is passed on to the Task
' constructor.
Imports System.IO
Public Class TaskFile
    Dim fh As FileStream
    Dim br As BinaryReader

    Public version As Integer
    Public flags() As Byte
    Public Tasks As New List(Of Task.Task)
    Public Sub New(ByVal filename As String)
        Dim i As Integer

        ' Open the file.
        Try
            fh = New FileStream(filename, FileMode.Open, FileAccess.Read)
            ' The Unicode encoding applies to any character or string reads the Task constructor
            ' makes through this reader.
            br = New BinaryReader(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCr & ex.Message)
            Exit Sub
        End Try

        Try
            ' version
            version = br.ReadByte
            ' flags
            flags = br.ReadBytes(3)
            'count
            Dim count As Integer = br.ReadInt32

            Dim pos As New List(Of Integer)

            For i = 1 To count
                pos.Add(br.ReadInt32)
            Next
            For Each p In pos
                br.BaseStream.Position = p
                ' A task that fails to load is reported and skipped. Tasks can then hold fewer
                ' entries than count, and its indexes no longer match the offset table.
                Try
                    Tasks.Add(New Task.Task(br, version))
                Catch
                    MsgBox("Caught exception while loading task.data !")
                End Try
            Next
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()
        End Try
    End Sub

End Class
