' Edits a shop file kept in the form's Tag, shown as a three-level tree: top-level category nodes
' tagged with category objects, subcategory nodes tagged with plain strings, and item nodes tagged
' with item objects. Populate builds the tree, and each selection runs PopulateSelectedItem, which
' fills and enables the editor controls by node kind. The button and menu handlers edit, add,
' delete and reorder nodes, keeping each item's Category and SubCategory equal to the indexes of
' its ancestor nodes. Save walks the tree in order to build a new file and puts it back in Tag.
' Setting UnsavedChanges, FileName or FormReadOnly redraws the title, and closing with pending
' changes asks whether to save.
Partial Public Class frmGShop

    Dim _HasUnsavedChanges As Boolean
    Dim _FileName As String
    Dim _ReadOnly As Boolean
    Dim _Preferences As Preferences
    ''' <summary>
    ''' Item names keyed by item ID text, filled by Populate from the global element file when that
    ''' is enabled; the item ID tooltip reads it, and while it is empty every lookup misses.
    ''' </summary>
    Dim _Items As New Collection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Populate()

        ' Preferences must be assigned before this call. With global elements off or no element
        ' file, _Items stays empty and the tooltip can only report an unknown item.
        If Me.Preferences.EnableGlobalElements = True Then
            If Not Me.Preferences.ElementFile Is Nothing Then
                _Items = Me.Preferences.ElementFile.GetItemCollection(False)
            End If
        End If

        Dim g_shop As GShopFile = DirectCast(Me.Tag, GShopFile)

        ' Categories and subcategories are added in file order, so a node's index is the number
        ' that items store for it.
        For Each cat As JadeEdit.GShop.GShopCategory In g_shop.GShopCategories
            Dim newCatNode As New TreeNode
            newCatNode.Text = cat.Name
            newCatNode.Tag = cat
            For Each subcat As String In cat.SubCategories
                Dim newSubCatNode As New TreeNode
                newSubCatNode.Text = subcat
                newSubCatNode.Tag = subcat
                newCatNode.Nodes.Add(newSubCatNode)
            Next
            Me.lstItems.Nodes.Add(newCatNode)
        Next

        ' An item is placed by its stored Category and SubCategory, used as node indexes. For
        ' example, Category 1 and SubCategory 2 put it under the third subcategory of the second
        ' category. Numbers beyond the tree's node counts make the indexer throw.
        For Each item As JadeEdit.GShop.GShopItem In g_shop.GShopItems
            Dim newItemNode As New TreeNode
            newItemNode.Text = item.Name
            newItemNode.Tag = item
            lstItems.Nodes(item.Category).Nodes(item.SubCategory).Nodes.Add(newItemNode)
        Next
    End Sub

    Public Sub BuildWindowTitle()
        ' The title is the file name, then "*" for pending changes, then " [read only]", in that
        ' order.
        Me.Text = Me.FileName
        If Me.UnsavedChanges = True Then
            Me.Text = Me.Text & "*"
        End If
        If Me.FormReadOnly = True Then
            Me.Text = Me.Text & " [read only]"
        End If
    End Sub

    Public Sub Save()
        ' Writes to the name last set through FileName.
        Save(_FileName)
    End Sub

    Public Sub Save(ByVal filename As String)
        Dim newShop As New GShopFile
        ' Only the header comes from the loaded file. Categories and items come from the tree
        ' alone, so anything without a node is not written.
        newShop.header = DirectCast(Me.Tag, GShopFile).header

        ' IDs run without gaps across the whole tree in display order. Two categories holding 3
        ' and 2 items give IDs 0 to 2, then 3 and 4.
        Dim ID As Integer = 0
        Dim order As Integer = 0

        For Each lstCat As TreeNode In lstItems.Nodes
            Dim newCat As New JadeEdit.GShop.GShopCategory
            ' Order is the category's tree position, so the third category gets 2.
            newCat.Order = order
            order += 1
            newCat.Name = DirectCast(lstCat.Tag, JadeEdit.GShop.GShopCategory).Name
            For Each subcat As TreeNode In lstCat.Nodes
                ' Subcategory names come from node Tags, not Text. Apply keeps the two equal.
                newCat.SubCategories.Add(CStr(subcat.Tag))
                For Each item As TreeNode In subcat.Nodes
                    ' The item object held in the Tag is reused, so the new ID is also seen
                    ' through the tree node. Category and SubCategory are written as they stand,
                    ' so they must already match the node position.
                    Dim newItem As JadeEdit.GShop.GShopItem = DirectCast(item.Tag, JadeEdit.GShop.GShopItem)
                    newItem.ID = ID
                    ID += 1
                    newShop.GShopItems.Add(newItem)
                Next
            Next
            newShop.GShopCategories.Add(newCat)
        Next

        ' If this throws, Tag and the unsaved flag are left as they were.
        newShop.Save(filename)
        ' Later saves and item deletions then work on the file that was just built.
        Me.Tag = newShop
        Me.UnsavedChanges = False
    End Sub

    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(ByVal value As Boolean)
            ' Each of these setters redraws the title, so the marker always tracks the flag.
            _HasUnsavedChanges = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FormReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal pref As Preferences)
            _Preferences = pref
        End Set
    End Property

    Public Sub PopulateSelectedItem()
        ' Called on every selection and by Revert. Node kind is judged by the Tag's type: item
        ' object, category object, or otherwise a subcategory string. A node must be selected and
        ' its Tag must not be Nothing.
        Me.ClearAllControls()
        If Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
            Dim ItemPopulate As GShop.GShopItem = _
                DirectCast(Me.lstItems.SelectedNode.Tag, JadeEdit.GShop.GShopItem)
            ' Unlocking happens only for an editable form. In read-only mode the enabled state of
            ' the controls is left as it was.
            If Me.FormReadOnly = False Then
                Me.UnlockAllControls()
            End If
            txtName.Text = ItemPopulate.Name
            txtDescription.Text = ItemPopulate.Description
            txtIconPath.Text = ItemPopulate.IconPath
            txtItemID.Text = ItemPopulate.ItemID
            _Items.Contains(txtItemID.Text)
            txtItemQty.Text = ItemPopulate.ItemQty
            txtPrice1.Text = ItemPopulate.Item1Price
            txtTimeLimit1.Text = ItemPopulate.Item1TimeLimit
            ' The category combo lists tree categories in tree order, so its indexes equal the
            ' Category numbers that items store.
            For Each node As TreeNode In lstItems.Nodes
                Dim category As JadeEdit.GShop.GShopCategory = _
                    DirectCast(node.Tag, JadeEdit.GShop.GShopCategory)
                cmbCategory.Items.Add(category.Name)
            Next
            ' Setting the category index raises cmbCategory_SelectedIndexChanged, which refills
            ' the subcategory combo from that category's nodes. That must happen before the next
            ' line picks the subcategory index.
            cmbCategory.SelectedIndex = ItemPopulate.Category
            cmbSubCategory.SelectedIndex = ItemPopulate.SubCategory

        ElseIf Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopCategory) Then
            ' On a category node only the name, Apply and Revert can be enabled. Add, delete and
            ' move stay off.
            Me.LockAllControls()
            If Me.FormReadOnly = False Then
                txtName.Enabled = True
                btnRevertChanges.Enabled = True
                btnApplyChanges.Enabled = True
            End If
            Dim category As JadeEdit.GShop.GShopCategory = _
                DirectCast(Me.lstItems.SelectedNode.Tag, JadeEdit.GShop.GShopCategory)
            txtName.Text = category.Name
        Else
            ' On a subcategory node the name and every action button can be enabled, but the item
            ' fields stay off.
            Me.LockAllControls()
            If Me.FormReadOnly = False Then
                txtName.Enabled = True
                btnAdd.Enabled = True
                btnDelete.Enabled = True
                btnMoveUp.Enabled = True
                btnMoveDown.Enabled = True
                btnRevertChanges.Enabled = True
                btnApplyChanges.Enabled = True
            End If
            Dim catstring As String = _
                CStr(Me.lstItems.SelectedNode.Tag)
            txtName.Text = catstring
        End If
    End Sub

    ''' <summary>
    ''' Disables every editor control and action button. Callers then enable what suits the node
    ''' kind.
    ''' </summary>
    Public Sub LockAllControls()
        txtName.Enabled = False
        txtDescription.Enabled = False
        txtIconPath.Enabled = False
        txtItemID.Enabled = False
        txtItemQty.Enabled = False
        txtPrice1.Enabled = False
        txtTimeLimit1.Enabled = False
        cmbCategory.Enabled = False
        cmbSubCategory.Enabled = False
        btnAdd.Enabled = False
        btnDelete.Enabled = False
        btnMoveUp.Enabled = False
        btnMoveDown.Enabled = False
        btnRevertChanges.Enabled = False
        btnApplyChanges.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables every editor control and action button; used for item nodes on an editable form.
    ''' </summary>
    Public Sub UnlockAllControls()
        txtName.Enabled = True
        txtDescription.Enabled = True
        txtIconPath.Enabled = True
        txtItemID.Enabled = True
        txtItemQty.Enabled = True
        txtPrice1.Enabled = True
        txtTimeLimit1.Enabled = True
        cmbCategory.Enabled = True
        cmbSubCategory.Enabled = True
        btnAdd.Enabled = True
        btnDelete.Enabled = True
        btnMoveUp.Enabled = True
        btnMoveDown.Enabled = True
        btnRevertChanges.Enabled = True
        btnApplyChanges.Enabled = True
    End Sub

    ''' <summary>
    ''' Empties the text boxes and both combo lists, so PopulateSelectedItem must refill the combos
    ''' before setting their indexes.
    ''' </summary>
    Public Sub ClearAllControls()
        txtName.Clear()
        txtDescription.Clear()
        txtIconPath.Clear()
        txtItemID.Clear()
        txtItemQty.Clear()
        txtPrice1.Clear()
        txtTimeLimit1.Clear()
        cmbCategory.Items.Clear()
        cmbSubCategory.Items.Clear()
    End Sub

    ''' <summary>
    ''' Checks only the form's direct child controls whose type is exactly ValidatingTextBox. It
    ''' returns False at the first one not validated, and True when none fail or none exist.
    ''' </summary>
    Public Function CheckValidation() As Boolean
        Dim retval As Boolean = True
        For Each control As Object In Me.Controls
            If control.GetType Is GetType(JadeEdit.ValidatingTextBox) Then
                Dim c As JadeEdit.ValidatingTextBox = _
                    DirectCast(control, JadeEdit.ValidatingTextBox)
                If c.IsValidated = False Then
                    retval = False
                    Exit For
                End If
            End If
        Next
        Return retval
    End Function

    Private Sub cmbCategory_SelectedIndexChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles cmbCategory.SelectedIndexChanged
        ' Rebuilds the subcategory list from the chosen category's child nodes, so combo indexes
        ' equal node indexes.
        cmbSubCategory.Items.Clear()
        Dim ConParentNode As System.Windows.Forms.TreeNode = _
                    lstItems.Nodes(cmbCategory.SelectedIndex)
        For Each conNode As TreeNode In ConParentNode.Nodes
            cmbSubCategory.Items.Add(conNode.Tag)
        Next
        ' A category needs at least one subcategory node for this index to exist. Delete refuses
        ' to remove the last one.
        cmbSubCategory.SelectedIndex = 0
    End Sub

    Private Sub lstItems_AfterSelect(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstItems.AfterSelect
        Me.PopulateSelectedItem()
    End Sub

    Private Sub frmGShop_FormClosing(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' Cancel keeps the form open. Yes saves to the current file name before closing. No clears
        ' the flag and closes, dropping the edits.
        If Me.UnsavedChanges = True Then
            Dim retVal As MsgBoxResult = _
                MsgBox("You have unsaved changes to this file! Do you wish to save changes?", _
                    MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
            If retVal = MsgBoxResult.Cancel Then
                e.Cancel = True
            ElseIf retVal = MsgBoxResult.Yes Then
                Me.Save()
            Else
                Me.UnsavedChanges = False
            End If
        End If
    End Sub

    Private Sub btnRevertChanges_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnRevertChanges.Click
        ' Reloads the controls from the node's Tag. Only Apply copies control text into the Tag,
        ' so edits not yet applied are discarded.
        Me.PopulateSelectedItem()
    End Sub

    Private Sub btnApplyChanges_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnApplyChanges.Click
        If Not Me.lstItems.SelectedNode Is Nothing Then
            ' Validation runs before anything is changed, so a failing field leaves the node
            ' untouched.
            If Me.CheckValidation = False Then
                MsgBox("There are errors that must be fixed before applying changes.")
                Return
            End If
            If Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim item As JadeEdit.GShop.GShopItem = _
                    DirectCast(Me.lstItems.SelectedNode.Tag, JadeEdit.GShop.GShopItem)
                item.Name = Me.txtName.Text
                item.Description = Me.txtDescription.Text
                item.IconPath = Me.txtIconPath.Text
                item.ItemID = Me.txtItemID.Text
                item.ItemQty = Me.txtItemQty.Text
                item.Item1Price = Me.txtPrice1.Text
                item.Item1TimeLimit = Me.txtTimeLimit1.Text
                ' The old position is kept so a change of category or subcategory can be detected.
                Dim oldCat As Integer = item.Category
                Dim oldSubCat As Integer = item.SubCategory
                ' Combo indexes are tree indexes, so these values become the item's new node
                ' position.
                item.Category = Me.cmbCategory.SelectedIndex
                item.SubCategory = Me.cmbSubCategory.SelectedIndex
                Me.lstItems.SelectedNode.Tag = item
                Me.lstItems.SelectedNode.Text = item.Name
                If item.Category <> oldCat Or item.SubCategory <> oldSubCat Then
                    'item has changed categories...
                    Dim ItemNode As TreeNode = Me.lstItems.SelectedNode
                    Me.lstItems.SelectedNode.Remove()
                    ' The node is appended to the target subcategory and then selected as its last
                    ' child. For example, moving into a subcategory with 4 items makes the node
                    ' index 4. The new selection raises AfterSelect, which repopulates the
                    ' controls.
                    Me.lstItems.Nodes(item.Category).Nodes(item.SubCategory).Nodes.Add(ItemNode)
                    Me.lstItems.SelectedNode = Me.lstItems.Nodes(item.Category).Nodes(item.SubCategory).Nodes(Me.lstItems.Nodes(item.Category).Nodes(item.SubCategory).Nodes.Count - 1)
                    Me.lstItems.SelectedNode.EnsureVisible()
                    Me.lstItems.Select()
                End If
                ' The flag is set after any apply, even when no value differed.
                Me.UnsavedChanges = True
            ElseIf Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopCategory) Then
                Dim cat As JadeEdit.GShop.GShopCategory = _
                    DirectCast(Me.lstItems.SelectedNode.Tag, JadeEdit.GShop.GShopCategory)
                ' The category object is edited in place. Save reads its Name from this Tag.
                cat.Name = Me.txtName.Text
                Me.lstItems.SelectedNode.Tag = cat
                Me.lstItems.SelectedNode.Text = cat.Name
                Me.UnsavedChanges = True
            Else
                Dim catstring As String = _
                    CStr(Me.lstItems.SelectedNode.Tag)
                ' A subcategory is only a string, so the Tag is replaced with the new text. Items
                ' refer to subcategories by index, so a rename does not affect them.
                catstring = Me.txtName.Text
                Me.lstItems.SelectedNode.Tag = catstring
                Me.lstItems.SelectedNode.Text = catstring
                Me.UnsavedChanges = True
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        If Not Me.lstItems.SelectedNode Is Nothing Then
            ' With an item selected, a blank item is appended as the last sibling in the same
            ' subcategory and then selected.
            If Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim item As New JadeEdit.GShop.GShopItem
                ' Save writes an item's Category and SubCategory as stored, so they name its place.
                item.Category = Me.lstItems.SelectedNode.Parent.Parent.Index
                item.SubCategory = Me.lstItems.SelectedNode.Parent.Index
                Dim NewItemNode As New TreeNode
                NewItemNode.Tag = item
                NewItemNode.Text = item.Name
                Me.lstItems.SelectedNode.Parent.Nodes.Add(NewItemNode)
                Me.lstItems.SelectedNode = _
                    Me.lstItems.SelectedNode.Parent.Nodes(Me.lstItems.SelectedNode.Parent.Nodes.Count - 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            ElseIf Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim subcatName As String = "NewSubcat"
                Dim NewsubcatNode As New TreeNode
                NewsubcatNode.Tag = subcatName
                NewsubcatNode.Text = subcatName
                Me.lstItems.SelectedNode.Nodes.Add(NewsubcatNode)
                Me.lstItems.SelectedNode = _
                    Me.lstItems.SelectedNode.Nodes(Me.lstItems.SelectedNode.Nodes.Count - 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            Else
                ' For category and subcategory nodes, a menu opens 16 pixels right of the button's
                ' corner. It offers a new item or a new subcategory, handled by the two menu
                ' handlers below.
                Me.ContextMenuStrip1.Show(Me.btnAdd, New Point(0 + 16, 0))
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnDelete.Click
        If Not Me.lstItems.SelectedNode Is Nothing Then
            If Me.lstItems.SelectedNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim retVal As MsgBoxResult = _
                    MsgBox("Are you sure you want to delete the item?", MsgBoxStyle.YesNo)
                If retVal = MsgBoxResult.Yes Then
                    ' The item is taken out of the loaded file's list as well as the tree,
                    ' although Save rebuilds from the tree alone.
                    DirectCast(Me.Tag, GShopFile).GShopItems.Remove( _
                        DirectCast(Me.lstItems.SelectedNode.Tag, JadeEdit.GShop.GShopItem))
                    Me.lstItems.SelectedNode.Remove()
                    Me.lstItems.Select()
                    Me.UnsavedChanges = True
                End If
            ElseIf Me.lstItems.SelectedNode.Tag.GetType Is GetType(String) Then
                ' A category must keep at least one subcategory, and only an empty subcategory may
                ' be removed, so no item is left without a node.
                If Me.lstItems.SelectedNode.Parent.Nodes.Count = 1 Then
                    MsgBox("You cannot delete the only subcategory.")
                    Return
                ElseIf Me.lstItems.SelectedNode.Nodes.Count <> 0 Then
                    MsgBox("You cannot delete a non-empty category. Please move or delete the items first.")
                    Return
                End If
                Dim retVal As MsgBoxResult = _
                    MsgBox("Are you sure you want to delete the category?", MsgBoxStyle.YesNo)
                If retVal = MsgBoxResult.Yes Then
                    ' The name is removed by value from the category at the parent's index, which
                    ' drops the first matching string.
                    DirectCast(Me.Tag, GShopFile).GShopCategories(Me.lstItems.SelectedNode.Parent.Index).SubCategories.Remove( _
                        CStr(Me.lstItems.SelectedNode.Tag))
                    ' The items of the later subcategories move up one place with their nodes.
                    Dim laterNode As TreeNode = Me.lstItems.SelectedNode.NextNode
                    ' Deleting subcategory 1 of 4 turns the item numbers 2 and 3 into 1 and 2.
                    ' These match the node indexes once the node is gone.
                    Do While laterNode IsNot Nothing
                        For Each itemNode As TreeNode In laterNode.Nodes
                            DirectCast(itemNode.Tag, JadeEdit.GShop.GShopItem).SubCategory -= 1
                        Next
                        laterNode = laterNode.NextNode
                    Loop
                    ' Removal comes after the renumbering, because NextNode is read while the node
                    ' is still attached.
                    Me.lstItems.SelectedNode.Remove()
                    Me.lstItems.Select()
                    Me.UnsavedChanges = True
                End If
            Else
                ' Top-level categories cannot be added or removed here.
                MsgBox("Sorry, cannot add or remove top-level categories.")
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        ' Needs a selected node. A first child has no PrevNode, so nothing happens for it;
        ' category nodes fall through both branches too.
        If Not Me.lstItems.SelectedNode.PrevNode Is Nothing Then
            Dim currentNode As TreeNode = Me.lstItems.SelectedNode
            If currentNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim currentCat, currentSubCat, currentItem As Integer
                ' The position is read before Remove, because a removed node has no parent.
                currentCat = currentNode.Parent.Parent.Index
                currentSubCat = currentNode.Parent.Index
                currentItem = currentNode.Index
                Me.lstItems.SelectedNode.Remove()
                ' The node goes back one place earlier in the same subcategory, for example from
                ' index 3 to 2.
                Me.lstItems.Nodes(currentCat).Nodes(currentSubCat).Nodes.Insert(currentItem - 1, currentNode)
                Me.lstItems.SelectedNode = Me.lstItems.Nodes(currentCat).Nodes(currentSubCat).Nodes(currentItem - 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            ElseIf currentNode.Tag.GetType Is GetType(String) Then
                Dim currentCat, currentSubCat As Integer
                currentCat = currentNode.Parent.Index
                currentSubCat = currentNode.Index
                ' The selected subcategory swaps places with the one before it, and both groups of
                ' items are renumbered to match. Moving subcategory 2 up gives its items 1 and
                ' gives the items of the former subcategory 1 the number 2.
                For Each node As TreeNode In Me.lstItems.SelectedNode.Nodes
                    Dim item As JadeEdit.GShop.GShopItem = DirectCast(node.Tag, JadeEdit.GShop.GShopItem)
                    item.SubCategory = currentSubCat - 1
                    node.Tag = item
                Next
                For Each node As TreeNode In Me.lstItems.SelectedNode.PrevNode.Nodes
                    Dim item As JadeEdit.GShop.GShopItem = DirectCast(node.Tag, JadeEdit.GShop.GShopItem)
                    item.SubCategory = currentSubCat
                    node.Tag = item
                Next
                ' Once removed, the node is inserted at the previous sibling's index, which pushes
                ' that sibling down one place.
                Me.lstItems.SelectedNode.Remove()
                Me.lstItems.Nodes(currentCat).Nodes.Insert(currentSubCat - 1, currentNode)
                Me.lstItems.SelectedNode = Me.lstItems.Nodes(currentCat).Nodes(currentSubCat - 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            End If
        End If
    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        ' Mirror of move-up. A last child has no NextNode, so nothing happens for it.
        If Not Me.lstItems.SelectedNode.NextNode Is Nothing Then
            Dim currentNode As TreeNode = Me.lstItems.SelectedNode
            If currentNode.Tag.GetType Is GetType(JadeEdit.GShop.GShopItem) Then
                Dim currentCat, currentSubCat, currentItem As Integer
                currentCat = currentNode.Parent.Parent.Index
                currentSubCat = currentNode.Parent.Index
                currentItem = currentNode.Index
                Me.lstItems.SelectedNode.Remove()
                ' Reinserting at the old index plus one works because removal first shifted the
                ' later siblings up. For example, index 2 ends at 3.
                Me.lstItems.Nodes(currentCat).Nodes(currentSubCat).Nodes.Insert(currentItem + 1, currentNode)
                Me.lstItems.SelectedNode = Me.lstItems.Nodes(currentCat).Nodes(currentSubCat).Nodes(currentItem + 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            ElseIf currentNode.Tag.GetType Is GetType(String) Then
                Dim currentCat, currentSubCat As Integer
                currentCat = currentNode.Parent.Index
                currentSubCat = currentNode.Index
                ' Moving subcategory 1 down gives its items 2 and gives the items of the former
                ' subcategory 2 the number 1.
                For Each node As TreeNode In Me.lstItems.SelectedNode.Nodes
                    Dim item As JadeEdit.GShop.GShopItem = DirectCast(node.Tag, JadeEdit.GShop.GShopItem)
                    item.SubCategory = currentSubCat + 1
                    node.Tag = item
                Next
                For Each node As TreeNode In Me.lstItems.SelectedNode.NextNode.Nodes
                    Dim item As JadeEdit.GShop.GShopItem = DirectCast(node.Tag, JadeEdit.GShop.GShopItem)
                    item.SubCategory = currentSubCat
                    node.Tag = item
                Next
                Me.lstItems.SelectedNode.Remove()
                Me.lstItems.Nodes(currentCat).Nodes.Insert(currentSubCat + 1, currentNode)
                Me.lstItems.SelectedNode = Me.lstItems.Nodes(currentCat).Nodes(currentSubCat + 1)
                Me.lstItems.SelectedNode.EnsureVisible()
                Me.lstItems.Select()
                Me.UnsavedChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the focused box's InvalidReason in the parent form's status text. This assumes the
    ''' form is an MDI child of frmMain and that every listed sender is a ValidatingTextBox;
    ''' DirectCast throws otherwise.
    ''' </summary>
    Public Sub ShowValidateErrorStatus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtName.GotFocus, txtDescription.GotFocus, txtIconPath.GotFocus, txtItemID.GotFocus, _
                txtPrice1.GotFocus, txtItemQty.GotFocus, txtTimeLimit1.GotFocus
        Dim parentform As frmMain = _
            DirectCast(Me.MdiParent, frmMain)
        Dim txtbox As ValidatingTextBox = _
            DirectCast(sender, ValidatingTextBox)
        parentform.statusError.Text = txtbox.InvalidReason
    End Sub

    Private Sub NewItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewItemToolStripMenuItem.Click
        Dim item As New JadeEdit.GShop.GShopItem
        ' This treats the selected node as a subcategory. Its parent's index and its own index
        ' become the new item's numbers, and the item is appended as that subcategory's last
        ' child.
        item.Category = Me.lstItems.SelectedNode.Parent.Index
        item.SubCategory = Me.lstItems.SelectedNode.Index
        Dim NewItemNode As New TreeNode
        NewItemNode.Tag = item
        NewItemNode.Text = item.Name
        Me.lstItems.SelectedNode.Nodes.Add(NewItemNode)
        Me.lstItems.SelectedNode = _
            Me.lstItems.SelectedNode.Nodes(Me.lstItems.SelectedNode.Nodes.Count - 1)
        Me.lstItems.SelectedNode.EnsureVisible()
        Me.lstItems.Select()
        Me.UnsavedChanges = True
    End Sub

    Private Sub NewCategoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCategoryToolStripMenuItem.Click
        ' Adds a subcategory named NewSubcat as the last child of the selected node's parent, so
        ' it becomes a sibling when a subcategory is selected. Adding at the end shifts no index,
        ' so no item needs renumbering.
        Dim subcatName As String = "NewSubcat"
        Dim NewsubcatNode As New TreeNode
        NewsubcatNode.Tag = subcatName
        NewsubcatNode.Text = subcatName
        Me.lstItems.SelectedNode.Parent.Nodes.Add(NewsubcatNode)
        Me.lstItems.SelectedNode = _
            Me.lstItems.SelectedNode.Parent.Nodes(Me.lstItems.SelectedNode.Parent.Nodes.Count - 1)
        Me.lstItems.SelectedNode.EnsureVisible()
        Me.lstItems.Select()
        Me.UnsavedChanges = True
    End Sub

    Private Sub lblItemIDCheck_MouseHover(sender As System.Object, e As System.EventArgs) Handles lblItemIDCheck.MouseHover
        ' With global elements off, the label shows only a hint for 2.5 seconds.
        If Not Me._Preferences.EnableGlobalElements Then
            Me.tooltipItemID.Show("If you have a 'global elements' loaded, this can show you the name of this item.", Me.lblItemIDCheck, 5, 5, 2500)
            Return
        End If
        ' An empty or zero item ID shows no tooltip.
        If Me.txtItemID.Text = "" Or Me.txtItemID.Text = "0" Then
            Return
        End If
        Dim ShowText As String = "**Unknown Item**"
        ' The ID text is used as the collection key. A missing key keeps the unknown-item text.
        If Me._Items.Contains(Me.txtItemID.Text) Then
            ShowText = CStr(Me._Items.Item(Me.txtItemID.Text))
        End If
        Me.tooltipItemID.Show(ShowText, Me.lblItemIDCheck, 5, 5, 2500)
    End Sub
End Class
