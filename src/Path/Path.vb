' Holds one path entry, an ID and a GB2312-encoded string, and converts it to and from its
' length-prefixed binary form; PathFile reads and writes a list of these.
Imports System.IO
Namespace Path
''' <summary>
''' Record: Int32 ID, Int32 byte length, then that many GB2312 bytes with no terminator.
''' </summary>
Public Class Path
    Private _id As Integer
    Private _path As String

    Public Sub New(ByRef br As BinaryReader)
        _id = br.ReadInt32
        Dim len = br.ReadInt32
        _path = ConvertFromGB2312(br.ReadBytes(len))
    End Sub

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The length written is the encoded byte count, not the string's character count. Two-byte
    ''' GB2312 characters are therefore counted correctly, and the constructor reads back exactly
    ''' that many bytes.
    ''' </summary>
    Public Sub Save(ByRef bw As BinaryWriter)
        bw.Write(_id)
        Dim encpath() As Byte = ConvertToGB2312(_path)
        bw.Write(encpath.Count)
        bw.Write(encpath)
    End Sub

    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return _path
        End Get
        Set(ByVal value As String)
            _path = value
        End Set
    End Property

End Class

End Namespace
