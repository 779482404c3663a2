' Reads and writes one shop item record. In file order it holds an item ID and quantity, a
' 128-byte GB2312 icon path, two price and time-limit pairs, category and subcategory indexes, an
' ID, a 512-character description and a 32-character name. The reader constructor consumes the
' fields in that order and Save writes them in the same order, so the two must change together.
' The parameterless constructor gives a new item a default name and description and an empty icon
' path.
Imports System.IO

Namespace GShop
Public Class GShopItem

    Private _ItemID As Integer
    Private _ItemQty As Integer
    Private _IconPath As String
    Private _Item1Price As Integer
    Private _Item1TimeLimit As Integer 'in minutes
    Private _Item2Price As Integer
    Private _Item2TimeLimit As Integer 'in minutes
    Private _Category As Integer
    Private _SubCategory As Integer
    ''' <summary>
    ''' The record's own ID, read after SubCategory and before the description.
    ''' </summary>
    Public ID As Integer
    Private _Description As String
    Private _Name As String

    Sub New(ByRef br As BinaryReader)
        ItemID = br.ReadInt32
        ItemQty = br.ReadInt32
        ' The icon path is 128 raw GB2312 bytes, not Unicode, so it is read as bytes and converted.
        IconPath = Common.ConvertFromGB2312(br.ReadBytes(128))
        Item1Price = br.ReadInt32
        Item1TimeLimit = br.ReadInt32
        Item2Price = br.ReadInt32
        Item2TimeLimit = br.ReadInt32
        Category = br.ReadInt32
        SubCategory = br.ReadInt32
        ID = br.ReadInt32
        ' Through GShopFile's Unicode reader each character is two bytes, so the description takes
        ' 1024 bytes and the name that follows takes 64.
        Description = New String(br.ReadChars(512))
        Name = New String(br.ReadChars(32))
    End Sub

    Sub New()
        _Name = "New Item"
        _Description = "Description"
        _IconPath = ""
    End Sub

    Property ItemID As Integer
        Get
            Return _ItemID
        End Get
        Set(value As Integer)
            _ItemID = value
        End Set
    End Property

    Property ItemQty As Integer
        Get
            Return _ItemQty
        End Get
        Set(value As Integer)
            _ItemQty = value
        End Set
    End Property

    Property IconPath As String
        Get
            Return _IconPath
        End Get
        Set(value As String)
            _IconPath = value
        End Set
    End Property

    Property Item1Price As Integer
        Get
            Return _Item1Price
        End Get
        Set(value As Integer)
            _Item1Price = value
        End Set
    End Property

    Property Item1TimeLimit As Integer
        Get
            Return _Item1TimeLimit
        End Get
        Set(value As Integer)
            _Item1TimeLimit = value
        End Set
    End Property

    Property Item2Price As Integer
        Get
            Return _Item2Price
        End Get
        Set(value As Integer)
            _Item2Price = value
        End Set
    End Property


    Property Item2TimeLimit As Integer
        Get
            Return _Item2TimeLimit
        End Get
        Set(value As Integer)
            _Item2TimeLimit = value
        End Set
    End Property


    Property Category As Integer
        Get
            Return _Category
        End Get
        Set(value As Integer)
            _Category = value
        End Set
    End Property


    Property SubCategory As Integer
        Get
            Return _SubCategory
        End Get
        Set(value As Integer)
            _SubCategory = value
        End Set
    End Property

    Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Overloads Sub Save(ByRef bw As BinaryWriter)
        bw.Write(Me.ItemID)
        bw.Write(Me.ItemQty)
        Dim gb2312() As Byte = Common.ConvertToGB2312(Me.IconPath)
        ' ReDim Preserve sets the array to exactly 128 bytes. A shorter conversion is padded with
        ' zero bytes and a longer one is cut off, so the field always matches the 128 bytes the
        ' reader takes. For example, a 20-byte path gets 108 zero bytes appended.
        ReDim Preserve gb2312(127)
        bw.Write(gb2312)
        bw.Write(Me.Item1Price)
        bw.Write(Me.Item1TimeLimit)
        bw.Write(Me.Item2Price)
        bw.Write(Me.Item2TimeLimit)
        bw.Write(Me.Category)
        bw.Write(Me.SubCategory)
        bw.Write(Me.ID)
        ' Uses the same 512- and 32-character widths the reader uses for the description and name.
        Common.WriteString(bw, 512, Me.Description)
        Common.WriteString(bw, 32, Me.Name)
    End Sub

End Class
End Namespace
