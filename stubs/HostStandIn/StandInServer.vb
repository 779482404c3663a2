' Stand-in for the two hosts the program calls and that can't be reached from here: the update
' host (GET /version) and the error-report host (POST /err/report.php). A hosts-file entry points
' their names at this machine.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Class StandInServer
    Implements IDisposable

    Private Shared ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly _Version As String
    Private ReadOnly _Folder As String
    Private ReadOnly _Listener As New HttpListener

    ''' <summary>
    ''' version is what GET /version answers; reports are stored in numbered folders under folder.
    ''' </summary>
    Public Sub New(ByVal version As String, ByVal folder As String, Optional ByVal prefix As String = "http://*:80/")
        _Version = version
        _Folder = folder
        _Listener.Prefixes.Add(prefix)
    End Sub

    Public Sub Start()
        Directory.CreateDirectory(_Folder)
        _Listener.Start()
        Dim serving As New Thread(AddressOf Serve) With {.IsBackground = True}
        serving.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Close()
    End Sub

    Private Sub Serve()
        Do
            Dim context As HttpListenerContext
            Try
                context = _Listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Dim answer As String
            If context.Request.HttpMethod = "GET" And context.Request.Url.AbsolutePath = "/version" Then
                answer = _Version
            ElseIf context.Request.HttpMethod = "POST" And context.Request.Url.AbsolutePath = "/err/report.php" Then
                answer = Report(context.Request)
            Else
                context.Response.StatusCode = 404
                answer = "ERROR: not found"
            End If
            Dim body As Byte() = Encoding.UTF8.GetBytes(answer)
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' Files the uploaded file: a new report gets the next number, which is the answer; an
    ''' upload with reportid goes to that report.
    ''' </summary>
    Private Function Report(ByVal request As HttpListenerRequest) As String
        SyncLock _Listener
            Dim name As String = Nothing
            Dim content As Byte() = ReadUpload(request, name)
            If content Is Nothing Then Return "ERROR: no file was uploaded"

            Dim id As String = request.QueryString("reportid")
            If id Is Nothing Then
                id = CStr(Directory.GetDirectories(_Folder).Length + 1)
                Directory.CreateDirectory(Path.Combine(_Folder, id))
            ElseIf Not Directory.Exists(Path.Combine(_Folder, id)) Or Not IsNumeric(id) Then
                Return "ERROR: unknown report " & id
            End If
            File.WriteAllBytes(Path.Combine(_Folder, id, name), content)
            Return id
        End SyncLock
    End Function

    ''' <summary>
    ''' The first file of a multipart/form-data body, or Nothing when there is none. name gets its
    ''' file name without any folder.
    ''' </summary>
    Private Function ReadUpload(ByVal request As HttpListenerRequest, ByRef name As String) As Byte()
        Dim type As String = If(request.ContentType, "")
        Dim at As Integer = type.IndexOf("boundary=")
        If at < 0 Then Return Nothing
        Dim boundary As String = "--" & type.Substring(at + 9).Trim(""""c)

        Dim body As String
        Using reader As New StreamReader(request.InputStream, Latin1)
            body = reader.ReadToEnd()
        End Using
        For Each part As String In body.Split({boundary}, StringSplitOptions.None)
            Dim headersEnd As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If headersEnd < 0 Then Continue For
            Dim headers As String = part.Substring(0, headersEnd)
            Dim nameAt As Integer = headers.IndexOf("filename=""")
            If nameAt < 0 Then Continue For
            Dim fileName As String = headers.Substring(nameAt + 10, headers.IndexOf(""""c, nameAt + 10) - nameAt - 10)
            name = fileName.Substring(fileName.LastIndexOfAny({"/"c, "\"c}) + 1)
            If name = "" Then Continue For
            ' The content ends with the line break before the next boundary.
            Return Latin1.GetBytes(part.Substring(headersEnd + 4, part.Length - headersEnd - 6))
        Next
        Return Nothing
    End Function
End Class
