' Reads and writes one NPC dialog record of an element file. A record holds an ID, a 64-character
' name and a list of sub-dialogs, each with text of any length and a list of fixed-size responses.
' The constructor stores the file's version. When the file has a reader open, it also records the
' stream position and reads the record at once, so callers must place the reader at the record
' first. Write emits the fields in the order Read consumes them. Clone builds a deep copy and
' registers it in the owning file's dialog list.
Imports System.IO

Namespace Element

Class NPCDialogText
    ''' <summary>
    ''' _position is the stream offset where this record starts; it is set when the record is read
    ''' and again on every Write.
    ''' </summary>
    Friend _position, _version, _size As Integer
    Friend _ElementFile As ElementFile

    Sub New(ByRef ElementFile As ElementFile)
        _ElementFile = ElementFile
        _version = _ElementFile.Version
        ' With no reader the dialog starts empty, with ID 0, no name and no sub-dialogs, and
        ' Position stays 0 until Write runs.
        If ElementFile.BinaryReader IsNot Nothing Then
            _position = ElementFile.BinaryReader.BaseStream.Position
            Read()
        End If
    End Sub

    Public Overrides Function ToString() As String
        ' For example, ID 12 and Name "Guard" give "12: Guard".
        Return ID & ": " & Name
    End Function

    Friend Function Clone() As NPCDialogText
        ' The copy gets new SubDialog and Response objects, so editing the clone's lists never
        ' changes this dialog. The ID is copied unchanged, so the caller must assign a new one to
        ' keep IDs unique as the ID property's description requires.
        Dim NPCD As New NPCDialogText(ElementFile)
        NPCD.ID = Me.ID
        NPCD.Name = Me.Name
        For Each oSubDialog As SubDialog In Me.SubDialogs
            Dim newSubDialog As New SubDialog With {.ID = oSubDialog.ID, .Unknown = oSubDialog.Unknown, .Text = oSubDialog.Text}
            For Each oResponse As Response In oSubDialog.Responses
                newSubDialog.Responses.Add(New Response With {.ActionType = oResponse.ActionType, .Text = oResponse.Text, .Action = oResponse.Action})
            Next
            NPCD.SubDialogs.Add(newSubDialog)
        Next
        ' The clone is already in the owning file's NPCDialogs list when returned, so callers
        ' should not add it again.
        Me.ElementFile.NPCDialogs.Add(NPCD)
        Return NPCD
    End Function

    Friend Sub Read()
        With ElementFile.BinaryReader
            ID = .ReadInt32
            ' The name is a fixed 64-character field; the Name setter then passes it through
            ' Common.FixString.
            Name = New String(.ReadChars(64))
            Dim iNumSubDialogs As Integer = .ReadInt32
            Dim iSubDialog As Integer
            Dim iResponse As Integer
            Dim iSS As Integer
            ' The loop runs from 1, so exactly iNumSubDialogs entries are read, and a count of 0
            ' leaves SubDialogs empty.
            For iSubDialog = 1 To iNumSubDialogs
                Dim newSubDialog As SubDialog = New SubDialog
                newSubDialog.ID = .ReadInt32
                newSubDialog.Unknown = .ReadInt32
                ' Sub-dialog text has a length prefix: iSS is the number of characters that
                ' follow, so a prefix of 5 is followed by five characters.
                iSS = .ReadInt32
                newSubDialog.Text = New String(.ReadChars(iSS))

                ' Each response is a fixed record of action type, 64-character text and action.
                Dim responses As Integer = .ReadInt32
                For iResponse = 1 To responses
                    Dim newResponse As New Response
                    newResponse.ActionType = .ReadInt32
                    newResponse.Text = New String(.ReadChars(64))
                    newResponse.Action = .ReadInt32
                    newSubDialog.Responses.Add(newResponse)
                Next
                SubDialogs.Add(newSubDialog)
            Next

        End With
    End Sub

    Friend Sub Write()
        With ElementFile.BinaryWriter
            ' Records where this dialog begins in the output, so Position describes the written
            ' file.
            _position = .BaseStream.Position
            .Write(Me.ID)
            ' Uses the same 64-character width Read takes for the name.
            Common.WriteString(ElementFile.BinaryWriter, 64, Name)
            .Write(Me.SubDialogs.Count)
            For Each oSubDialog As SubDialog In Me.SubDialogs
                .Write(oSubDialog.ID)
                .Write(oSubDialog.Unknown)
                ' The length written here must equal the number of characters written on the next
                ' line, because Read uses it to decide how many characters to take.
                .Write(oSubDialog.Text.Length)
                .Write(oSubDialog.Text, 0, oSubDialog.Text.Length)
                .Write(oSubDialog.Responses.Count)
                For Each oResponse As Response In oSubDialog.Responses
                    .Write(oResponse.ActionType)
                    Common.WriteString(ElementFile.BinaryWriter, 64, oResponse.Text)
                    .Write(oResponse.Action)
                Next
            Next
        End With
    End Sub

