''' <summary>
''' Loads a whole binary spawn file into four lists when constructed and writes them back with
''' Write. The file starts with five Int32 values, a version and one count per list. Every creature
''' record follows, then the resource, dynamic and trigger records, in that order. Each call opens
''' its own stream in the shared reader, writer and file fields.
''' </summary>
Public Class NPCGenFile
    Private fh As System.IO.FileStream
    Private br As System.IO.BinaryReader
    Private bw As System.IO.BinaryWriter
    Public Version As Integer
    Public Creatures As New List(Of NPCGen.Creature)
    Public Resources As New List(Of NPCGen.Resource)
    Public Dynamics As New List(Of NPCGen.Dynamic)
    Public Triggers As New List(Of NPCGen.Trigger)

    Sub New(filename As String)
        ' Open File
        Try
            fh = New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            br = New System.IO.BinaryReader(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            ' On failure the object is still built, with Version 0 and empty lists.
            MsgBox("Error: Failed to open file: " & filename & "\r" & ex.Message)
            Exit Sub
        End Try

        ' Only per-record errors are caught below; a failed header read passes out of the
        ' constructor after the Finally block closes the file.
        Try
            Version = br.ReadInt32
            Dim MaxCreatures As Integer = br.ReadInt32
            Dim MaxResources As Integer = br.ReadInt32
            Dim MaxDynamics As Integer = br.ReadInt32
            Dim MaxTriggers As Integer = br.ReadInt32


            ' An Integer used as a condition is True when nonzero; a negative count passes, but
            ' its loop runs zero times.
            If MaxCreatures Then
                For I As Integer = 1 To MaxCreatures

                    ' A failing record ends only its own section. Records read so far stay in the
                    ' list, and the next section reads on from wherever the stream stopped.
                    Try
                        Creatures.Add(New NPCGen.Creature(br))
                    Catch ex As Exception
                        MsgBox("Failed on Creature #" & I)
                        Exit For
                    End Try

                Next
            End If

            If MaxResources Then
                For I As Integer = 1 To MaxResources

                    Try
                        Resources.Add(New NPCGen.Resource(br))
                    Catch ex As Exception
                        MsgBox("Failed on Resource #" & I)
                        Exit For
                    End Try

                Next
            End If

            If MaxDynamics Then
                For I As Integer = 1 To MaxDynamics

                    Try
                        Dynamics.Add(New NPCGen.Dynamic(br))
                    Catch ex As Exception
                        MsgBox("Failed on Dynamic #" & I)
                        Exit For
                    End Try

                Next
            End If

            If MaxTriggers Then
                For I As Integer = 1 To MaxTriggers

                    Try
                        Triggers.Add(New NPCGen.Trigger(br))
                    Catch ex As Exception
                        MsgBox("Failed on Trigger #" & I)
                        Exit For
                    End Try

                Next
            End If
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()

            br = Nothing
            fh = Nothing
        End Try
    End Sub

    Public Sub Write(filename As String)
        ' Open File
        Try
            ' Create replaces any existing file of that name.
            fh = New System.IO.FileStream(filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            bw = New System.IO.BinaryWriter(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & "\r" & ex.Message)
            Exit Sub
        End Try

        ' Write the Version
        bw.Write(Version)
        ' Write the Creatures, Resources, Dynamics, and Triggers Count
        bw.Write(Creatures.Count)
        bw.Write(Resources.Count)
        bw.Write(Dynamics.Count)
        bw.Write(Triggers.Count)

        ' Write Creatures
        For Each creature In Creatures
            ' Sections follow in the order the constructor reads them. The counts above come from
            ' the list sizes, so they match the records written here.
            creature.Write(bw)
        Next
        ' Write Resources
        For Each resource In Resources
            resource.Write(bw)
        Next
        ' Write Dynamics
        For Each dynamicEntry In Dynamics
            dynamicEntry.Write(bw)
        Next
        ' Write Triggers
        For Each Trigger In Triggers
            Trigger.Write(bw)
        Next


        ' Closing the writer flushes its buffer before the stream closes.
        bw.Close()
        fh.Close()

        bw = Nothing
        fh = Nothing
    End Sub
End Class
