' Keeps editor settings in a small versioned binary file in the working directory, and loads a
' global element file on demand when that option is on. Load assigns values through the property
' setters, so their side effects apply while loading. Save always writes the current format.
' ElementFile builds the element file on first use and caches it until EnableGlobalElements is set
' again.
Imports System.IO
Public Class Preferences
    ''' <summary>
    ''' Format version written by Save; Load compares the file's version byte against 1 to decide
    ''' which fields are present.
    ''' </summary>
    Private Const _Version As Integer = 1
    Private Version As Integer

    Private _EnableGlobalElements As Boolean = False
    Private _GlobalElementsFilename As String = ""
    Private _CheckUpdates As Boolean = False
    Private _CheckUpdatesUseProxy As Boolean = False

    Private _ElementFile As Element.ElementFile = Nothing
    Private _GlobalElementsLoaded As Boolean = False

    Public Sub Load()
        Dim fh As FileStream
        Dim br As BinaryReader
        Dim UpgradeCfg As Boolean
        Try
            ' The path is relative, so it resolves against the current working directory. If the
            ' file cannot be opened, the defaults are written out and nothing is read.
            fh = New FileStream(".\JadeEdit.cfg", FileMode.Open, FileAccess.Read)
        Catch ex As Exception
            Me.Save()
            Exit Sub
        End Try
        br = New BinaryReader(fh)
        Try
            Version = br.ReadByte

            UpgradeCfg = False
            ' A version 0 file has no proxy flag. Saving after the read rewrites it in the version
            ' 1 layout, with that flag left False.
            If Version < 1 Then UpgradeCfg = True

            EnableGlobalElements = br.ReadBoolean
            ' The setter checks that the file exists. If it does not, the old name is kept and
            ' global elements are switched off, overriding the flag read just above.
            GlobalElementsFilename = br.ReadString
            CheckUpdates = br.ReadBoolean
            If Version >= 1 Then
                CheckUpdatesUseProxy = br.ReadBoolean
            End If
        Finally
            ' The file is released whether or not the read went through.
            br.Close()
            fh.Close()
            br = Nothing
            fh = Nothing
        End Try
        ' Runs only after a complete read; an exception while reading passes through the Finally
        ' block and skips the rewrite.
        If UpgradeCfg Then Save()

    End Sub

    Public Sub Save()
        Dim fh As FileStream
        Dim br As BinaryWriter
        Try
            fh = New FileStream(".\JadeEdit.cfg", FileMode.Create, FileAccess.Write)
        Catch ex As Exception
            MsgBox("Failed to save preferences to file: " & vbCr & ex.Message)
            Exit Sub
        End Try
        br = New BinaryWriter(fh)
        br.Write(CByte(_Version))
        br.Write(EnableGlobalElements)
        br.Write(GlobalElementsFilename)
        br.Write(CheckUpdates)
        br.Write(CheckUpdatesUseProxy)
        br.Close()
        fh.Close()
        br = Nothing
        fh = Nothing
    End Sub

    Public Property EnableGlobalElements() As Boolean
        Get
            Return _EnableGlobalElements
        End Get
        Set(ByVal value As Boolean)
            _EnableGlobalElements = value
            ' Any assignment, even of the same value, drops the cached element file, so the next
            ' ElementFile access loads it anew.
            _ElementFile = Nothing
            _GlobalElementsLoaded = False

        End Set
    End Property

    Public Property GlobalElementsFilename() As String
        Get
            Return _GlobalElementsFilename
        End Get
        Set(ByVal value As String)
            ' Changing the name does not clear the cached element file; only setting
            ' EnableGlobalElements does.
            If System.IO.File.Exists(value) Then
                _GlobalElementsFilename = value
            Else
                _EnableGlobalElements = False
            End If

        End Set
    End Property

    Public Property CheckUpdates() As Boolean
        Get
            Return _CheckUpdates
        End Get
        Set(ByVal value As Boolean)
            _CheckUpdates = value
        End Set
    End Property


    Public Property CheckUpdatesUseProxy() As Boolean
        Get
            Return _CheckUpdatesUseProxy
        End Get
        Set(ByVal value As Boolean)
            _CheckUpdatesUseProxy = value
        End Set
    End Property

    Friend ReadOnly Property ElementFile() As Element.ElementFile
        Get
            If _EnableGlobalElements And _GlobalElementsLoaded Then
                Return _ElementFile
            Else
                If _EnableGlobalElements And Not _GlobalElementsLoaded Then
                    Try
                        _ElementFile = New Element.ElementFile(Me.GlobalElementsFilename)
                    Catch ex As Exception
                        _ElementFile = Nothing
                        MsgBox("Failed to load the global elements file! Will work without it.")
                    End Try

                    ' After a failed load the loaded flag stays False, so each later access tries
                    ' again and shows the message again.
                    If _ElementFile IsNot Nothing Then
                        _GlobalElementsLoaded = True
                    End If
                    Return _ElementFile
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

End Class
