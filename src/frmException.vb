' Builds an error report from an exception, lets the user attach a file, and uploads both to a
' report server. The caller sets Exception and then calls Populate, which copies the exception's
' details into the form's controls. SendReport later reads those controls, not the exception.
' Picking a file through the open dialog sets _DoFile, so SendReport gzips that file and uploads
' it second, tagged with the id the server returned for the text report. The send button closes
' the form whether or not sending succeeded.
Imports System.IO.Compression
Public Class frmException
    Private _Exception As Exception
    Private _Sender As Object
    ''' <summary>
    ''' Stays False until the user confirms a file in the dialog, and nothing resets it afterwards.
    ''' </summary>
    Private _DoFile As Boolean = False
    Private _Preferences As Preferences

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Exception must be set first, because a Nothing exception fails here on the Message access.
    ''' </summary>
    Public Sub Populate()
        lblVersion.Text = Application.ProductVersion
        txtMessage.Text = _Exception.Message
        txtStackTrace.Text = _Exception.StackTrace
    End Sub
    Public Sub SendReport()
        Dim sErrorFolder As String = Application.StartupPath

        ' Deleting and recreating the folder clears files from an earlier report, so it holds only
        ' this report's text and attachment when it is opened later.
        If My.Computer.FileSystem.DirectoryExists(sErrorFolder & "\err") Then
            My.Computer.FileSystem.DeleteDirectory(sErrorFolder & "\err", FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        My.Computer.FileSystem.CreateDirectory(sErrorFolder & "\err")

        ' The report text is built from the controls, so any user edits to the message or stack
        ' boxes are what gets sent.
        My.Computer.FileSystem.WriteAllText(sErrorFolder & "\err\error.txt", "Version: " & lblVersion.Text & vbCrLf & "Message: " & txtMessage.Text & vbCrLf & "Stack: " & vbCrLf & txtStackTrace.Text & vbCrLf & "User message: " & txtDescription.Text & vbCrLf & "File: " & txtFilename.Text, False)

        Dim sFilename As String = ""
        If _DoFile Then
            Dim fiFile As New IO.FileInfo(txtFilename.Text)
            If fiFile.Exists Then
                Using fsFile As IO.FileStream = fiFile.OpenRead
                    ' Each And masks one attribute flag, so the file is accepted only when neither
                    ' the Hidden nor the System bit is set.
                    If Not (System.IO.File.GetAttributes(fiFile.FullName) And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden _
                    And Not (System.IO.File.GetAttributes(fiFile.FullName) And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then
                        ' This is a substring test, so extensions such as ".data" or ".userdata"
                        ' pass and ".txt" is refused.
                        If fiFile.Extension.Contains("data") Then
                            'compress the file into the err folder.

                            Using outFile As IO.FileStream = IO.File.Create(sErrorFolder & "\err\" & fiFile.Name & ".gz")
                                ' The compressor is disposed before outFile, which flushes the
                                ' gzip trailer before the output file closes.
                                Using Compress As New GZipStream(outFile, CompressionMode.Compress)
                                    sFilename = fiFile.Name & ".gz"
                                    fsFile.CopyTo(Compress)
                                End Using
                            End Using
                        Else
                            MsgBox("You cannot send that type of file.")
                            Exit Sub
                        End If
                    Else
                        MsgBox("You may not submit files flagged as system or hidden.")
                        Exit Sub
                    End If
                End Using
            Else
                MsgBox("The file you specified doesn't exist.")
                Exit Sub
            End If
        End If

        'we're in the root. 
        'All right. now upload it.
        Dim wcWeb As New System.Net.WebClient
        Dim bResponseArray As Byte() = wcWeb.UploadFile("http://reports.example/err/report.php?version=" & Application.ProductVersion, sErrorFolder & "\err\error.txt")
        Dim sResponse As String = System.Text.Encoding.UTF8.GetString(bResponseArray)

        Dim iLastId As Integer = 0
        ' A reply containing ERROR is shown and stops the send. Any other reply must parse as an
        ' integer, or CInt throws to the click handler.
        If sResponse.Contains("ERROR") Then MsgBox(sResponse) : Exit Sub
        iLastId = CInt(sResponse)
        'ok. server returns us a number that we will use in our next url to ensure the 
        'file and the txt are listed in the same area
        If _DoFile Then
            ' Passing reportid lets the server file the attachment under the text report it just
            ' created.
            bResponseArray = wcWeb.UploadFile("http://reports.example/err/report.php?version=" & Application.ProductVersion & "&reportid=" & iLastId, sErrorFolder & "\err\" & sFilename)
            sResponse = System.Text.Encoding.UTF8.GetString(bResponseArray)
            If sResponse.Contains("ERROR") Then MsgBox(sResponse) : Exit Sub
        End If
        Dim rResult As MsgBoxResult = MsgBox("Your error report has been sent. If you're curious, you can see what the contents of the error report are.", MsgBoxStyle.YesNo)

        If rResult = MsgBoxResult.Yes Then
            ' Explorer opens on the err folder, so the user can inspect error.txt and any .gz
            ' file.
            System.Diagnostics.Process.Start("explorer.exe", sErrorFolder & "\err")
        End If

    End Sub

    Public Property [Exception]() As Exception
        Get
            Return _Exception
        End Get
        Set(ByVal value As Exception)
            _Exception = value
        End Set
    End Property

    Public Property Sender() As Object
        Get
            Return _Sender
        End Get
        Set(ByVal value As Object)
            _Sender = value
        End Set
    End Property

    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal value As Preferences)
            _Preferences = value
        End Set
    End Property

    ''' <summary>
    ''' FileOk runs only when the user confirms a selection, so cancelling the dialog leaves _DoFile
    ''' unchanged.
    ''' </summary>
    Private Sub OpenFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFile.FileOk
        txtFilename.Text = OpenFile.FileName
        lblFileInfo.Visible = False
        txtFilename.Visible = True
        _DoFile = True
    End Sub
    Private Sub btnSendReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendReport.Click
        ' Failures in SendReport, such as a network error or a non-numeric server reply, are shown
        ' in one message box here.
        Try
            SendReport()
        Catch ex As Exception
            MsgBox("There was an error sending your report:" & ex.Message)
        Finally
            Me.Close()
        End Try
    End Sub

    Private Sub btnBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        OpenFile.ShowDialog()
    End Sub
End Class
