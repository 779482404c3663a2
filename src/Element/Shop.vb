' Models a shop record made of an ID, a 32-character name, eight tabs of 48 integer item slots
' each, and one trailing integer. Read fills the tabs from the binary reader and Write emits the
' same fields in the same order, so the two must change together. Export lays out each tab's 48
' slots as an 8 by 6 XML grid. Clone copies every tab into a new Shop and appends it to this
' element's list. The Tabs and ShopTab.Name setters refuse edits that would break the fixed
' layout.
Imports System.ComponentModel

Namespace Element
Friend Class Shop : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Shop
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New Shop(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name

        ' ReDim(7) gives eight slots, the count the Tabs setter insists on. Each tab is rebuilt so
        ' the copy shares no ShopTab with the original.
        ReDim newElement.Tabs(7)
        For i As Integer = 1 To 8
            Dim newTab As New ShopTab
            newTab.Name = Me.Tabs(i - 1).Name

            ReDim newTab.Items(47)
            For j As Integer = 1 To 48
                newTab.Items(j - 1) = Me.Tabs(i - 1).Items(j - 1)
            Next j

            newElement.Tabs(i - 1) = newTab
        Next i

        newElement.UnknownIntegers = New List(Of Integer)(Me.UnknownIntegers)
        Me.ElementList.Add(newElement)

        Return newElement
    End Function

    Friend Overrides Function CanDelete() As Boolean
        Return True
    End Function

    Friend Overrides Sub Export()
        With Me.ElementFile.XmlWriter
            .WriteStartElement("Shop")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("Tabs")
            For i As Integer = 1 To 8
                .WriteStartElement("Tab" & i)
                .WriteElementString("Name", Me.Tabs(i - 1).Name)
                .WriteStartElement("Rows")
                ' id walks the flat Items array row by row: Row3 Item2 reads index (3-1)*6 + (2-1)
                ' = 13, and the last cell, Row8 Item6, reads 47.
                Dim id As Integer = 0
                For row As Integer = 1 To 8
                    .WriteStartElement("Row" & row)
                    For col As Integer = 1 To 6
                        .WriteElementString("Item" & col, Me.Tabs(i - 1).Items(id))
                        id += 1
                    Next col
                    .WriteEndElement()
                Next row
                .WriteEndElement() 'rows
                .WriteEndElement() 'tab
            Next i
            .WriteEndElement() 'tabs

            .WriteStartElement("UnknownIntegers")
            .WriteElementString("Integer1", Me.UnknownIntegers(0))
            .WriteEndElement()

            .WriteEndElement()
        End With
    End Sub

    Friend Overrides Sub Import()

    End Sub

    Friend Overrides Sub Read()
        With Me.ElementFile.BinaryReader
            Me.ID = .ReadInt32
            Me.Name = CStr(.ReadChars(32))

            ReDim Me.Tabs(7)
            For i As Integer = 1 To 8
                Dim newTab As New ShopTab
                ' Each tab on disk is a 10-character name followed by 48 four-byte item values.
                ' The array filled here is the 48-slot one that every ShopTab is created with.
                newTab.Name = CStr(.ReadChars(10))

                For j As Integer = 1 To 48
                    newTab.Items(j - 1) = .ReadInt32
                Next j

                Me.Tabs(i - 1) = newTab
            Next i

            Me.UnknownIntegers.Add(.ReadInt32)
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)

            For i As Integer = 1 To 8
                Dim tab As ShopTab = Me.Tabs(i - 1)
                WriteString(Me.ElementFile.BinaryWriter, 10, tab.Name)
                For j As Integer = 1 To 48
                    .Write(tab.Items(j - 1))
                Next j
            Next i

            ' The single trailing integer comes after all eight tabs, so UnknownIntegers must hold
            ' at least one value or Write and Export fail.
            .Write(Me.UnknownIntegers(0))
        End With
    End Sub

    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Tabs As ShopTab()
        Get
            Return _Tabs
        End Get
        Set(ByVal value As ShopTab())
            ' A rejected array shows a message and leaves the current tabs in place; only a length
            ' of eight is accepted.
            If value.Count <> 8 Then MsgBox("You cannot add or remove tabs.") : Exit Property
            _Tabs = value
        End Set
    End Property
    Private _Tabs As ShopTab()

    Public Class ShopTab

        <Category("Basic Information")> _
        <Description("Name of this tab. Cannot be longer than 10 unicode characters.")> _
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                ' Names over 10 characters are refused with a message, which keeps them within the
                ' 10-character slot that Read and Write use.
                If value.Length > 10 Then MsgBox("Cannot be longer than 10 characters.") : Exit Property
                _Name = Common.FixString(value)
            End Set
        End Property
        Private _Name As String

        <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
        Public Property Items As Integer()
            Get
                Return _Items
            End Get
            Set(ByVal value As Integer())
                _Items = value
            End Set
        End Property
        Private _Items(47) As Integer

    End Class

End Class
End Namespace
