Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms.Design
Imports JadeEdit

''' <summary>
''' The elements editor beyond open and save: the grid's editors, clone, delete, search, export
''' and the global elements file.
''' </summary>
Public Class ElementEditorTests
    ''' <summary>
    ''' Every test in the class saves its elements file to this one path and reads it back from
    ''' there, so each test's file replaces the one before it.
    ''' </summary>
    Private ReadOnly _FileName As String = IO.Path.Combine(ScratchFolder(), "elements.data")

    ''' <summary>
    ''' Adds an element as the file's own Read makes it from a record of zeros.
    ''' </summary>
    Private Function Add(Of T As Element.Element)(ByVal data As Element.ElementFile, ByVal id As Integer, ByVal name As String) As T
        ' The element's constructor reads its record from data.BinaryReader, so 65536 zero bytes
        ' make its fields read as zeros before ID and Name are set below.
        data.BinaryReader = New BinaryReader(New MemoryStream(New Byte(65535) {}), Text.Encoding.Unicode)
        ' The binding flags let a non-public constructor be found, and the one-element argument
        ' array picks the constructor that takes the file.
        Dim item As T = Activator.CreateInstance(GetType(T), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, {data}, Nothing)
        ' Cleared once the record is read, so nothing later reads on from this throwaway stream.
        data.BinaryReader = Nothing
        item.ID = id
        item.Name = name
        ' The item adds itself to its own list, so the order of Add calls sets the list order that
        ' Open's index and the reopened lists rely on.
        item.ElementList.Add(item)
        Return item
    End Function

    ''' <summary>
    ''' Saves the file, opens it from the main window and selects item index of the list.
    ''' </summary>
    Private Function Open(ByVal data As Element.ElementFile, ByVal list As ListType, Optional ByVal index As Integer = 0) As frmElement
        ' Saving first means the editor loads from disk what was built in memory.
        data.Save(_FileName)
        Dim editor As frmElement = MainWindow().OpenDocument(_FileName, 1, False)
        ' The ListType value is used directly as the picker's index, so this relies on the enum's
        ' values matching the picker's order. Selecting the item is what puts it in the property
        ' grid that later edits go through.
        editor.cmbListPicker.SelectedIndex = list
        editor.lstItems.Items(index).Selected = True
        Return editor
    End Function

    ''' <summary>
    ''' Edits a property through its grid editor; change works the editor's control.
    ''' </summary>
    Private Sub EditWithEditor(ByVal editor As frmElement, ByVal label As String, ByVal change As Action(Of Control))
        ' The label finds the grid row, and its property's UITypeEditor edits the current value
        ' with EditorHost as service provider. Its drop-down or dialog then runs change instead of
        ' appearing, and the value it returns is written back through EditInGrid.
        Dim item As GridItem = GridItemOf(editor, label)
        Dim typeEditor As Drawing.Design.UITypeEditor = item.PropertyDescriptor.GetEditor(GetType(Drawing.Design.UITypeEditor))
        EditInGrid(editor, label, typeEditor.EditValue(item, New EditorHost(change), item.Value))
    End Sub

    Private Function SaveAndReopen(ByVal editor As frmElement, ByVal list As ListType) As List(Of Element.Element)
        ' Checked before saving, so an edit that never reached the document fails here instead of
        ' passing with the file unchanged.
        Assert.True(editor.UnsavedChanges)
        editor.Save()
        editor.Close()
        ' A fresh ElementFile reads the saved bytes, so the values checked come from disk and not
        ' from the editor's objects.
        Return New Element.ElementFile(_FileName).GetList(list).ToList()
    End Function

    <Fact>
    Public Sub ListValidateOffersTheListAndKeepsOnlyItsIDs()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.RemedyType)(data, 3, "Healing")
        Add(Of Element.RemedyType)(data, 4, "Mana")
        Add(Of Element.Remedy)(data, 10, "Tonic").Type = 3
        Dim editor As frmElement = Open(data, ListType.Remedy)

        ' The drop-down lists every RemedyType as "ID: Name" and preselects the current Type 3 at
        ' index 0.
        EditWithEditor(editor, "Type", Sub(c)
                                           Dim box As ListBox = c
                                           Assert.Equal({"3: Healing", "4: Mana"}, box.Items.Cast(Of Object).Select(Function(o) o.ToString))
                                           Assert.Equal(0, box.SelectedIndex)
                                           ' Clearing the selection leaves Type at 3, as the next
                                           ' assertion checks.
                                           box.SelectedIndex = -1
                                       End Sub)
        Assert.Equal(3, DirectCast(editor.PropertyGrid.SelectedObject, Element.Remedy).Type)
        ' Index 1 is "4: Mana", so Type becomes 4, which must survive save and reopen.
        EditWithEditor(editor, "Type", Sub(c) DirectCast(c, ListBox).SelectedIndex = 1)

        Assert.Equal(4, DirectCast(SaveAndReopen(editor, ListType.Remedy)(0), Element.Remedy).Type)
    End Sub

    <Fact>
    Public Sub EnumEditorWritesTheCheckedMaskAndNPCCloneKeepsIt()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Dim npc As Element.NPC = Add(Of Element.NPC)(data, 20, "Ferryman")
        ' Bits 0 and 31 are set. ProfilePathID is set only so the clone can be checked for
        ' carrying it.
        npc.SpecialMode1 = &H80000001UI
        npc.ProfilePathID = 77
        Dim editor As frmElement = Open(data, ListType.NPC)

        EditWithEditor(editor, "SpecialMode2", Sub(c)
                                                   Dim list As CheckedListBox = c.Controls.OfType(Of CheckedListBox).First()
                                                   ' Checked item i stands for bit i: items 0 and 2
                                                   ' give 1 + 4 = 5, the SpecialMode2 expected after
                                                   ' reopening.
                                                   Assert.Equal({"Makeover", "Fortify_Pet_Gear", "Unknown4", "Unknown8"}, list.Items.Cast(Of String))
                                                   list.SetItemChecked(0, True)
                                                   list.SetItemChecked(2, True)
                                               End Sub)
        ' A mask of 32 flags, the top bit included.
        EditWithEditor(editor, "SpecialMode1", Sub(c)
                                                   Dim list As CheckedListBox = c.Controls.OfType(Of CheckedListBox).First()
                                                   Assert.Equal({0, 31}, list.CheckedIndices.Cast(Of Integer))
                                                   list.SetItemChecked(0, False)
                                                   ' Unchecking bit 0 and checking bit 1 turns
                                                   ' &H80000001 into &H80000002.
                                                   list.SetItemChecked(1, True)
                                               End Sub)
        ' The clone is made after the edits, so both the source and the copy must carry the edited
        ' masks and ProfilePathID 77.
        editor.btnCloneItem.PerformClick()

        Dim npcs As List(Of Element.NPC) = SaveAndReopen(editor, ListType.NPC).Cast(Of Element.NPC).ToList()
        Assert.Equal({5UI, 5UI}, npcs.Select(Function(n) CUInt(n.SpecialMode2)))
        Assert.Equal({&H80000002UI, &H80000002UI}, npcs.Select(Function(n) CUInt(n.SpecialMode1)))
        Assert.Equal({77, 77}, npcs.Select(Function(n) n.ProfilePathID))
    End Sub

    <Fact>
    Public Sub MoneyEditorJoinsGoldSilverAndCopperAndTextIsCutToItsField()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab").Money = 10203
        Dim editor As frmElement = Open(data, ListType.Monster)

        EditWithEditor(editor, "Money", Sub(c)
                                            Dim money As MoneyControl = c
                                            ' 10203 splits as 1 gold, 2 silver and 3 copper, so
                                            ' one gold is 10000 copper and one silver is 100.
                                            Assert.Equal({"1", "2", "3"}, {money.txtG.Text, money.txtS.Text, money.txtC.Text})
                                            money.txtG.Text = ""
                                            money.txtS.Text = "150"
                                            ' By the reopened value 9907, the empty gold counts as
                                            ' 0 and silver 150 is held at 99: 99 × 100 + 7 = 9907.
                                            money.txtC.Text = "7"
                                        End Sub)
        ' A description longer than its 16 characters is cut there.
        EditInGrid(editor, "Description1", "Shelled and slow to anger")

        Dim reopened As Element.Monster = SaveAndReopen(editor, ListType.Monster)(0)
        Assert.Equal(9907, reopened.Money)
        Assert.Equal("Shelled and slow", reopened.Description1)
    End Sub

    <Fact>
    Public Sub FixedCollectionEditsItemsButKeepsTheirCount()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.TaskEndMap)(data, 40, "Harbor")
        Dim editor As frmElement = Open(data, ListType.TaskEndMap)

        EditWithEditor(editor, "Tasks", Sub(c)
                                            Dim form As Form = c
                                            ' Shown because WinForms reports a control as not
                                            ' Visible while its form is hidden, which would let
                                            ' the button check pass regardless.
                                            form.Show()
                                            ' No visible Add or Remove button means the array
                                            ' keeps its fixed count.
                                            Assert.False(form.Controls.OfType(Of Button).Any(Function(b) b.Visible And (b.Text = "Add" Or b.Text = "Remove")))
                                            form.Controls.OfType(Of ListBox).First().SelectedIndex = 0
                                            Dim grid As PropertyGrid = form.Controls.OfType(Of PropertyGrid).First()
                                            ' Selecting entry 0 puts it in the dialog's inner
                                            ' grid, and 42 is written through that grid's selected
                                            ' row.
                                            grid.SelectedGridItem.PropertyDescriptor.SetValue(grid.SelectedObject, 42)
                                            ' The OK click sets the form's DialogResult, which
                                            ' EditorHost.ShowDialog hands back to the type editor.
                                            form.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                        End Sub)

        Dim tasks As Integer() = DirectCast(SaveAndReopen(editor, ListType.TaskEndMap)(0), Element.TaskEndMap).Tasks
        ' The count stays at 256, and only entry 0 was edited.
        Assert.Equal(256, tasks.Length)
        Assert.Equal(42, tasks(0))
    End Sub

    <Fact>
    Public Sub PropertyVersionWarnsOnlyOnAnOlderFile()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Equipment)(data, 1, "Sabre")
        Dim editor As frmElement = Open(data, ListType.Equipment)
        ' The setter refuses the value, so the grid sees no change and raises no event.
        Assert.Equal({"Incorrect version"}, AnswerDialogs(Sub() EditInGrid(editor, "PathID3", 5), "OK"))
        ' The default EmptyElementFile is older than PathID3 allows, which is why the warning
        ' appears. The editor is closed before the newer file is built.
        editor.Close()

        ' A newer file keeps the layout of its version through save and reopen.
        data = EmptyElementFile(_FileName, 123, 114)
        ' This is a file of version 123 with 114 lists, where PathID3 is accepted without a
        ' dialog.
        Add(Of Element.Equipment)(data, 1, "Sabre")
        ' Setting DropTable2 in another list checks that saving after the Equipment edit writes
        ' the Monster record back intact.
        Add(Of Element.Monster)(data, 30, "Crab").DropTable2 = 3
        ' Opening, editing PathID3 and saving this newer file must raise no dialog at all.
        Assert.Empty(AnswerDialogs(Sub() editor = Open(data, ListType.Equipment)))
        Assert.Empty(AnswerDialogs(Sub() EditInGrid(editor, "PathID3", 5)))
        Dim reopened As List(Of Element.Element) = Nothing
        Assert.Empty(AnswerDialogs(Sub() reopened = SaveAndReopen(editor, ListType.Equipment)))
        Assert.Equal(5, DirectCast(reopened(0), Element.Equipment).PathID3)
        ' The Monster list is read from disk again, separately from the Equipment list that
        ' SaveAndReopen returned.
        Assert.Equal(3, DirectCast(New Element.ElementFile(_FileName).GetList(ListType.Monster)(0), Element.Monster).DropTable2)
    End Sub

    <Fact>
    Public Sub CloneAddsACopyToTheList()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab").Level = 9
        Dim editor As frmElement = Open(data, ListType.Monster)

        ' The copy is appended after its source and becomes the selected item.
        editor.btnCloneItem.PerformClick()
        Assert.Equal(2, editor.lstItems.Items.Count)
        Assert.True(editor.lstItems.Items(1).Selected)

        Dim monsters As List(Of Element.Element) = SaveAndReopen(editor, ListType.Monster)
        ' Both entries show "30: Crab": the clone keeps the source's ID and name, and Level 9 is
        ' copied too.
        Assert.Equal({"30: Crab", "30: Crab"}, monsters.Select(Function(m) m.ToString))
        Assert.Equal(9, DirectCast(monsters(1), Element.Monster).Level)
    End Sub

    <Fact>
    Public Sub NPCDialogCloneAddsADialog()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        ' NPCDialogText's constructor also reads from the file's reader, so a small zero record is
        ' supplied and cleared afterwards. The With block sets ID and Name after that read.
        data.BinaryReader = New BinaryReader(New MemoryStream(New Byte(1023) {}), Text.Encoding.Unicode)
        data.NPCDialogs.Add(New Element.NPCDialogText(data) With {.ID = 50, .Name = "Greeting"})
        data.NPCDialogs(0).SubDialogs.Add(New Element.NPCDialogText.SubDialog With {.Text = "Welcome"})
        data.BinaryReader = Nothing
        data.Save(_FileName)
        Dim editor As frmElement = MainWindow().OpenDocument(_FileName, 1, False)
        ' The dialogs list is the picker's last entry and is not reached through a ListType value.
        editor.cmbListPicker.SelectedIndex = editor.cmbListPicker.Items.Count - 1
        editor.lstItems.Items(0).Selected = True

        editor.btnCloneItem.PerformClick()
        Assert.Equal(2, editor.lstItems.Items.Count)
        ' The clone's sub-dialog edited in place, as the grid's collection editor does.
        CType(editor.Tag, Element.ElementFile).NPCDialogs(1).SubDialogs(0).Text = "Farewell"
        editor.Save()
        editor.Close()
        Dim reopened As List(Of Element.NPCDialogText) = New Element.ElementFile(_FileName).NPCDialogs
        Assert.Equal({"Greeting", "Greeting"}, reopened.Select(Function(d) d.Name))
        ' The source keeps "Welcome" while the clone reads "Farewell", so the clone has its own
        ' SubDialogs list rather than sharing the source's.
        Assert.Equal({"Welcome", "Farewell"}, reopened.Select(Function(d) d.SubDialogs(0).Text))
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheItemButNeverTheLastOne()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab")
        Add(Of Element.Monster)(data, 31, "Eel")
        Dim editor As frmElement = Open(data, ListType.Monster)

        ' The strings after the action answer the dialogs it opens; here "Yes" confirms deleting
        ' the selected Crab.
        Assert.Equal({"Are you sure you want to delete this item (30: Crab)?"}, AnswerDialogs(Sub() editor.btnDeleteItem.PerformClick(), "Yes"))
        Assert.Equal(1, editor.lstItems.Items.Count)
        ' The remaining Eel is selected before the second click, which is refused because it is
        ' the last item.
        editor.lstItems.Items(0).Selected = True
        Assert.Equal({"You cannot delete this item."}, AnswerDialogs(Sub() editor.btnDeleteItem.PerformClick(), "OK"))

        Assert.Equal({"31: Eel"}, SaveAndReopen(editor, ListType.Monster).Select(Function(m) m.ToString))
    End Sub

    <Fact>
    Public Sub SearchFindsByIDAndByNamePattern()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab")
        Add(Of Element.Monster)(data, 31, "Giant Crab")
        Add(Of Element.NPC)(data, 32, "Crabber")
        Dim editor As frmElement = Open(data, ListType.Monster)

        ' The answer "31" matches by ID, giving a single result.
        AnswerDialogs(Sub() editor.btnSearch.PerformClick(), "31")
        Assert.Equal({"31: Giant Crab"}, editor.lstSearchResults.Items.Cast(Of Object).Select(Function(o) o.ToString))
        ' The answer is matched as a pattern against names without regard to case, so both monster
        ' names ending in "Crab" are found.
        AnswerDialogs(Sub() editor.btnSearch.PerformClick(), "crab$")
        Assert.Equal({"30: Crab", "31: Giant Crab"}, editor.lstSearchResults.Items.Cast(Of Object).Select(Function(o) o.ToString))
        ' Picking a search result loads that element into the property grid.
        editor.lstSearchResults.SelectedIndex = 1
        Assert.Equal(31, DirectCast(editor.PropertyGrid.SelectedObject, Element.Element).ID)
        Assert.Equal({"Couldn't find result for Squid"}, AnswerDialogs(Sub() editor.btnSearch.PerformClick(), "Squid", "OK"))
        editor.Close()
    End Sub

    <Fact>
    Public Sub ExportWritesTheSelectedItemsAsXml()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab")
        Add(Of Element.ChatSmiley)(data, 60, "Grin")
        Dim editor As frmElement = Open(data, ListType.Monster)
        Dim xml As String = IO.Path.Combine(IO.Path.GetDirectoryName(_FileName), "export.xml")

        editor.SaveFileDialog.FileName = xml
        ' The FileOk handler is raised directly with FileName preset, so the export runs without
        ' the dialog being shown. The single Name element shows that only the selected Crab was
        ' written.
        Raise(editor, "SaveFileDialog_FileOk", New ComponentModel.CancelEventArgs)
        Dim exported As XDocument = XDocument.Load(xml)
        Assert.Equal("Crab", exported.Descendants("Name").Single().Value)

        editor.cmbListPicker.SelectedIndex = ListType.ChatSmiley
        editor.lstItems.Items(0).Selected = True
        ' ChatSmiley elements refuse export with a message instead of writing a file.
        Assert.Equal({"Exporting is not supported for this type of item yet."}, AnswerDialogs(Sub() Raise(editor, "menuExport_Click"), "OK"))
        editor.Close()
    End Sub

    <Fact>
    Public Sub GlobalElementsNameSpawnsAndShopItems()
        Dim data As Element.ElementFile = EmptyElementFile(_FileName)
        Add(Of Element.Monster)(data, 30, "Crab")
        Add(Of Element.Mine)(data, 70, "Copper Vein")
        Add(Of Element.NormalItem)(data, 80, "Shell")
        data.Save(_FileName)
        Dim main As frmMain = MainWindow()
        ' Global elements point at the file just saved, so the other editors can look up names for
        ' IDs 30, 70 and 80 in it.
        main.Preferences = New Preferences With {.EnableGlobalElements = True, .GlobalElementsFilename = _FileName}

        Dim spawns As String = IO.Path.Combine(IO.Path.GetDirectoryName(_FileName), "npcgen.data")
        Dim npcgen As NPCGenFile = EmptyNPCGenFile(spawns)
        npcgen.Creatures.Add(New NPCGen.Creature)
        npcgen.Creatures(0).Creatures.Add(New NPCGen.Creatured With {.ID = 30})
        npcgen.Resources.Add(New NPCGen.Resource)
        npcgen.Resources(0).Resources.Add(New NPCGen.Resourced With {.ID = 70})
        npcgen.Write(spawns)
        ' The spawn editor shows each creature and resource by the name found for its ID rather
        ' than by the ID.
        Dim spawnEditor As frmNPCGen = main.OpenDocument(spawns, 6, False)
        Assert.Equal("Crab", spawnEditor.lstCreatures.Nodes(0).Text)
        Assert.Equal("Copper Vein", spawnEditor.lstResources.Nodes(0).Text)
        spawnEditor.Close()

        Dim shop As String = IO.Path.Combine(IO.Path.GetDirectoryName(_FileName), "gshop.data")
        Dim gshop As New GShopFile With {.header = New Byte(3) {}}
        gshop.GShopCategories.Add(New GShop.GShopCategory With {.Name = "Goods"})
        gshop.GShopCategories(0).SubCategories.Add("Shells")
        gshop.GShopItems.Add(New GShop.GShopItem With {.IconPath = "", .ItemID = 80})
        gshop.Save(shop)
        Dim shopEditor As frmGShop = main.OpenDocument(shop, 5, False)
        ' The tree runs category, sub-category, item. The hover handler looks up item 80's name
        ' for the tooltip.
        shopEditor.lstItems.SelectedNode = shopEditor.lstItems.Nodes(0).Nodes(0).Nodes(0)
        Raise(shopEditor, "lblItemIDCheck_MouseHover")
        ' The window that shows the tooltip carries its text.
        Dim tip As Control = GetType(ToolTip).GetField("tooltip_window", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(shopEditor.tooltipItemID)
        Assert.Equal("Shell", tip.Text)
        shopEditor.Close()
        ' Reset so the global elements setting made above does not stay on the main window.
        main.Preferences = New Preferences
    End Sub
End Class

''' <summary>
''' The grid's host for an editor's drop-down or dialog: hands the control to the test.
''' </summary>
Friend Class EditorHost
    Implements IServiceProvider, IWindowsFormsEditorService
    ''' <summary>
    ''' The action to run on whatever control or form the type editor hands over.
    ''' </summary>
    Private ReadOnly _Change As Action(Of Control)

    Public Sub New(ByVal change As Action(Of Control))
        _Change = change
    End Sub

    Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        ' The type editor asks for IWindowsFormsEditorService, and answering with this host routes
        ' its drop-down and dialog here. Every other service is refused with Nothing.
        Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
    End Function

    Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
        ' Runs the action at once instead of showing a drop-down, so the control's state has
        ' already been changed when the type editor reads it after this returns.
        _Change(control)
    End Sub

    ''' <summary>
    ''' Nothing was shown, so there is nothing to close.
    ''' </summary>
    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub

    Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        ' The form is never shown modally. The result is whatever DialogResult the action left, so
        ' the type editor sees OK only if the action clicked OK.
        _Change(dialog)
        Return dialog.DialogResult
    End Function
End Class
