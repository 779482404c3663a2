Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shared by the tests: a scratch working folder, and answers for the program's modal dialogs.
''' </summary>
Friend Module TestHelpers

    ''' <summary>
    ''' Makes an empty folder the working folder, where JadeEdit.cfg is read and written.
    ''' </summary>
    Friend Function ScratchFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "jadeedit-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    ''' <summary>
    ''' Runs action; each message box or input box that opens meanwhile gets the next answer (a
    ''' button's text, or the text typed into an input box, which is then confirmed). Returns the
    ''' texts of the message boxes, and of any dialog beyond the answers.
    ''' </summary>
    Friend Function AnswerDialogs(ByVal action As Action, ByVal ParamArray answers() As String) As List(Of String)
        Dim messages As New List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not f.Modal Then Continue For
                                       ' A dialog beyond the answers is recorded and closed, so the test fails instead of hanging.
                                       Dim answer As String = If(pending.Count > 0, pending.Dequeue(), Nothing)
                                       Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If answer Is Nothing Then
                                           messages.Add(If(text Is Nothing, f.Text, text.GetValue(f)))
                                           f.Controls.OfType(Of Button).First().PerformClick()
                                       ElseIf text IsNot Nothing Then
                                           messages.Add(text.GetValue(f))
                                           Button(f, answer).PerformClick()
                                       Else
                                           f.Controls.OfType(Of TextBox).First().Text = answer
                                           Button(f, "OK").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Assert.Empty(pending)
        Return messages
    End Function

    Private Function Button(ByVal f As Form, ByVal text As String) As Button
        Return f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = text)
    End Function

    ''' <summary>
    ''' The main window as the program starts it, shown.
    ''' </summary>
    Friend Function MainWindow() As JadeEdit.frmMain
        Dim main As JadeEdit.frmMain = JadeEdit.My.MyProject.Forms.frmMain
        main.Show()
        Return main
    End Function

    ''' <summary>
    ''' Writes an elements file (by default version 109 with 106 lists) whose lists are empty, in the layout that
    ''' ElementFile and ElementList read (with their prefix bytes), and loads it.
    ''' </summary>
    Friend Function EmptyElementFile(ByVal filename As String, Optional ByVal version As Short = 109, Optional ByVal lists As Integer = 106) As JadeEdit.Element.ElementFile
        Using bw As New BinaryWriter(File.Create(filename), Text.Encoding.Unicode)
            bw.Write(version)
            For i As Integer = 1 To lists
                If i = JadeEdit.ListType.AddedAttribute Then bw.Write(New Byte(5) {})
                If version >= 130 And {JadeEdit.ListType.TeleportItem, JadeEdit.ListType.CraftSubtype, JadeEdit.ListType.UnknownList16, JadeEdit.ListType.ChuHanBGRelated2}.Contains(i) Then bw.Write(New Byte(7) {})
                ' The item sizes that NPCDialog and CraftRecipeType are found by.
                bw.Write(If(i = JadeEdit.ListType.NPCDialog, &H48, If(i = JadeEdit.ListType.CraftRecipeType, 68, 0)))
                bw.Write(0)
            Next
            bw.Write(0)
        End Using
        Return New JadeEdit.Element.ElementFile(filename)
    End Function

    ''' <summary>
    ''' Writes an NPC spawn file with no entries (version, then four zero counts) and loads it.
    ''' </summary>
    Friend Function EmptyNPCGenFile(ByVal filename As String) As JadeEdit.NPCGenFile
        Using bw As New BinaryWriter(File.Create(filename))
            WriteInts(bw, 10, 0, 0, 0, 0)
        End Using
        Return New JadeEdit.NPCGenFile(filename)
    End Function

    Friend Sub WriteInts(ByVal bw As BinaryWriter, ByVal ParamArray values() As Integer)
        For Each value As Integer In values
            bw.Write(value)
        Next
    End Sub

    ''' <summary>
    ''' Sets a property of the element shown in the editor's grid through the grid's own entry (its
    ''' SetValue, in a class the toolkit keeps to itself), as typing into the grid does; the grid
    ''' raises its PropertyValueChanged.
    ''' </summary>
    Friend Sub EditInGrid(ByVal editor As JadeEdit.frmElement, ByVal label As String, ByVal value As Object)
        Dim item As GridItem = GridItemOf(editor, label)
        item.GetType.GetMethod("SetValue").Invoke(item, {value, Nothing})
    End Sub

    Friend Function GridItemOf(ByVal editor As JadeEdit.frmElement, ByVal label As String) As GridItem
        Dim root As GridItem = editor.PropertyGrid.SelectedGridItem
        Do While root.Parent IsNot Nothing
            root = root.Parent
        Loop
        Return FindGridItem(root, label)
    End Function

    Private Function FindGridItem(ByVal parent As GridItem, ByVal label As String) As GridItem
        For Each child As GridItem In parent.GridItems
            If child.Label = label And child.PropertyDescriptor IsNot Nothing Then Return child
            Dim found As GridItem = FindGridItem(child, label)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Calls a form's private event handler, as the event would.
    ''' </summary>
    Friend Sub Raise(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, If(e, EventArgs.Empty)})
    End Sub
End Module