#Region "variables"
    <System.ComponentModel.Category("Internal Information"), System.ComponentModel.Description("The position inside the file this dialog exists at.")>
    Public ReadOnly Property Position As Integer
        Get
            Return _position
        End Get
    End Property
    <System.ComponentModel.Category("Internal Information"), System.ComponentModel.Description("The version number of the file")>
    Public ReadOnly Property Version As Integer
        Get
            Return _version
        End Get
    End Property
    <System.ComponentModel.Category("Internal Information"), System.ComponentModel.Browsable(False), System.ComponentModel.Description("Reference to the ElementFile this dialog belongs to.")>
    Public ReadOnly Property ElementFile As ElementFile
        Get
            Return _ElementFile
        End Get
    End Property

    Private _ID As Integer
    <System.ComponentModel.Category("Basic Information"), System.ComponentModel.Description("ID number of this dialog. Must be unique. ")>
    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Private _Name As String
    <System.ComponentModel.Category("Basic Information"), System.ComponentModel.Description("Name of this dialog. Cannot be longer than 64 unicode characters.")>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            ' A longer value is refused with a message box and the previous name is kept. Exactly
            ' 64 characters, as Read supplies, is allowed.
            If value.Length > 64 Then
                MsgBox("Must be less than 64 characters")
                Exit Property
            End If
            _Name = Common.FixString(value)
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty list so Read and Clone can append without creating one.
    ''' </summary>
    Private _SubDialogs As New List(Of SubDialog)
    Public Property SubDialogs As List(Of SubDialog)
        Get
            Return _SubDialogs
        End Get
        Set(value As List(Of SubDialog))
            _SubDialogs = value
        End Set
    End Property

#End Region

#Region "Dialog and Response Classes"

    Class SubDialog
        Private _ID As Integer
        ''' <summary>
        ''' Read and written as a raw integer between the sub-dialog ID and its text length, and
        ''' nothing else here uses it.
        ''' </summary>
        Public Unknown As Integer
        Private _Text As String
        ''' <summary>
        ''' Starts empty so Read and Clone can append responses directly.
        ''' </summary>
        Private _Responses As New List(Of Response)

        Public Overrides Function ToString() As String
            Return "Subdialog " & ID
        End Function

        Public Property ID As Integer
            Get
                Return _ID
            End Get
            Set(value As Integer)
                _ID = value
            End Set
        End Property

        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = Common.FixString(value)
            End Set
        End Property

        Public Property Responses As List(Of Response)
            Get
                Return _Responses
            End Get
            Set(value As List(Of Response))
                _Responses = value
            End Set
        End Property
    End Class

    Class Response
        Private _ActionType As Integer
        Private _Text As String
        Private _Action As Integer

        Public Overrides Function ToString() As String
            Return Text
        End Function
        Public Property ActionType As Integer
            Get
                Return _ActionType
            End Get
            Set(value As Integer)
                _ActionType = value
            End Set
        End Property
        Public Property Text As String
            Get
                Return _Text
            End Get
            Set(value As String)
                _Text = Common.FixString(value)
            End Set
        End Property

        Public Property Action As Integer
            Get
                Return _Action
            End Get
            Set(value As Integer)
                _Action = value
            End Set
        End Property
    End Class

#End Region

End Class
End Namespace
