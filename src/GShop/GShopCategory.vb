' Reads and writes one shop category record: an order value, a 64-character name and a counted
' list of 64-character subcategory names. The BinaryReader constructor reads these fields, and
' Save writes them back in the same order.
Imports System.IO

Namespace GShop
Public Class GShopCategory

    Public Order As Integer
    Private _Name As String
    Public SubCategories As New List(Of String)

    Sub New(ByRef br As BinaryReader)
        Order = br.ReadInt32
        Name = New String(br.ReadChars(64))
        ' The count comes before the names, and a count of 0 leaves SubCategories empty.
        Dim iCats As Integer = br.ReadInt32
        For iIndex As Integer = 1 To iCats
            SubCategories.Add(New String(br.ReadChars(64)))
        Next
    End Sub

    Sub New()

    End Sub

    Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Overloads Sub Save(ByRef bw As BinaryWriter)
        bw.Write(Me.Order)
        Common.WriteString(bw, 64, Me.Name)
        bw.Write(Me.SubCategories.Count)
        For iCat As Integer = 0 To SubCategories.Count - 1
            Common.WriteString(bw, 64, Me.SubCategories(iCat))
        Next
    End Sub

End Class
End Namespace
