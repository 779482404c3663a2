' Parses one action set from the stream and writes it back in the same layout: version, ID, three
' flag bytes, a 128-byte name field, one condition tree, then a count-prefixed list of procedures.
Namespace AIPolicy
Public Class ActionSet
    Public Version As Integer
    Public ID As Integer
    Public Flags As Byte()
    Public Name As String
    Private _NameBytes As Byte()
    Public Conditions As Condition
    Public Procedures As New List(Of Procedure)

    Public Sub New(ByRef br As IO.BinaryReader)
        Version = br.ReadInt32()
        ID = br.ReadInt32()
        Flags = br.ReadBytes(3)

        ' Name is a fixed 128-byte GB2312 field; Save writes these original bytes, so Name itself is
        ' never written.
        _NameBytes = br.ReadBytes(128)
        Name = ConvertFromGB2312(_NameBytes)

        Conditions = New Condition(br)

        Dim numProcedures As Integer = br.ReadInt32()
        For i = 1 To numProcedures
            Procedures.Add(New Procedure(br))
        Next
    End Sub

    Public Sub Save(ByRef bw As IO.BinaryWriter)
        bw.Write(Version)
        bw.Write(ID)
        bw.Write(Flags)
        ' Because Save writes _NameBytes rather than Name, the field stays exactly 128 bytes long,
        ' and any change made to Name never reaches the file.
        bw.Write(_NameBytes)

        Conditions.Save(bw)

        bw.Write(Procedures.Count)
        For Each proc As Procedure In Procedures
            proc.Save(bw)
        Next
    End Sub
End Class
End Namespace
