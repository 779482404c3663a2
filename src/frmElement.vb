' Hosts the editor window for one ElementFile, which the parent form places in Tag before calling
' Populate. The combo box picks a list and fills the ListView, and selecting a row hands its
' Element or NPCDialogText to the PropertyGrid for editing. Grid edits, clones and deletes set
' UnsavedChanges, whose setter rebuilds the title. Save writes through the ElementFile, and
' closing prompts while changes are pending. Search results and XML export both work on the same
' ElementFile.
Imports JadeEdit.Element
Imports System.ComponentModel
Public Class frmElement
    ''' <summary>
    ''' Dirty flag; set it through UnsavedChanges so the title stays in step.
    ''' </summary>
    Private _HasUnsavedChanges As Boolean
    Private _FileName As String
    ''' <summary>
    ''' Set through FormReadOnly; Save refuses to write while it is True.
    ''' </summary>
    Private _ReadOnly As Boolean
    Private _Preferences As Preferences

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Tag must already hold an ElementFile. Combo index 0 is a blank entry, and indices 1 to Count
    ''' map directly to ListType values. The final index is always the NPC dialog root, which every
    ''' handler detects as Items.Count - 1.
    ''' </summary>
    Public Sub Populate()
        ' Called by parent form to populate fields.
        Dim elementFile As ElementFile = DirectCast(Tag, ElementFile)

        ' Fill the list picker.
        cmbListPicker.Items.Clear()
        cmbListPicker.Items.Add("")
        ' Add element lists.
        For i As Integer = 1 To elementFile.ElementLists.Count
            ' The loop counter is cast straight to ListType, so list i appears at combo index i.
            ' For example, index 3 shows GetList(CType(3, ListType)).
            cmbListPicker.Items.Add(elementFile.GetList(CType(i, ListType)).ToString())
        Next
        ' Add NPC Dialog root "List".
        cmbListPicker.Items.Add("RootNode")
        ' Select first item.
        cmbListPicker.SelectedIndex = 0
        
        ' Clears the flag after loading and refreshes the title through the setter.
        UnsavedChanges = False
    End Sub

    Public Sub BuildWindowTitle()
        ' Starts from the bare file name and appends markers. For example, "items.data" with
        ' pending changes on a read-only form becomes "items.data* [read only]".
        Text = FileName

        If (UnsavedChanges) Then
            Text = Text & "*"
        End If

        If (FormReadOnly) Then
            Text = Text & " [read only]"
        End If
    End Sub

    Public Sub Save()
        ' Reuses the name the form was opened with.
        Save(_FileName)
    End Sub

    Public Sub Save(ByVal filename As String)
        ' The unsaved flag is left as it was, so a Yes on closing keeps the form open.
        If _ReadOnly Then
            MsgBox("This file was opened as read-only. Unable to save.")
            Return
        End If

        ' The ElementFile serialises itself; the flag is cleared only after that call returns
        ' without throwing.
        CType(Me.Tag, ElementFile).Save(filename)
        UnsavedChanges = False
    End Sub

    Public Sub ShowSearchBox()
        lstSearchResults.Visible = True
        lstSearchResults.TabStop = True
        ' With the search pane shown, lstItems is 88 pixels shorter than in HideSearchBox (204
        ' versus 116 subtracted from the form height), leaving room for the results list.
        lstItems.Height = Size.Height - 204
    End Sub

    Public Sub HideSearchBox()
        ' Clears results so a later ShowSearchBox starts empty.
        lstSearchResults.Items.Clear()
        lstSearchResults.Visible = False
        lstSearchResults.TabStop = False
        lstItems.Height = Size.Height - 116
    End Sub

    ''' <summary>
    ''' When the selection becomes empty, nothing runs, so the buttons and the grid keep their
    ''' previous state.
    ''' </summary>
    Private Sub lstItems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        'sender is the Listview.

        If (lstItems.SelectedItems.Count > 0) Then
            ' NPC dialog rows always allow cloning, and the delete button is left unchanged here.
            If cmbListPicker.SelectedIndex = cmbListPicker.Items.Count - 1 Then ' This is an NPC Dialog Text item.
                btnCloneItem.Enabled = True
                btnCloneItem.Enabled = True
            Else
                If lstItems.SelectedItems.Count > 1 Then
                    btnCloneItem.Enabled = False
                Else
                    ' Cloning works on one item, so multi-selection disables it.
                    btnCloneItem.Enabled = CType(lstItems.SelectedItems(0).Tag, Element.Element).CanClone
                End If

                ' Only the first selected item decides whether delete is enabled, even when
                ' several rows are selected.
                btnDeleteItem.Enabled = CType(lstItems.SelectedItems(0).Tag, Element.Element).CanDelete
            End If

            If (lstItems.SelectedItems.Count = 1) Then
                ' The grid edits the Tag object itself, so changes go straight into the
                ' ElementFile's data.
                PropertyGrid.SelectedObject = lstItems.SelectedItems(0).Tag
            Else
                PropertyGrid.SelectedObject = Nothing
            End If
        End If
    End Sub

    Private Sub cmbListPicker_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbListPicker.SelectedIndexChanged
        ' Clear previous list items.
        PropertyGrid.SelectedObject = Nothing
        ' Lets the cleared grid repaint before a possibly long list fill.
        Application.DoEvents()
        lstItems.Items.Clear()

        If cmbListPicker.SelectedIndex = cmbListPicker.Items.Count - 1 Then ' NPC Dialog
            ' Each row keeps its source object in Tag, which is how the selection, clone, delete
            ' and export code reach the data.
            For Each item As NPCDialogText In CType(Tag, ElementFile).NPCDialogs
                Dim entry As New ListViewItem()
                entry.Text = item.ID
                entry.SubItems.Add(item.Name)
                entry.Tag = item
                lstItems.Items.Add(entry)
            Next
        ElseIf cmbListPicker.SelectedIndex > 0 Then
            ' Index 0, the blank entry, matches neither branch and leaves the list empty.
            For Each item As Element.Element In DirectCast(Tag, ElementFile).GetList(CType(cmbListPicker.SelectedIndex, ListType))
                Dim entry As New ListViewItem()
                entry.Text = item.ID
                entry.SubItems.Add(item.Name)
                entry.Tag = item
                lstItems.Items.Add(entry)
            Next
        End If
    End Sub

    Private Sub PropertyGrid_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid.PropertyValueChanged
        ' e.OldValue does not seem to be updated if the value is changed through items other than a text box.
        Dim pva As UITypeEditor.PropertyVersionAttribute = DirectCast(e.ChangedItem.PropertyDescriptor.Attributes.Item(GetType(UITypeEditor.PropertyVersionAttribute)), UITypeEditor.PropertyVersionAttribute)
        ' Only warns; the new value has already been applied and is not reverted.
        If Not pva Is Nothing AndAlso pva.Version > DirectCast(Me.Tag, ElementFile).Version Then
            ' This property is intended for a later version than the version being edited.
            MsgBox("Incorrect version")
        End If

        If lstItems.SelectedIndices.Count = 1 Then
            If e.ChangedItem.Label = "Name" Then
                ' Keeps the ListView columns in step with grid edits. Subitem 0 is the row text
                ' (ID) and subitem 1 is Name.
                lstItems.SelectedItems(0).SubItems.Item(1).Text = e.ChangedItem.Value
            ElseIf e.ChangedItem.Label = "ID" Then
                lstItems.SelectedItems(0).SubItems.Item(0).Text = e.ChangedItem.Value
            End If
        End If

        ' Every edit marks the file dirty: Mono's grid passes the new value as e.OldValue too.
        UnsavedChanges = True
    End Sub

    ''' <summary>
    ''' Every assignment refreshes the window title, even when the value does not change.
    ''' </summary>
    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(ByVal val As Boolean)
            _HasUnsavedChanges = val
            BuildWindowTitle()
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal val As String)
            _FileName = val
            BuildWindowTitle()
        End Set
    End Property

    Public Property FormReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal val As Boolean)
            _ReadOnly = val
            If _ReadOnly Then
                ' Disabling the grid blocks edits, and Save separately refuses to write.
                PropertyGrid.Enabled = False
            Else
                PropertyGrid.Enabled = True
            End If
            BuildWindowTitle()
        End Set
    End Property

    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal val As Preferences)
            _Preferences = val
        End Set
    End Property

    Private Sub frmElement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only while changes are pending.
        If UnsavedChanges Then
            Select Case MsgBox("You have unsaved changes to this file! Do you wish to save changes?", MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                Case MsgBoxResult.Yes
                    ' A save that wrote nothing (read-only) keeps the form open.
                    Save()
                    ' A successful Save has cleared the flag, so the form closes.
                    e.Cancel = UnsavedChanges
                Case Else
                    ' No discards the changes: the flag is cleared and the form closes.
                    UnsavedChanges = False
            End Select
        End If
    End Sub

    Private Sub btnCloneItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloneItem.Click
        ' Clone selected item and add to end of list.
        If (cmbListPicker.SelectedIndex = cmbListPicker.Items.Count - 1) Then ' Root/NPC Dialog
            ' Indexes NPCDialogs by ListView position, which relies on the rows being in
            ' collection order. Only the first selected row is cloned.
            Dim clonedItem As NPCDialogText = DirectCast(Tag, ElementFile).NPCDialogs(lstItems.SelectedIndices(0)).Clone
            Dim lvi As New ListViewItem()
            lvi.Text = clonedItem.ID
            lvi.SubItems.Add(clonedItem.Name)
            lvi.Tag = clonedItem

            ' The clone is shown at the end and becomes the sole selection. Because it is
            ' selected, the grid shows it through lstItems_SelectedIndexChanged.
            lstItems.Items.Add(lvi)
            lstItems.SelectedIndices.Clear()
            lstItems.Items(lstItems.Items.Count - 1).Selected = True
            lstItems.Items(lstItems.Items.Count - 1).EnsureVisible()
            lstItems.Select()

            UnsavedChanges = True
        ElseIf cmbListPicker.SelectedIndex > 0 Then
            ' ElementLists is zero-based while combo indices start at 1 for lists. For example,
            ' combo index 3 reads ElementLists(2).
            Dim clonedItem As Element.Element = (CType(Tag, ElementFile).ElementLists(cmbListPicker.SelectedIndex - 1)(lstItems.SelectedIndices(0))).Clone
            ' A Nothing clone leaves the list and the dirty flag untouched.
            If Not clonedItem Is Nothing Then
                Dim lvi As New ListViewItem()
                lvi.Text = clonedItem.ID
                lvi.SubItems.Add(clonedItem.Name)
                lvi.Tag = clonedItem

                lstItems.Items.Add(lvi)
                lstItems.SelectedIndices.Clear()
                lstItems.Items(lstItems.Items.Count - 1).Selected = True
                lstItems.Items(lstItems.Items.Count - 1).EnsureVisible()
                lstItems.Select()

                UnsavedChanges = True
            End If
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim searchval As String = InputBox("Enter the criteria for search (ID & Name, regex & partial match on name, case insensitive); Cancel will close the search pane if it is open.")
        ' InputBox returns "" both on Cancel and on empty input, so both paths close the pane.
        If searchval <> "" Then ' If empty or cancelled, close the search pane if open.
            Dim results As List(Of Element.Element) = CType(Tag, ElementFile).Search(searchval)
            
            ' Clear search results window.
            lstSearchResults.Items.Clear()

            ' With no matches the list has already been emptied, but a pane that was open stays
            ' visible.
            If results.Count > 0 Then
                ShowSearchBox()
                For Each result As Element.Element In results
                    ' The Element objects themselves are added, so the list shows their ToString
                    ' text and hands the same objects to the grid.
                    lstSearchResults.Items.Add(result)
                Next
            Else
                MsgBox("Couldn't find result for " & searchval)
            End If

        Else
            ' Hide the results window.
            HideSearchBox()
        End If
    End Sub

    Private Sub lstSearchResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSearchResults.SelectedIndexChanged
        If lstSearchResults.SelectedIndices.Count > 0 Then
            ' With lstItems emptied its handler does nothing, so the grid is set only by the next
            ' line.
            lstItems.SelectedItems.Clear()
            PropertyGrid.SelectedObject = lstSearchResults.Items(lstSearchResults.SelectedIndex)
        End If
    End Sub

    Private Sub btnDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteItem.Click
        If (lstItems.SelectedIndices.Count > 0) Then
            ' Deletion applies to element lists only; the NPC dialog root takes the Else branch.
            If cmbListPicker.SelectedIndex < cmbListPicker.Items.Count - 1 Then
                ' Checks CanDelete on the first selected row only, and refuses when the list holds
                ' a single item.
                If (CType(lstItems.SelectedItems(0).Tag, Element.Element).CanDelete And lstItems.Items.Count > 1) Then
                    Dim result As MsgBoxResult
                    If lstItems.SelectedIndices.Count = 1 Then
                        result = MsgBox("Are you sure you want to delete this item (" & CType(lstItems.SelectedItems(0).Tag, Element.Element).ToString() & ")?", MsgBoxStyle.YesNo)
                    Else
                        result = MsgBox("Are you sure you want to delete the selected " & lstItems.SelectedIndices.Count & " items?", MsgBoxStyle.YesNo)
                    End If
                    If result = MsgBoxResult.Yes Then
                        For Each removableItem As ListViewItem In lstItems.SelectedItems
                            ' Stops before the last remaining row, so a list never drops below one
                            ' item. For example, with 3 rows all selected, 2 are removed and then
                            ' the message appears.
                            If lstItems.Items.Count = 1 Then
                                MsgBox("You cannot remove the only item in the list.")
                                Return
                            End If
                            ' Removes the item from the ElementList it belongs to, then removes
                            ' its row.
                            CType(removableItem.Tag, Element.Element).ElementList.Remove(CType(removableItem.Tag, Element.Element))
                            lstItems.Items.Remove(removableItem)
                            UnsavedChanges = True
                        Next
                    End If
                Else
                    MsgBox("You cannot delete this item.")
                End If
            Else ' Root/NPC Dialog
                ' Deleting NPC dialog entries is not supported.
                MsgBox("Not supported yet.")
            End If
        End If
    End Sub

    Private Sub menuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuExport.Click
        ' Combo positions above 40 are refused. Any other position opens the dialog only with a
        ' selection, and FileOk does the writing.
        If cmbListPicker.SelectedIndex > 40 Then
            MsgBox("Exporting is not supported for this type of item yet.")
        ElseIf lstItems.SelectedIndices.Count > 0 Then
            SaveFileDialog.ShowDialog()
        End If
    End Sub

    Private Sub SaveFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog.FileOk
        If lstItems.SelectedIndices.Count > 0 Then
            ' Proceed with save.
            Dim settings As New System.Xml.XmlWriterSettings()
            settings.IndentChars = "  "
            settings.NewLineChars = ControlChars.NewLine
            settings.NewLineOnAttributes = False
            settings.Indent = True

            Dim el As ElementFile = CType(Tag, ElementFile)
            ' The writer is placed on the ElementFile before the loop, as each Export call takes
            ' no arguments.
            el.XmlWriter = System.Xml.XmlWriter.Create(SaveFileDialog.FileName, settings)
            Dim xtw As System.Xml.XmlWriter = el.XmlWriter

            ' Writes an export root that holds a JadeEditor element carrying the application
            ' version, then an Elements element containing one export per selected row.
            xtw.WriteStartDocument()
            xtw.WriteStartElement("export")

            xtw.WriteStartElement("JadeEditor")
            xtw.WriteAttributeString("version", Application.ProductVersion)
            xtw.WriteEndElement()

            xtw.WriteStartElement("Elements")
            For Each li As ListViewItem In lstItems.SelectedItems
                CType(li.Tag, Element.Element).Export()
            Next
            xtw.WriteEndElement()

            xtw.WriteEndElement()
            xtw.WriteEndDocument()

            ' Closing flushes the file and releases it.
            xtw.Close()
            xtw = Nothing
        End If
    End Sub

End Class
