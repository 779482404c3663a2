Imports System.IO
Imports JadeEdit

''' <summary>
''' Each kind of file through the main window: open, see its contents, edit, save, reopen.
''' </summary>
Public Class OpenSaveTests

    <Fact>
    Public Sub ElementsEditSurvivesSaveAndReopen()
        Dim filename As String = HarborFile()

        ' MainWindow returns the project's default frmMain, the same instance in every test, so
        ' each test closes the editors it opens.
        Dim main As frmMain = MainWindow()
        ' The second argument picks the editor (in these tests 1 elements, 2 tasks, 3 AI policy, 4
        ' contest, 5 cash shop, 6 NPC spawns, 7 paths), and True as the third opens read-only.
        Dim editor As frmElement = main.OpenDocument(filename, 1, False)
        Assert.Equal(108, editor.cmbListPicker.Items.Count)
        ' ListType values serve directly as picker indexes, so selecting TaskEndMap fills lstItems
        ' with that list.
        editor.cmbListPicker.SelectedIndex = ListType.TaskEndMap
        ' Column 1 of each row holds the item's name, and row 0 is the Harbor item written by
        ' HarborFile.
        Assert.Equal("Harbor", editor.lstItems.Items(0).SubItems(1).Text)
        editor.lstItems.Items(0).Selected = True
        ' Setting the value through the grid raises PropertyValueChanged as typing would; the two
        ' asserts below check that the row and the title follow it.
        EditInGrid(editor, "Name", "Lighthouse")
        Assert.Equal("Lighthouse", editor.lstItems.Items(0).SubItems(1).Text)
        Assert.EndsWith("*", editor.Text)

        Raise(main, "menuSave_Click")
        Raise(main, "menuClose_Click")
        Assert.Equal("Lighthouse", New Element.ElementFile(filename).GetList(ListType.TaskEndMap)(0).Name)
    End Sub

    <Fact>
    Public Sub ReadOnlyElementsFileIsNotSaved()
        Dim filename As String = HarborFile()
        Dim before As Byte() = File.ReadAllBytes(filename)

        Dim main As frmMain = MainWindow()
        ' True opens the file read-only, yet the editor still accepts edits in the grid.
        Dim editor As frmElement = main.OpenDocument(filename, 1, True)
        editor.cmbListPicker.SelectedIndex = ListType.TaskEndMap
        editor.lstItems.Items(0).Selected = True
        EditInGrid(editor, "Name", "Lighthouse")

        Assert.Equal({"This file was opened as read-only. Unable to save."}, AnswerDialogs(Sub() Raise(main, "menuSave_Click"), "OK"))
        ' The file's bytes are compared whole, so any write during the refused save would fail
        ' here.
        Assert.Equal(before, File.ReadAllBytes(filename))
        ' Answering No to the unsaved-changes prompt discards the edit, and the editor is disposed
        ' on close.
        Assert.Equal({"You have unsaved changes to this file! Do you wish to save changes?"}, AnswerDialogs(Sub() Raise(main, "menuClose_Click"), "No"))
        Assert.True(editor.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnsupportedOrCutShortElementsFileOpensNoEditor()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "elements.data")
        ' The version is read first as a little-endian Int16, as EmptyElementFile writes it, so
        ' the bytes 110, 0 give v110, which the program rejects.
        File.WriteAllBytes(filename, {110, 0, 0, 0})
        Dim main As frmMain = MainWindow()
        Dim editor As Form = Nothing

        ' AnswerDialogs runs the open and clicks OK on the error box; editor stays Nothing because
        ' OpenDocument returns no form.
        Assert.Equal({"Unsupported elements.data version: v110"}, AnswerDialogs(Sub() editor = main.OpenDocument(filename, 1, False), "OK"))
        Assert.Null(editor)
        ' The shared main window may hold children from other tests, so only a child whose title
        ' names this file counts.
        Assert.DoesNotContain(main.MdiChildren, Function(f) f.Text.Contains(filename))

        ' A file that ends after its version says why and opens no part of it.
        File.WriteAllBytes(filename, {109, 0})
        ' Version 109 is the one HarborFile opens, so the error here comes from reading past the
        ' last byte, and its message starts with the fixed Uh oh!! line.
        Assert.StartsWith("Uh oh!!" & vbNewLine, AnswerDialogs(Sub() editor = main.OpenDocument(filename, 1, False), "OK").Single())
        Assert.Null(editor)
    End Sub

    <Fact>
    Public Sub TasksShowTheirSubtasks()
        ' A task read from zeros ends with its subtask count; that gives the record's length. The
        ' conversation and 24 bytes stand before that count, and before them the timed rewards
        ' after their count and five factors.
        Dim zeros As New MemoryStream(New Byte(65535) {})
        ' Reading a task from 64 KiB of zeros leaves every count at zero, so the stream position
        ' after it is the smallest task record's length.
        Dim probe As New Task.Task(New BinaryReader(zeros, Text.Encoding.Unicode), 1)
        Dim length As Integer = zeros.Position
        zeros.Position = 0
        ' The conversation is read again from position 0, so Position afterwards is its length
        ' alone.
        Dim conversation As New Task.Conversation(New BinaryReader(zeros, Text.Encoding.Unicode), 1)
        ' Walking back from the end, the record loses 4 bytes of subtask count, the conversation,
        ' 24 bytes, 20 bytes of five 4-byte factors and the count's own 4 bytes. That leaves timed
        ' as the offset of the timed-reward count in a record with no rewards.
        Dim timed As Integer = length - 4 - zeros.Position - 24 - 20 - 4
        zeros.Position = 0
        Dim reward As New Task.Reward(New BinaryReader(zeros, Text.Encoding.Unicode), 1)
        ' rewardLength is one timed reward's size, read from zeros the same way.
        Dim rewardLength As Integer = zeros.Position
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "tasks.data")
        Using bw As New BinaryWriter(File.Create(filename), Text.Encoding.Unicode)
            bw.Write(New Byte() {1, 0, 0, 0})
            WriteInts(bw, 1, 12)
            ' The first task has two timed rewards, the first with title 10432.
            For Each entry In {(1, "Voyage", 1, 2), (2, "Set sail", 0, 0)}
                ' Each timed reward adds rewardLength bytes before the conversation, so Voyage's
                ' record is length plus 2 times rewardLength and Set sail's is just length.
                Dim record(length + entry.Item4 * rewardLength - 1) As Byte
                BitConverter.GetBytes(entry.Item1).CopyTo(record, 0)
                Text.Encoding.Unicode.GetBytes(entry.Item2).CopyTo(record, 4)
                ' The timed-reward count stays at offset timed, since the rewards themselves
                ' follow the count and the factors.
                BitConverter.GetBytes(entry.Item4).CopyTo(record, timed)
                ' timed + 24 skips the count and the five factors to reach the first reward, and
                ' 44 is the title's place inside it.
                If entry.Item4 > 0 Then BitConverter.GetBytes(10432).CopyTo(record, timed + 24 + 44)
                ' The subtask count is always the record's last 4 bytes, whatever the rewards add.
                BitConverter.GetBytes(entry.Item3).CopyTo(record, record.Length - 4)
                bw.Write(record)
            Next
        End Using

        Dim editor As frmTask = Nothing
        ' Opening must raise no dialog at all, so AnswerDialogs is given no answers and must
        ' return none.
        Assert.Empty(AnswerDialogs(Sub() editor = MainWindow().OpenDocument(filename, 2, False)))
        Assert.StartsWith("[1] Voyage", editor.lstTasks.Nodes(0).Text)
        Assert.StartsWith("[2] Set sail", editor.lstTasks.Nodes(0).Nodes(0).Text)
        editor.lstTasks.SelectedNode = editor.lstTasks.Nodes(0).Nodes(0)
        ' Selecting the child node puts that task in the property grid, and its ID of 2 confirms
        ' the node maps to the second record.
        Assert.Equal(2, DirectCast(editor.PropertyGrid.SelectedObject, Task.Task).ID)
        editor.Close()
    End Sub

    <Fact>
    Public Sub AIPolicyMessageSurvivesSaveAndReopen()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "aipolicy.data")
        Using bw As New BinaryWriter(File.Create(filename), Text.Encoding.Unicode)
            WriteInts(bw, 0, 1, 0, 100, 1, 0, 5)
            bw.Write(New Byte(130) {})
            ' 8 equals the byte size of "Help" as four UTF-16 characters, which the Unicode writer
            ' writes next.
            WriteInts(bw, 0, 0, 0, 1, AIPolicy.Procedure.ProcedureType.Broadcast_Message, 8)
            bw.Write("Help".ToCharArray())
            bw.Write(0)
        End Using

        Dim main As frmMain = MainWindow()
        Dim editor As frmAIPolicy = main.OpenDocument(filename, 3, False)
        ' Selecting the first child node lists its procedures in lstActions, shown here as the
        ' type in brackets and then the message.
        editor.lstItems.SelectedNode = editor.lstItems.Nodes(0).Nodes(0)
        Assert.Equal("[Broadcast_Message], Help", editor.lstActions.Items(0))
        editor.lstActions.SelectedIndex = 0
        editor.txtBroadcastMessage_Message.Text = "Retreat"
        ' Apply is pressed before saving so the edited message is in the procedure that the save
        ' writes.
        editor.btnApply.PerformClick()
        Raise(main, "menuSave_Click")
        editor.Close()

        Assert.Equal("Retreat", New AIPolicyFile(filename).ActionControllers(0).ActionSets(0).Procedures(0).Parameters(0))
    End Sub

    <Fact>
    Public Sub ContestQuestionSurvivesSaveAndReopen()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "contest.data")
        Dim data As New ContestFile
        Dim question As New Contest.Question With {.Text = "Two and two?", .CorrectAnswer = 1}
        question.AddAnswer(New Contest.Answer With {.Text = "Four"})
        question.AddAnswer(New Contest.Answer With {.Text = "Five"})
        data.Questions.Add(question)
        data.Save(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmContest = main.OpenDocument(filename, 4, False)
        editor.lstQuestions.Items(0).Selected = True
        Assert.Equal("Four", editor.lstAnswers.Items(0).Text)
        editor.txtQuestion.Text = "Three and three?"
        Raise(main, "menuSave_Click")
        editor.Close()

        Assert.Equal("Three and three?", New ContestFile(filename).Questions(0).Text)
    End Sub

    <Fact>
    Public Sub ContestAnswersAreAddedAndDeletedWithTheMarkOnItsAnswer()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "contest.data")
        Dim data As New ContestFile
        ' The asserted values fit a mark of one bit per answer position, so 4 marks the third
        ' answer, Pacific.
        Dim question As New Contest.Question With {.Text = "Largest ocean?", .CorrectAnswer = 4}
        For Each ocean In {"Atlantic", "Indian", "Pacific"}
            question.AddAnswer(New Contest.Answer With {.Text = ocean})
        Next
        data.Questions.Add(question)
        data.Save(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmContest = main.OpenDocument(filename, 4, False)
        editor.lstQuestions.Items(0).Selected = True
        ' The added answer goes to the end of the list, after Pacific.
        editor.btnAddAnswer.PerformClick()
        editor.lstAnswers.Items(0).Selected = True
        ' Deleting Atlantic moves Pacific from third to second place, so its mark is saved as 2.
        editor.btnDeleteAnswer.PerformClick()
        Raise(main, "menuSave_Click")
        editor.Close()

        Dim saved As Contest.Question = New ContestFile(filename).Questions(0)
        Assert.Equal({"Indian", "Pacific", "New Answer"}, saved.Answers.Select(Function(a) a.Text))
        Assert.Equal(2, saved.CorrectAnswer)
    End Sub

    <Fact>
    Public Sub CashShopItemSurvivesSaveAndReopen()
        Dim filename As String = TonicShopFile()

        Dim main As frmMain = MainWindow()
        Dim editor As frmGShop = main.OpenDocument(filename, 5, False)
        ' Nodes nest category, subcategory and item, so this selects Tonic and shows its ID 5.
        editor.lstItems.SelectedNode = editor.lstItems.Nodes(0).Nodes(0).Nodes(0)
        Assert.Equal("5", editor.txtItemID.Text)
        editor.txtName.Text = "Elixir"
        editor.btnApplyChanges.PerformClick()
        Raise(main, "menuSave_Click")
        editor.Close()

        Assert.StartsWith("Elixir", New GShopFile(filename).GShopItems(0).Name)
    End Sub

    <Fact>
    Public Sub CashShopCategoriesAreRenamedButAnInvalidItemIsRefused()
        Dim filename As String = TonicShopFile()

        Dim main As frmMain = MainWindow()
        Dim editor As frmGShop = main.OpenDocument(filename, 5, False)
        For Each entry In {(editor.lstItems.Nodes(0), "Tonics"), (editor.lstItems.Nodes(0).Nodes(0), "Restoring")}
            editor.lstItems.SelectedNode = entry.Item1
            editor.txtName.Text = entry.Item2
            ' The category and the subcategory node both take a new name through the same Apply
            ' button, with no dialog.
            Assert.Empty(AnswerDialogs(Sub() editor.btnApplyChanges.PerformClick()))
        Next
        editor.lstItems.SelectedNode = editor.lstItems.Nodes(0).Nodes(0).Nodes(0)
        editor.txtItemID.Text = "five"
        ' An ID that is not a number is refused with one message, and the item keeps ID 5, as the
        ' saved file shows.
        Assert.Equal({"There are errors that must be fixed before applying changes."}, AnswerDialogs(Sub() editor.btnApplyChanges.PerformClick(), "OK"))
        Raise(main, "menuSave_Click")
        editor.Close()

        Dim saved As New GShopFile(filename)
        Assert.StartsWith("Tonics", saved.GShopCategories(0).Name)
        Assert.StartsWith("Restoring", saved.GShopCategories(0).SubCategories(0))
        Assert.Equal(5, saved.GShopItems(0).ItemID)
    End Sub

    <Fact>
    Public Sub NPCSpawnSurvivesSaveAndReopen()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "npcgen.data")
        ' EmptyNPCGenFile gives a loadable file with no entries; the two creatures are added in
        ' memory and written out.
        Dim data As NPCGenFile = EmptyNPCGenFile(filename)
        Dim spawn As New NPCGen.Creature With {.X = 1.5}
        spawn.Creatures.Add(New NPCGen.Creatured With {.ID = 1234})
        data.Creatures.Add(spawn)
        data.Creatures.Add(New NPCGen.Creature)
        data.Write(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmNPCGen = main.OpenDocument(filename, 6, False)
        Assert.Equal("1234", editor.lstCreatures.Nodes(0).Text)
        editor.lstCreatures.SelectedNode = editor.lstCreatures.Nodes(0)
        ' Creature_X changes the selected creature's X from 1.5 to 2.5 once Apply is clicked.
        editor.Creature_X.Text = "2.5"
        editor.btnApplyChanges.PerformClick()
        ' A creature with no spawn entries applies its own fields.
        editor.lstCreatures.SelectedNode = editor.lstCreatures.Nodes(1)
        editor.Creature_X.Text = "4"
        editor.btnApplyChanges.PerformClick()
        Raise(main, "menuSave_Click")
        editor.Close()

        ' Both creatures keep their order, so the X values read back as 2.5 and then 4.
        Assert.Equal({2.5F, 4.0F}, New NPCGenFile(filename).Creatures.Select(Function(c) c.X))
    End Sub

    <Fact>
    Public Sub NPCResourceEntrySurvivesSaveAndReopen()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "npcgen.data")
        Dim data As NPCGenFile = EmptyNPCGenFile(filename)
        Dim resource As New NPCGen.Resource
        resource.Resources.Add(New NPCGen.Resourced With {.ID = 300, .Respawn = 10, .Amount = 2})
        data.Resources.Add(resource)
        data.Resources.Add(New NPCGen.Resource)
        data.Write(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmNPCGen = main.OpenDocument(filename, 6, False)
        editor.tabNPCGen.SelectedTab = editor.TabPage2
        editor.lstResources.SelectedNode = editor.lstResources.Nodes(0)
        ' Selecting a resource with one entry fills the entry's ID, respawn and amount boxes.
        Assert.Equal({"300", "10", "2"}, {editor.Resourced_ID.Text, editor.Resourced_Respawn.Text, editor.Resourced_Amount.Text})
        editor.Resourced_Amount.Text = "5"
        editor.btnApplyChanges.PerformClick()
        ' A resource with no entries applies its own fields.
        editor.lstResources.SelectedNode = editor.lstResources.Nodes(1)
        editor.Resource_X.Text = "4"
        editor.btnApplyChanges.PerformClick()
        Raise(main, "menuSave_Click")
        editor.Close()

        Dim saved As NPCGenFile = New NPCGenFile(filename)
        Assert.Equal(5, saved.Resources(0).Resources(0).Amount)
        ' The entry's amount went from 2 to 5, and the empty resource's X came from Resource_X.
        Assert.Equal(4.0F, saved.Resources(1).X)
    End Sub

    <Fact>
    Public Sub ModelPathSurvivesSaveAndReopen()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "path.data")
        Dim data As New PathFile
        data.Paths.Add(New Path.Path With {.ID = 1, .Path = "models\ship.ecm"})
        data.Save(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmPath = main.OpenDocument(filename, 7, False)
        Assert.Equal("models\ship.ecm", editor.lstPaths.Items(0).SubItems(1).Text)
        editor.lstPaths.Items(0).Selected = True
        editor.txtPath.Text = "models\boat.ecm"
        Raise(main, "menuSave_Click")
        editor.Close()

        Assert.Equal("models\boat.ecm", New PathFile(filename).Paths(0).Path)
    End Sub

    <Fact>
    Public Sub CashShopAddsMovesAndDeletesItemsInTheirSubcategory()
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "gshop.data")
        Dim data As New GShopFile With {.header = New Byte(3) {}}
        Dim category As New GShop.GShopCategory With {.Name = "Potions"}
        category.SubCategories.AddRange({"Healing", "Mana"})
        data.GShopCategories.Add(category)
        ' SubCategory is a zero-based index, so 1 places Tonic under Mana, the second subcategory.
        data.GShopItems.Add(New GShop.GShopItem With {.Name = "Tonic", .IconPath = "", .SubCategory = 1})
        data.Save(filename)

        Dim main As frmMain = MainWindow()
        Dim editor As frmGShop = main.OpenDocument(filename, 5, False)
        Dim mana As TreeNode = editor.lstItems.Nodes(0).Nodes(1)
        editor.lstItems.SelectedNode = mana.Nodes(0)
        editor.btnAdd.PerformClick()
        Assert.Equal({"Tonic", "New Item"}, mana.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' Move Up acts on the newly added item, which is now selected, and swaps it above Tonic.
        editor.btnMoveUp.PerformClick()
        Assert.Equal({"New Item", "Tonic"}, mana.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        editor.lstItems.SelectedNode = mana.Nodes(1)
        ' The delete asks first, and Yes removes Tonic, leaving New Item alone under Mana.
        Assert.Equal({"Are you sure you want to delete the item?"}, AnswerDialogs(Sub() editor.btnDelete.PerformClick(), "Yes"))
        ' The empty first subcategory goes; the item moves up with its own.
        editor.lstItems.SelectedNode = editor.lstItems.Nodes(0).Nodes(0)
        Assert.Equal({"Are you sure you want to delete the category?"}, AnswerDialogs(Sub() editor.btnDelete.PerformClick(), "Yes"))
        Raise(main, "menuSave_Click")
        editor.Close()

        Dim saved As GShop.GShopItem = Assert.Single(New GShopFile(filename).GShopItems)
        Assert.StartsWith("New Item", saved.Name)
        ' New Item's SubCategory drops from 1 to 0 because Healing, at index 0, was removed.
        Assert.Equal(0, saved.SubCategory)
    End Sub

    ''' <summary>
    ''' A cash shop file with one item, 5: Tonic, in the subcategory Healing of the category Potions.
    ''' </summary>
    Private Function TonicShopFile() As String
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "gshop.data")
        Dim data As New GShopFile With {.header = New Byte(3) {}}
        Dim category As New GShop.GShopCategory With {.Name = "Potions"}
        category.SubCategories.Add("Healing")
        data.GShopCategories.Add(category)
        data.GShopItems.Add(New GShop.GShopItem With {.Name = "Tonic", .IconPath = "", .ItemID = 5})
        data.Save(filename)
        Return filename
    End Function

    ''' <summary>
    ''' An elements file whose TaskEndMap list holds one item, 7: Harbor.
    ''' </summary>
    Private Function HarborFile() As String
        Dim filename As String = IO.Path.Combine(ScratchFolder(), "elements.data")
        Dim data As Element.ElementFile = EmptyElementFile(filename)
        data.GetList(ListType.TaskEndMap).Add(New Element.TaskEndMap(data) With {.ID = 7, .Name = "Harbor", .Tasks = New Integer(255) {}})
        data.Save(filename)
        Return filename
    End Function
End Class
