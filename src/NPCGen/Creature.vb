' Holds one spawn record of a binary file: a fixed header of positions, rotations, spreads and
' integer fields, followed by a run of Creatured sub-records and a run of integer IDs. The reading
' constructor and Write walk the fields in the same order, so the two must stay in step for a
' record to read back byte for byte. Clone gives an independent copy, down to each sub-record.
Namespace NPCGen
Public Class Creature
    Public SpawnMode As Integer
    ''' <summary>
    ''' Used only while reading; Write emits Creatures.Count in this slot instead.
    ''' </summary>
    Public CreatureCount As Integer
    ''' <summary>
    ''' Stored in X, Z, Y order in the file, and both the reader and the writer follow that order.
    ''' </summary>
    Public X As Single
    Public Z As Single
    Public Y As Single
    Public Rotate_X As Single
    Public Rotate_Z As Single
    Public Rotate_Y As Single
    Public Spread_X As Single
    Public Spread_Z As Single
    Public Spread_Y As Single
    Public Behavior As Integer
    Public Unknown1 As Integer ' Probably multiplier of behavior
    Public Unknown2 As Byte ' Always 0?
    Public Unknown3 As Byte ' Always 1?
    Public Unknown4 As Byte ' ???
    Public Unknown5 As Integer '0/-1/0x00-0xFF
    Public Trigger As Integer '0xFFFFFFFF or 1-# of triggers
    Public Unknown7 As Integer
    Public Unknown8 As Integer
    ''' <summary>
    ''' Write emits this field as stored, not AddedIDs.Count, so it must equal the list length for
    ''' the record to read back.
    ''' </summary>
    Public AddedIDCount As Integer
    Public Unknown10 As Integer
    Public Creatures As New List(Of NPCGen.Creatured)
    Public AddedIDs As New List(Of Integer)

    ''' <summary>
    ''' Each Creatured is cloned and each ID copied, so editing the copy's lists leaves this record
    ''' untouched.
    ''' </summary>
    Public Function Clone() As Creature
        Dim out As New NPCGen.Creature
        out.SpawnMode = SpawnMode
        out.X = X
        out.Z = Z
        out.Y = Y
        out.Rotate_X = Rotate_X
        out.Rotate_Y = Rotate_Y
        out.Rotate_Z = Rotate_Z
        out.Spread_X = Spread_X
        out.Spread_Y = Spread_Y
        out.Spread_Z = Spread_Z
        out.Behavior = Behavior
        out.Unknown1 = Unknown1
        out.Unknown2 = Unknown2
        out.Unknown3 = Unknown3
        out.Unknown4 = Unknown4
        out.Unknown5 = Unknown5
        out.Trigger = Trigger
        out.Unknown7 = Unknown7
        out.Unknown8 = Unknown8
        out.Unknown10 = Unknown10
        out.AddedIDCount = AddedIDCount

        For Each item In Creatures
            out.Creatures.Add(item.Clone)
        Next
        For Each item In AddedIDs
            out.AddedIDs.Add(item)
        Next

        Return out
    End Function
    Sub New()
    End Sub
    ''' <summary>
    ''' The header takes 79 bytes: two Int32, nine Single, two Int32, three Byte and six Int32. A
    ''' record with 2 sub-records of 60 bytes and 1 ID therefore spans 79 + 120 + 4 = 203 bytes.
    ''' </summary>
    Sub New(ByRef br As System.IO.BinaryReader)
        SpawnMode = br.ReadInt32
        CreatureCount = br.ReadInt32
        X = br.ReadSingle
        Z = br.ReadSingle
        Y = br.ReadSingle
        Rotate_X = br.ReadSingle
        Rotate_Z = br.ReadSingle
        Rotate_Y = br.ReadSingle
        Spread_X = br.ReadSingle
        Spread_Z = br.ReadSingle
        Spread_Y = br.ReadSingle
        Behavior = br.ReadInt32
        Unknown1 = br.ReadInt32
        Unknown2 = br.ReadByte
        Unknown3 = br.ReadByte
        Unknown4 = br.ReadByte
        Unknown5 = br.ReadInt32
        Trigger = br.ReadInt32
        Unknown7 = br.ReadInt32
        Unknown8 = br.ReadInt32
        Unknown10 = br.ReadInt32
        AddedIDCount = br.ReadInt32

        ' A zero or negative count reads nothing.
        If CreatureCount > 0 Then
            For I As Integer = 1 To CreatureCount
                Creatures.Add(New NPCGen.Creatured(br))
            Next
        End If

        If AddedIDCount > 0 Then
            For i As Integer = 1 To AddedIDCount
                AddedIDs.Add(br.ReadInt32)
            Next
        End If
    End Sub

    Public Sub Write(ByRef bw As System.IO.BinaryWriter)
        bw.Write(SpawnMode)
        bw.Write(Creatures.Count)
        bw.Write(X)
        bw.Write(Z)
        bw.Write(Y)
        bw.Write(Rotate_X)
        bw.Write(Rotate_Z)
        bw.Write(Rotate_Y)
        bw.Write(Spread_X)
        bw.Write(Spread_Z)
        bw.Write(Spread_Y)
        bw.Write(Behavior)
        bw.Write(Unknown1)
        bw.Write(Unknown2)
        bw.Write(Unknown3)
        bw.Write(Unknown4)
        bw.Write(Unknown5)
        bw.Write(Trigger)
        bw.Write(Unknown7)
        bw.Write(Unknown8)
        bw.Write(Unknown10)
        bw.Write(AddedIDCount)
        For Each item In Creatures
            item.Write(bw)
        Next
        For Each item In AddedIDs
            bw.Write(item)
        Next

    End Sub
End Class

End Namespace
