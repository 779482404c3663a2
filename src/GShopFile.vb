' Loads and saves the whole shop file: a 4-byte header kept as raw bytes, a counted list of items,
' then a counted list of categories. Both directions use a Unicode BinaryReader or BinaryWriter,
' so the item and category classes see the same character width when reading and writing.
Imports System.IO

Public Class GShopFile

    Friend fh As FileStream
    Friend br As BinaryReader
    Friend bw As BinaryWriter
    Public header As Byte()
    Public GShopItems As New List(Of GShop.GShopItem)
    Public GShopCategories As New List(Of GShop.GShopCategory)

    Sub New(ByVal filename As String)

        Try
            fh = New FileStream(filename, FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file: " & filename & vbCrLf & ex.Message)
            ' If the file cannot be opened, the object keeps no header and empty lists.
            Exit Sub
        End Try

        ' There is no Catch, so a read error still reaches the caller after Finally closes the
        ' file.
        Try
            header = br.ReadBytes(4)
            Dim iNumGShopItems As Integer = br.ReadInt32
            For iIndex As Integer = 1 To iNumGShopItems
                GShopItems.Add(New GShop.GShopItem(br))
            Next
            Dim iNumCategories As Integer = br.ReadInt32
            For iIndex As Integer = 1 To iNumCategories
                GShopCategories.Add(New GShop.GShopCategory(br))
            Next
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()
        End Try

    End Sub

    Sub New()

    End Sub

    Sub Save(filename As String)
        ' Save uses its own local writer and stream and leaves the Friend fields untouched.
        Dim bw As BinaryWriter
        Dim fh As FileStream

        Try
            fh = New FileStream(filename, FileMode.Create, FileAccess.Write)
            bw = New BinaryWriter(fh, System.Text.Encoding.Unicode)
        Catch ex As Exception
            MsgBox("Error: Failed to open file for writing: " & filename & vbCrLf & ex.Message)
            Exit Sub
        End Try
        Try
            ' The header bytes read at load are written back unchanged, ahead of the item count.
            bw.Write(Me.header)
            bw.Write(Me.GShopItems.Count)
            For iItem As Integer = 0 To GShopItems.Count - 1
                GShopItems(iItem).Save(bw)
            Next
            bw.Write(Me.GShopCategories.Count)
            For iItem As Integer = 0 To GShopCategories.Count - 1
                GShopCategories(iItem).Save(bw)
            Next
        Finally
            ' A write that throws still releases the file.
            bw.Close()
            fh.Close()
        End Try
    End Sub

End Class
