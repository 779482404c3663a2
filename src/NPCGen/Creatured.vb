' Holds one fixed-size sub-record of 60 bytes: ten Int32, four Byte and four more Int32. The
' BinaryReader constructor reads it, and Write puts it back in the same order. Every field is a
' value type, so Clone copies them one by one and the copy shares nothing with the original.
Namespace NPCGen
Public Class Creatured
    Public ID As Integer
    Public Amount As Integer ' Maybe Max Amount
    Public Respawn As Integer ' Maybe Min Amount
    Public Unknown1 As Integer ' Either 16 or 0xFFFFFFFF
    Public Unknown2 As Integer ' Always 3333?
    Public Unknown3 As Integer ' ???
    Public Unknown4 As Integer ' Always 1?
    Public Unknown5 As Integer ' Always 1001?
    Public Unknown6 As Integer ' Always 0?
    Public Unknown7 As Integer ' Always 0?
    Public Unknown8 As Byte '0x00 - 0xFF or 1-?
    Public Unknown9 As Byte ' Always 0?
    Public Unknown10 As Byte ' Always 0?
    Public Unknown11 As Byte
    ''' <summary>
    ''' Kept as Integer, so reading and writing move its four bytes unchanged, with no float
    ''' conversion.
    ''' </summary>
    Public Unknown12 As Integer ' Actually a float, always 1.000?
    Public Unknown13 As Integer ' Float, always 0? Maybe positions?
    Public Unknown14 As Integer ' Float, always 0?
    Public Unknown15 As Integer ' Float, always 0?

    Public Function Clone() As Creatured
        Dim out As New NPCGen.Creatured
        out.ID = ID
        out.Amount = Amount
        out.Respawn = Respawn
        out.Unknown1 = Unknown1
        out.Unknown2 = Unknown2
        out.Unknown3 = Unknown3
        out.Unknown4 = Unknown4
        out.Unknown5 = Unknown5
        out.Unknown6 = Unknown6
        out.Unknown7 = Unknown7
        out.Unknown8 = Unknown8
        out.Unknown9 = Unknown9
        out.Unknown10 = Unknown10
        out.Unknown11 = Unknown11
        out.Unknown12 = Unknown12
        out.Unknown13 = Unknown13
        out.Unknown14 = Unknown14
        out.Unknown15 = Unknown15

        Return out
    End Function

    ''' <summary>
    ''' Leaves every field at 0, for Clone to fill in.
    ''' </summary>
    Sub New()

    End Sub
    Sub New(ByRef br As System.IO.BinaryReader)
        ID = br.ReadInt32
        Amount = br.ReadInt32
        Respawn = br.ReadInt32
        Unknown1 = br.ReadInt32
        Unknown2 = br.ReadInt32
        Unknown3 = br.ReadInt32
        Unknown4 = br.ReadInt32
        Unknown5 = br.ReadInt32
        Unknown6 = br.ReadInt32
        Unknown7 = br.ReadInt32
        ' These are single bytes with no padding, so the next Int32 starts right after the fourth
        ' one, at offset 44.
        Unknown8 = br.ReadByte
        Unknown9 = br.ReadByte
        Unknown10 = br.ReadByte
        Unknown11 = br.ReadByte
        Unknown12 = br.ReadInt32
        Unknown13 = br.ReadInt32
        Unknown14 = br.ReadInt32
        Unknown15 = br.ReadInt32
    End Sub

    ''' <summary>
    ''' Byte fields pick the one-byte Write overload and Integer fields the four-byte one, so the
    ''' output size matches what the constructor consumes.
    ''' </summary>
    Sub Write(ByRef bw As System.IO.BinaryWriter)
        bw.Write(ID)
        bw.Write(Amount)
        bw.Write(Respawn)
        bw.Write(Unknown1)
        bw.Write(Unknown2)
        bw.Write(Unknown3)
        bw.Write(Unknown4)
        bw.Write(Unknown5)
        bw.Write(Unknown6)
        bw.Write(Unknown7)
        bw.Write(Unknown8)
        bw.Write(Unknown9)
        bw.Write(Unknown10)
        bw.Write(Unknown11)
        bw.Write(Unknown12)
        bw.Write(Unknown13)
        bw.Write(Unknown14)
        bw.Write(Unknown15)

    End Sub
End Class
End Namespace
