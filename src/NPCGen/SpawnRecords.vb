' Reads, writes and copies fixed-layout binary NPC spawn records: resource spawn points with
' nested resource entries and extra ID lists, dynamic-object placements, and timed triggers. Each
' class has a BinaryReader constructor that consumes one record from the current stream position.
' Each Write method emits the same fields in the same order. Each Clone builds an independent copy
' through the empty constructor. Records sit back to back in one stream, so any change to a
' field's type or order must be made in both the reading constructor and Write, or every later
' record is misread.
Imports System.IO
Namespace NPCGen
    '================================================================
    ' SPAWN DATA
    '================================================================
    Public Class Resource
        ''' <summary>
        ''' On disk the coordinates come in X, Z, Y order followed by the two spreads: five Singles,
        ''' 20 bytes.
        ''' </summary>
        Public X, Z, Y, Spread_X, Spread_Y As Single
        ''' <summary>
        ''' Count as read from the file. Write ignores it and writes Resources.Count, so after the
        ''' list is edited this field can be out of date.
        ''' </summary>
        Public ResourceCount As Integer
        Public Unknown1, Unknown2, Unknown3 As Byte
        Public Unknown4 As Integer
        Public Unknown5, Unknown6, Unknown7 As Byte
        Public Trigger As Integer
        Public Unknown9, Unknown10, Unknown11 As Byte
        Public Unknown12 As Byte
        Public Unknown13 As Integer

        ''' <summary>
        ''' Unlike the resource count, this is written back as stored, so it must equal
        ''' AddedIDs.Count for a written record to read back with the same layout.
        ''' </summary>
        Public AddedIDCount As Integer
        Public Resources As New List(Of Resourced)
        Public AddedIDs As New List(Of Integer)
        ''' <summary>
        ''' Each Resourced is cloned and the ID list is refilled, so edits to the copy's lists never
        ''' reach this record. ResourceCount is not set on the copy, and Write does not use it.
        ''' </summary>
        Public Function Clone() As Resource
            Dim Dst As New Resource
            Dst.X = X
            Dst.Z = Z
            Dst.Y = Y
            Dst.Spread_X = Spread_X
            Dst.Spread_Y = Spread_Y
            Dst.Unknown1 = Unknown1
            Dst.Unknown2 = Unknown2
            Dst.Unknown3 = Unknown3
            Dst.Unknown4 = Unknown4
            Dst.Unknown5 = Unknown5
            Dst.Unknown6 = Unknown6
            Dst.Unknown7 = Unknown7
            Dst.Trigger = Trigger
            Dst.Unknown9 = Unknown9
            Dst.Unknown10 = Unknown10
            Dst.Unknown11 = Unknown11
            Dst.Unknown12 = Unknown12
            Dst.Unknown13 = Unknown13
            Dst.AddedIDCount = AddedIDCount

            For Each Res In Resources
                Dst.Resources.Add(Res.Clone())
            Next

            For Each ID In AddedIDs
                Dst.AddedIDs.Add(ID)
            Next

            Return Dst

        End Function
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Reads a 50-byte header, then ResourceCount Resourced entries of 20 bytes each, then
        ''' AddedIDCount Int32s. The header is five Singles, the resource count, three bytes, an
        ''' Int32, three bytes, Trigger, four bytes and two Int32s. For example, 2 resources and 1
        ''' added ID take 50 + 40 + 4 = 94 bytes, and the reader is left just past them.
        ''' </summary>
        Public Sub New(ByRef br As BinaryReader)
            X = br.ReadSingle
            Z = br.ReadSingle
            Y = br.ReadSingle
            Spread_X = br.ReadSingle
            Spread_Y = br.ReadSingle
            ResourceCount = br.ReadInt32
            Unknown1 = br.ReadByte
            Unknown2 = br.ReadByte
            Unknown3 = br.ReadByte
            Unknown4 = br.ReadInt32
            Unknown5 = br.ReadByte
            Unknown6 = br.ReadByte
            Unknown7 = br.ReadByte
            Trigger = br.ReadInt32
            Unknown9 = br.ReadByte
            Unknown10 = br.ReadByte
            Unknown11 = br.ReadByte
            Unknown12 = br.ReadByte
            Unknown13 = br.ReadInt32
            AddedIDCount = br.ReadInt32

            ' A count of 0 adds nothing. A negative count also adds nothing, because a For loop
            ' from 1 to a value below 1 runs zero times.
            If ResourceCount <> 0 Then
                For i = 1 To ResourceCount
                    Resources.Add(New Resourced(br))
                Next
            End If
            ' Only a positive count reads IDs; zero or negative leaves the list empty and consumes
            ' no bytes.
            If AddedIDCount > 0 Then
                For i = 1 To AddedIDCount
                    AddedIDs.Add(br.ReadInt32)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Emits the fields in the exact order the reading constructor consumes them. A record read
        ''' and written back unchanged therefore gives the same bytes, as long as AddedIDCount
        ''' matches the list.
        ''' </summary>
        Public Sub Write(ByRef bw As BinaryWriter)
            bw.Write(X)
            bw.Write(Z)
            bw.Write(Y)
            bw.Write(Spread_X)
            bw.Write(Spread_Y)
            ' The list's live count is written, so adding or removing entries needs no manual
            ' count update.
            bw.Write(Resources.Count)
            bw.Write(Unknown1)
            bw.Write(Unknown2)
            bw.Write(Unknown3)
            bw.Write(Unknown4)
            bw.Write(Unknown5)
            bw.Write(Unknown6)
            bw.Write(Unknown7)
            bw.Write(Trigger)
            bw.Write(Unknown9)
            bw.Write(Unknown10)
            bw.Write(Unknown11)
            bw.Write(Unknown12)
            bw.Write(Unknown13)
            bw.Write(AddedIDCount)
            For Each Res In Resources
                Res.Write(bw)
            Next
            For Each ID In AddedIDs
                bw.Write(ID)
            Next

        End Sub

    End Class

    '================================================================
    ' SPAWN RESOURCE DATA CHUNK
    '================================================================
    Public Class Resourced
        ''' <summary>
        ''' Five Int32s, 20 bytes, read and written in this declaration order.
        ''' </summary>
        Public [Unknown1], ID, Respawn, Amount, Unknown2 As Integer
        Public Function Clone() As Resourced
            Dim Dst As New Resourced
            Dst.Unknown1 = Unknown1
            Dst.ID = ID
            Dst.Respawn = Respawn
            Dst.Amount = Amount
            Dst.Unknown2 = Unknown2
            Return Dst
        End Function
        Public Sub New()

        End Sub
        Public Sub New(ByRef br As BinaryReader)
            [Unknown1] = br.ReadInt32
            ID = br.ReadInt32
            Respawn = br.ReadInt32
            Amount = br.ReadInt32
            Unknown2 = br.ReadInt32
        End Sub
        Public Sub Write(ByRef bw As BinaryWriter)
            bw.Write([Unknown1])
            bw.Write(ID)
            bw.Write(Respawn)
            bw.Write(Amount)
            bw.Write(Unknown2)
        End Sub
    End Class

    '================================================================
    ' DYNAMIC STRUCTURE CHUNK
    '================================================================
    Public Class Dynamic
        ''' <summary>
        ''' A Dynamic record is 24 bytes: ID, three Singles in X, Z, Y order, three bytes, an Int32
        ''' and a final byte.
        ''' </summary>
        Public ID As Integer
        Public X, Z, Y As Single
        Public Unknown1 As Byte
        Public Unknown2 As Byte
        Public Unknown3 As Byte
        Public Unknown4 As Integer
        Public Unknown5 As Byte

        Public Function Clone() As Dynamic
            Dim Dst As New Dynamic
            Dst.ID = ID
            Dst.X = X
            Dst.Z = Z
            Dst.Y = Y
            Dst.Unknown1 = Unknown1
            Dst.Unknown2 = Unknown2
            Dst.Unknown3 = Unknown3
            Dst.Unknown4 = Unknown4
            Dst.Unknown5 = Unknown5
            Return Dst
        End Function
        Public Sub New()

        End Sub
        Public Sub New(ByRef br As BinaryReader)
            ID = br.ReadInt32
            X = br.ReadSingle
            Z = br.ReadSingle
            Y = br.ReadSingle
            Unknown1 = br.ReadByte
            Unknown2 = br.ReadByte
            Unknown3 = br.ReadByte
            Unknown4 = br.ReadInt32
            Unknown5 = br.ReadByte
        End Sub
        Public Sub Write(ByRef bw As BinaryWriter)
            bw.Write(ID)
            bw.Write(X)
            bw.Write(Z)
            bw.Write(Y)
            bw.Write(Unknown1)
            bw.Write(Unknown2)
            bw.Write(Unknown3)
            bw.Write(Unknown4)
            bw.Write(Unknown5)
        End Sub
    End Class

    '================================================================
    ' TRIGGER CHUNK
    '================================================================
    Public Class Trigger
        ''' <summary>
        ''' Timed event record, 200 bytes in all. The name is a fixed 128-byte GB2312 field. Start and
        ''' end times are six Int32 each, followed by Duration.
        ''' </summary>
        Public ID, Unknown2 As Integer
        Public Name As String
        Public Unknown3 As Byte
        Public Unknown4, Unknown5 As Integer
        Public Unknown6, Unknown7 As Byte

        ''' <summary>
        ''' Six Int32s per time, 24 bytes each, read and written in the order year, month, day of
        ''' week, day, hour, minute.
        ''' </summary>
        Public YearStart, MonthStart, DayOfWeekStart, DayStart, HourStart, MinuteStart As Integer ' start
        Public YearEnd, MonthEnd, DayOfWeekEnd, DayEnd, HourEnd, MinuteEnd As Integer  ' end
        Public Duration As Integer
        Public Unknown8 As Byte

        ''' <summary>
        ''' Copies field by field. Name can be shared because .NET strings are immutable.
        ''' </summary>
        Public Function Clone() As Trigger
            Dim Dst As New Trigger
            Dst.ID = ID
            Dst.Unknown2 = Unknown2
            Dst.Name = Name
            Dst.Unknown3 = Unknown3
            Dst.Unknown4 = Unknown4
            Dst.Unknown5 = Unknown5
            Dst.Unknown6 = Unknown6
            Dst.Unknown7 = Unknown7
            Dst.YearStart = YearStart
            Dst.MonthStart = MonthStart
            Dst.DayOfWeekStart = DayOfWeekStart
            Dst.DayStart = DayStart
            Dst.HourStart = HourStart
            Dst.MinuteStart = MinuteStart
            Dst.YearEnd = YearEnd
            Dst.MonthEnd = MonthEnd
            Dst.DayOfWeekEnd = DayOfWeekEnd
            Dst.DayEnd = DayEnd
            Dst.HourEnd = HourEnd
            Dst.MinuteEnd = MinuteEnd
            Dst.Duration = Duration
            Dst.Unknown8 = Unknown8
            Return Dst

        End Function

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Always takes 128 bytes for the name whatever its text length, which keeps every later
        ''' field at a fixed offset within the 200 bytes.
        ''' </summary>
        Public Sub New(ByRef br As BinaryReader)
            ID = br.ReadInt32
            Unknown2 = br.ReadInt32
            Name = ConvertFromGB2312(br.ReadBytes(128))
            Unknown3 = br.ReadByte
            Unknown4 = br.ReadInt32
            Unknown5 = br.ReadInt32
            Unknown6 = br.ReadByte
            Unknown7 = br.ReadByte
            YearStart = br.ReadInt32
            MonthStart = br.ReadInt32
            DayOfWeekStart = br.ReadInt32
            DayStart = br.ReadInt32
            HourStart = br.ReadInt32
            MinuteStart = br.ReadInt32
            YearEnd = br.ReadInt32
            MonthEnd = br.ReadInt32
            DayOfWeekEnd = br.ReadInt32
            DayEnd = br.ReadInt32
            HourEnd = br.ReadInt32
            MinuteEnd = br.ReadInt32
            Duration = br.ReadInt32
            Unknown8 = br.ReadByte
        End Sub
        ''' <summary>
        ''' Writes the same 200-byte layout the constructor reads. The name is forced to exactly 128
        ''' bytes below so the time fields land at their fixed offsets.
        ''' </summary>
        Public Sub Write(ByRef bw As BinaryWriter)
            bw.Write(ID)
            bw.Write(Unknown2)
            Dim ByteName() As Byte = ConvertToGB2312(Name)
            ' Pads the encoded name with zero bytes up to 128, or cuts it to 128. A cut can split
            ' a two-byte GB2312 character.
            ReDim Preserve ByteName(127)
            bw.Write(ByteName)
            bw.Write(Unknown3)
            bw.Write(Unknown4)
            bw.Write(Unknown5)
            bw.Write(Unknown6)
            bw.Write(Unknown7)
            bw.Write(YearStart)
            bw.Write(MonthStart)
            bw.Write(DayOfWeekStart)
            bw.Write(DayStart)
            bw.Write(HourStart)
            bw.Write(MinuteStart)
            bw.Write(YearEnd)
            bw.Write(MonthEnd)
            bw.Write(DayOfWeekEnd)
            bw.Write(DayEnd)
            bw.Write(HourEnd)
            bw.Write(MinuteEnd)
            bw.Write(Duration)
            bw.Write(Unknown8)
        End Sub

    End Class
End Namespace
