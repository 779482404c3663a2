' Models a record holding an ID, a 32-character name, sixteen destinations and one trailing
' integer. Each destination carries a map ID, a 16-character name, three single-precision
' coordinates, a price and a required level. Read and Write move these through the element file's
' binary streams in one fixed order, Export writes them as numbered XML elements, and Clone builds
' an independent copy appended to this element's list. The Destinations setter and the Destination
' property setters reject values that would not fit that layout.
Imports System.ComponentModel

Namespace Element
Friend Class Skylord : Inherits Element

    Public Sub New(ByRef ElementFile As ElementFile)
        MyBase.New(ElementFile)
        _ListType = ListType.Skylord
    End Sub

    Friend Overrides Function Clone() As Element
        Dim newElement As New Skylord(ElementFile)
        newElement.ID = Me.ID
        newElement.Name = Me.Name

        ' Sixteen fresh Destination objects are built, so edits to the clone never reach the
        ' original's destinations.
        ReDim newElement.Destinations(15)
        For i As Integer = 1 To 16
            Dim newDestination As New Destination
            newDestination.Name = Me.Destinations(i - 1).Name
            newDestination.MapID = Me.Destinations(i - 1).MapID
            newDestination.X = Me.Destinations(i - 1).X
            newDestination.Y = Me.Destinations(i - 1).Y
            newDestination.Altitude = Me.Destinations(i - 1).Altitude
            newDestination.RequiredLevel = Me.Destinations(i - 1).RequiredLevel
            newDestination.Price = Me.Destinations(i - 1).Price
            newElement.Destinations(i - 1) = newDestination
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
            .WriteStartElement("Skylord")
            .WriteAttributeString("ver", Me.Version)

            .WriteElementString("ID", Me.ID)
            .WriteElementString("Name", Me.Name)

            .WriteStartElement("Destinations")
            For i As Integer = 1 To 16
                .WriteStartElement("Destination" & i)
                .WriteElementString("MapID", Me.Destinations(i - 1).MapID)
                .WriteElementString("Name", Me.Destinations(i - 1).Name)
                .WriteElementString("X", Me.Destinations(i - 1).X)
                .WriteElementString("Altitude", Me.Destinations(i - 1).Altitude)
                .WriteElementString("Y", Me.Destinations(i - 1).Y)
                .WriteElementString("Price", Me.Destinations(i - 1).Price)
                .WriteElementString("RequiredLevel", Me.Destinations(i - 1).RequiredLevel)
                .WriteEndElement()
            Next i
            .WriteEndElement()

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
            ' Read fills the backing field directly, so the ReDim meets the sixteen-entry rule of
            ' the Destinations setter instead of the setter checking it.
            ReDim _Destinations(15)
            For i As Integer = 1 To 16
                Dim newDestination As New Destination
                newDestination.MapID = .ReadInt32
                newDestination.Name = CStr(.ReadChars(16))
                newDestination.X = .ReadSingle
                ' On disk the coordinates come as X, then Altitude, then Y. Write uses the same
                ' order, and swapping them would misplace every later field.
                newDestination.Altitude = .ReadSingle
                newDestination.Y = .ReadSingle
                newDestination.Price = .ReadInt32
                newDestination.RequiredLevel = .ReadInt32
                Me._Destinations(i - 1) = newDestination
            Next i

            Me.UnknownIntegers.Add(.ReadInt32)
        End With
    End Sub

    Friend Overrides Sub Write()
        With Me.ElementFile.BinaryWriter
            ' Records the stream offset where this record starts, taken before any of its bytes
            ' are written.
            Me._position = CInt(.BaseStream.Position)

            .Write(Me.ID)
            WriteString(Me.ElementFile.BinaryWriter, 32, Me.Name)

            ' For Each writes every entry in the array, so the record size depends on the array
            ' holding exactly sixteen destinations, as Read and the setter arrange.
            For Each d As Destination In Me.Destinations
                .Write(d.MapID)
                WriteString(Me.ElementFile.BinaryWriter, 16, d.Name)
                .Write(d.X)
                .Write(d.Altitude)
                .Write(d.Y)
                .Write(d.Price)
                .Write(d.RequiredLevel)
            Next d

            .Write(Me.UnknownIntegers(0))
        End With
    End Sub

    <Editor(GetType(UITypeEditor.FixedCollectionEditor), GetType(Drawing.Design.UITypeEditor))> _
    Public Property Destinations As Destination()
        Get
            Return _Destinations
        End Get
        Set(ByVal value As Destination())
            ' A wrong-length array shows a message, and the existing destinations stay as they
            ' were.
            If value.Length <> 16 Then MsgBox("You cannot add or remove destinations.") : Exit Property
            _Destinations = value
        End Set
    End Property
    Private _Destinations As Destination()

    Public Class Destination
        Public Property MapID As Integer

        <Category("Basic Information")> _
        <Description("Name of this item. Cannot be longer than 32 unicode characters.")> _
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                ' Names longer than 16 characters are refused, matching the 16-character slot that
                ' Read and Write use for each destination name.
                If value.Length > 16 Then MsgBox("Cannot be larger than 16 characters.") : Exit Property
                _Name = Common.FixString(value)
            End Set
        End Property
        ''' <summary>
        ''' New destinations start with this name and a required level of 1 until Read or the editor
        ''' sets them.
        ''' </summary>
        Private _Name As String = "New Destination"
        Public Property X As Single
        Public Property Y As Single
        Public Property Altitude As Single
        <Editor(GetType(UITypeEditor.MoneyEditor), GetType(Drawing.Design.UITypeEditor))> _
        Public Property Price As Integer
        Public Property RequiredLevel As Integer
            Get
                Return _RequiredLevel
            End Get
            Set(ByVal value As Integer)
                ' Only values above 150 are refused; zero and negative levels pass through
                ' unchanged.
                If value > 150 Then MsgBox("Cannot be larger than 150.") : Exit Property
                _RequiredLevel = value
            End Set
        End Property
        Private _RequiredLevel As Integer = 1
    End Class

End Class
End Namespace
