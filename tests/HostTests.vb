Imports System.IO
Imports System.IO.Compression
Imports HostStandIn
Imports JadeEdit

''' <summary>
''' The update check and the error report, against the stand-in for their hosts (the hosts entry
''' points both names at this machine).
''' </summary>
Public Class HostTests

    <Fact>
    Public Sub UpdateCheckComparesTheHostsVersionWithTheProgramsAtStartAndFromHelp()
        Dim folder As String = ScratchFolder()
        ' MainWindow is the project's default main window, and its Help-menu handler serves the
        ' later checks. The startup check needs a window created after the preferences are saved.
        Dim main As frmMain = MainWindow()
        Using host As New StandInServer("99.0.0.0", IO.Path.Combine(folder, "reports"))
            host.Start()
            Dim startup As New Preferences With {.CheckUpdates = True}
            ' CheckUpdates is saved into JadeEdit.cfg in the scratch folder before the new frmMain
            ' is shown, so that window checks for updates as it starts.
            startup.Save()
            Assert.Equal({"There is a new version. Click OK for more information."}, AnswerDialogs(Sub() Call New frmMain().Show(), "Cancel"))
        End Using
        ' An equal version (the program's own) and an older one both count as up to date.
        For Each older As String In {GetType(frmMain).Assembly.GetName().Version.ToString(), "0.9.0.0"}
            Using host As New StandInServer(older, IO.Path.Combine(folder, "reports"))
                host.Start()
                Assert.Equal({"Program version up to date."}, AnswerDialogs(Sub() Raise(main, "menuCheckUpdates_Click"), "OK"))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ErrorReportArrivesWithItsDataFileAndRefusesOtherFiles()
        Dim folder As String = ScratchFolder()
        Dim reports As String = IO.Path.Combine(folder, "reports")
        Dim data As String = IO.Path.Combine(folder, "tasks.data")
        File.WriteAllText(data, "task records")
        Using host As New StandInServer("1.0.0.0", reports)
            host.Start()
            Dim report As frmException = ReportFor(data)
            Assert.Equal({"Your error report has been sent. If you're curious, you can see what the contents of the error report are."}, AnswerDialogs(Sub() report.SendReport(), "No"))

            ' The sent report becomes one folder under reports. It holds error.txt and the chosen
            ' file gzip-compressed under its name plus .gz.
            Dim filed As String = Assert.Single(Directory.GetDirectories(reports))
            Assert.Contains("Message: Boom", File.ReadAllText(IO.Path.Combine(filed, "error.txt")))
            Using reader As New StreamReader(New GZipStream(File.OpenRead(IO.Path.Combine(filed, "tasks.data.gz")), CompressionMode.Decompress))
                Assert.Equal("task records", reader.ReadToEnd())
            End Using

            Dim notes As String = IO.Path.Combine(folder, "notes.txt")
            File.WriteAllText(notes, "notes")
            report = ReportFor(notes)
            Assert.Equal({"You cannot send that type of file."}, AnswerDialogs(Sub() report.SendReport(), "OK"))
            ' The refused file adds no folder, so the earlier report is still the only one.
            Assert.Single(Directory.GetDirectories(reports))
        End Using
    End Sub

    ''' <summary>
    ''' The error dialog for an error, with filename chosen to go with the report.
    ''' </summary>
    Private Function ReportFor(ByVal filename As String) As frmException
        Dim report As New frmException With {.Exception = New InvalidOperationException("Boom")}
        report.Populate()
        report.OpenFile.FileName = filename
        ' Raising OpenFile_FileOk with a CancelEventArgs acts as if the open-file dialog had been
        ' confirmed with filename, which the report then sends as its data file.
        Raise(report, "OpenFile_FileOk", New ComponentModel.CancelEventArgs)
        Return report
    End Function
End Class
