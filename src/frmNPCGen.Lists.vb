' Loads the NPCGenFile held in the form's Tag into four tree views (creatures, resources,
' dynamics, triggers), shows the fields of whichever entry is selected, and clones or deletes
' entries. Each tree node's Tag holds the same object that sits in the file's collection.
' Selection handlers, clone and delete therefore reach the file's data through the node. The
' creature and resource sub-lists are filled in collection order, so a list index maps straight
' back to the entry's Creatures or Resources item. The FileName, UnsavedChanges and FormReadOnly
' setters each rebuild the window title, and Save clears the unsaved flag after writing.
Imports JadeEdit.NPCGen
Partial Public Class frmNPCGen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects Tag to hold an NPCGenFile and Preferences to be set before it runs. Nodes are
    ''' appended to whatever the trees already contain; nothing is cleared first.
    ''' </summary>
    Public Sub Populate()
        Dim tCreature As Creature
        Dim tCreatureNode As TreeNode
        Dim tResource As Resource
        Dim tResourceNode As TreeNode
        Dim tDynamic As Dynamic
        Dim tDynamicNode As TreeNode
        Dim tTrigger As Trigger
        Dim tTriggerNode As TreeNode

        ' The ID-to-name lookups are reloaded only when global elements are enabled and an element
        ' file is present. Otherwise _Creatures and _Resources keep whatever they already held.
        If (Preferences.EnableGlobalElements = True) Then
            If (Preferences.ElementFile IsNot Nothing) Then
                _Creatures = Preferences.ElementFile.GetCreatureCollection(False)
                _Resources = Preferences.ElementFile.GetResourceCollection(False)
            End If
        End If

        With CType(Tag, NPCGenFile)
            ' A creature's label comes from the ID of its first Creatured entry. For example, ID
            ' 1234 mapped to "Wolf" gives "Wolf"; mapped to an empty name gives "1234 -No Name-";
            ' not in the lookup gives "1234". An ID of 0, or no entries at all, gives "0".
            If (.Creatures.Count > 0) Then
                For Each tCreature In .Creatures
                    tCreatureNode = New TreeNode()
                    If (tCreature.Creatures.Count > 0) Then
                        If (tCreature.Creatures(0).ID <> 0) Then
                            If (_Creatures.Contains(CStr(tCreature.Creatures(0).ID))) Then
                                If (_Creatures(CStr(tCreature.Creatures(0).ID)) <> "") Then
                                    tCreatureNode.Text = CStr(_Creatures(CStr(tCreature.Creatures(0).ID)))
                                Else
                                    tCreatureNode.Text = CStr(tCreature.Creatures(0).ID) & " -No Name-"
                                End If
                            Else
                                tCreatureNode.Text = CStr(tCreature.Creatures(0).ID)
                            End If
                        Else
                            tCreatureNode.Text = "0"
                        End If
                    Else
                        tCreatureNode.Text = "0"
                    End If
                    ' The node keeps a reference to the file's own Creature, so the selection,
                    ' clone and delete handlers all work on that object.
                    tCreatureNode.Tag = tCreature
                    Me.lstCreatures.Nodes.Add(tCreatureNode)
                Next
            End If
            ' Resource labels follow the creature rule except that ID 0 gets no special case. A
            ' first entry with ID 0 is looked up like any other ID.
            If (.Resources.Count > 0) Then
                For Each tResource In .Resources
                    tResourceNode = New TreeNode()
                    If (tResource.Resources.Count > 0) Then
                        If (_Resources.Contains(CStr(tResource.Resources(0).ID))) Then
                            If (_Resources(CStr(tResource.Resources(0).ID)) <> "") Then
                                tResourceNode.Text = CStr(_Resources(CStr(tResource.Resources(0).ID)))
                            Else
                                tResourceNode.Text = CStr(tResource.Resources(0).ID) & " -No Name-"
                            End If
                        Else
                            tResourceNode.Text = CStr(tResource.Resources(0).ID)
                        End If
                    Else
                        tResourceNode.Text = "0"
                    End If
                    tResourceNode.Tag = tResource
                    Me.lstResources.Nodes.Add(tResourceNode)
                Next
            End If
            If (.Dynamics.Count > 0) Then
                For Each tDynamic In .Dynamics
                    tDynamicNode = New TreeNode()
                    ' Dynamics are labelled by their ID alone.
                    tDynamicNode.Text = CStr(tDynamic.ID)
                    tDynamicNode.Tag = tDynamic
                    Me.lstDynamics.Nodes.Add(tDynamicNode)
                Next
            End If
            If (.Triggers.Count > 0) Then
                For Each tTrigger In .Triggers
                    tTriggerNode = New TreeNode()
                    ' Trigger labels combine ID and name, e.g. ID 5 named "Dawn" shows as "[5]
                    ' Dawn".
                    tTriggerNode.Text = "[" & tTrigger.ID & "] " & tTrigger.Name
                    tTriggerNode.Tag = tTrigger
                    Me.lstTriggers.Nodes.Add(tTriggerNode)
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the title from scratch on every call, so suffixes never pile up. For example,
    ''' FileName "a.dat", unsaved and read-only gives "a.dat* [read only]".
    ''' </summary>
    Public Sub BuildWindowTitle()
        Text = FileName
        If (UnsavedChanges = True) Then
            Text = Text & "*"
        End If
        If (FormReadOnly = True) Then
            Text = Text & " [read only]"
        End If
    End Sub

    ''' <summary>
    ''' Saves to the path currently held in _FileName.
    ''' </summary>
    Public Sub Save()
        Save(_FileName)
    End Sub

    ''' <summary>
    ''' A read-only form shows a message and returns without writing, leaving UnsavedChanges as it
    ''' was. Otherwise the flag is cleared only after Write returns, so an exception from Write
    ''' leaves the asterisk in the title.
    ''' </summary>
    Public Sub Save(saveFileName As String)
        If (_ReadOnly = True) Then
            MsgBox("This file was opened as read-only. Unable to save.")
            Exit Sub
        End If
        CType(Tag, NPCGenFile).Write(saveFileName)
        UnsavedChanges = False
    End Sub

    ''' <summary>
    ''' Setting this also refreshes the title, which is how cloning, deleting and saving add or
    ''' remove the asterisk.
    ''' </summary>
    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(value As Boolean)
            _HasUnsavedChanges = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
            BuildWindowTitle()
        End Set
    End Property

    Public Property FormReadOnly As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(value As Boolean)
            _ReadOnly = value
            BuildWindowTitle()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, setting this does not touch the title. Populate reads it to
    ''' decide where creature and resource names come from.
    ''' </summary>
    Public Property Preferences As Preferences
        Get
            Return _Preferences
        End Get
        Set(value As Preferences)
            _Preferences = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the selected trigger's fields into the detail boxes for display. The node's Tag is
    ''' read straight into a Trigger, and numbers are assigned to Text, both through Visual Basic's
    ''' implicit conversions.
    ''' </summary>
    Private Sub lstTriggers_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstTriggers.AfterSelect
        ' SelectedNode is checked because the handler reads from it rather than from the event
        ' arguments.
        If Not (lstTriggers.SelectedNode Is Nothing) Then
            Dim tTrigger As Trigger = lstTriggers.SelectedNode.Tag
            Trigger_Unknown1.Text = tTrigger.ID
            Trigger_Unknown2.Text = tTrigger.Unknown2
            Trigger_Name.Text = tTrigger.Name
            Trigger_Unknown3.Text = tTrigger.Unknown3
            Trigger_Unknown4.Text = tTrigger.Unknown4
            Trigger_Unknown5.Text = tTrigger.Unknown5
            Trigger_Unknown6.Text = tTrigger.Unknown6
            Trigger_Unknown7.Text = tTrigger.Unknown7
            Trigger_YearStart.Text = tTrigger.YearStart
            Trigger_MonthStart.Text = tTrigger.MonthStart
            Trigger_DayOfWeekStart.Text = tTrigger.DayOfWeekStart
            Trigger_DayStart.Text = tTrigger.DayStart
            Trigger_HourStart.Text = tTrigger.HourStart
            Trigger_MinuteStart.Text = tTrigger.MinuteStart
            Trigger_YearEnd.Text = tTrigger.YearEnd
            Trigger_MonthEnd.Text = tTrigger.MonthEnd
            Trigger_DayOfWeekEnd.Text = tTrigger.DayOfWeekEnd
            Trigger_DayEnd.Text = tTrigger.DayEnd
            Trigger_HourEnd.Text = tTrigger.HourEnd
            Trigger_MinuteEnd.Text = tTrigger.MinuteEnd
            Trigger_Duration.Text = tTrigger.Duration
            Trigger_Unknown8.Text = tTrigger.Unknown8
        End If
    End Sub

    Private Sub lstDynamics_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstDynamics.AfterSelect
        If Not (lstDynamics.SelectedNode Is Nothing) Then
            Dim tDynamic As Dynamic = lstDynamics.SelectedNode.Tag
            Dynamic_ID.Text = tDynamic.ID
            Dynamic_X.Text = tDynamic.X
            Dynamic_Z.Text = tDynamic.Z
            Dynamic_Y.Text = tDynamic.Y
            Dynamic_Unknown1.Text = tDynamic.Unknown1
            Dynamic_Unknown2.Text = tDynamic.Unknown2
            Dynamic_Unknown3.Text = tDynamic.Unknown3
            Dynamic_Unknown4.Text = tDynamic.Unknown4
            Dynamic_Unknown5.Text = tDynamic.Unknown5
        End If
    End Sub

    ''' <summary>
    ''' Fills the resource detail boxes, then rebuilds the Resourced ID list and the added-ID list
    ''' for the selected resource.
    ''' </summary>
    Private Sub lstResources_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstResources.AfterSelect
        If Not (lstResources.SelectedNode Is Nothing) Then
            Dim tResource As Resource = lstResources.SelectedNode.Tag
            Resource_X.Text = tResource.X
            Resource_Z.Text = tResource.Z
            Resource_Y.Text = tResource.Y
            Resource_Spread_X.Text = tResource.Spread_X
            Resource_Spread_Y.Text = tResource.Spread_Y
            Resource_Unknown1.Text = tResource.Unknown1
            Resource_Unknown2.Text = tResource.Unknown2
            Resource_Unknown3.Text = tResource.Unknown3
            Resource_Unknown4.Text = tResource.Unknown4
            Resource_Unknown5.Text = tResource.Unknown5
            Resource_Unknown6.Text = tResource.Unknown6
            Resource_Unknown7.Text = tResource.Unknown7
            Resource_Unknown8.Text = tResource.Trigger
            Resource_Unknown9.Text = tResource.Unknown9
            Resource_Unknown10.Text = tResource.Unknown10
            Resource_Unknown11.Text = tResource.Unknown11
            Resource_Unknown12.Text = tResource.Unknown12
            Resource_Unknown13.Text = tResource.Unknown13

            ' Items are added in the same order as tResource.Resources, so list index i always
            ' refers to tResource.Resources(i). lstResourced_SelectedIndexChanged depends on this.
            lstResourced.Items.Clear()
            For Each tResourced As Resourced In tResource.Resources
                lstResourced.Items.Add(CStr(tResourced.ID))
            Next
            ' Selecting the first entry makes the Resourced detail boxes show that entry through
            ' lstResourced_SelectedIndexChanged. An empty Resources list leaves the list empty and
            ' nothing selected.
            If (lstResourced.Items.Count > 0) Then
                lstResourced.SelectedItems.Add(lstResourced.Items(0))
            End If

            ' AddedIDs are integers and are listed as text, in collection order.
            lstResourceAddedID.Items.Clear()
            For Each tAddedID As Integer In tResource.AddedIDs
                lstResourceAddedID.Items.Add(CStr(tAddedID))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gets the resource from lstResources.SelectedNode rather than from the list, so a resource
    ''' node must be selected. When several indices are selected, only the first one is shown.
    ''' </summary>
    Private Sub lstResourced_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstResourced.SelectedIndexChanged
        If (lstResourced.Items.Count > 0 And lstResourced.SelectedIndices.Count > 0) Then
            Dim tResource As Resource = lstResources.SelectedNode.Tag
            Resourced_ID.Text = tResource.Resources(lstResourced.SelectedIndices(0)).ID
            Resourced_Respawn.Text = tResource.Resources(lstResourced.SelectedIndices(0)).Respawn
            Resourced_Amount.Text = tResource.Resources(lstResourced.SelectedIndices(0)).Amount
            Resourced_Unknown1.Text = tResource.Resources(lstResourced.SelectedIndices(0)).Unknown1
            Resourced_Unknown2.Text = tResource.Resources(lstResourced.SelectedIndices(0)).Unknown2
        End If
    End Sub

    ''' <summary>
    ''' Fills the creature detail boxes, then rebuilds the Creatured ID list and the added-ID list.
    ''' It works the same way as the resource handler.
    ''' </summary>
    Private Sub lstCreatures_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstCreatures.AfterSelect
        If Not (lstCreatures.SelectedNode Is Nothing) Then
            Dim tCreature As Creature = lstCreatures.SelectedNode.Tag
            Creature_SpawnMode.Text = tCreature.SpawnMode
            Creature_X.Text = tCreature.X
            Creature_Z.Text = tCreature.Z
            Creature_Y.Text = tCreature.Y
            Creature_Rotate_X.Text = tCreature.Rotate_X
            Creature_Rotate_Z.Text = tCreature.Rotate_Z
            Creature_Rotate_Y.Text = tCreature.Rotate_Y
            Creature_Spread_X.Text = tCreature.Spread_X
            Creature_Spread_Z.Text = tCreature.Spread_Z
            Creature_Spread_Y.Text = tCreature.Spread_Y
            Creature_Behavior.Text = tCreature.Behavior
            Creature_Unknown1.Text = tCreature.Unknown1
            Creature_Unknown2.Text = tCreature.Unknown2
            Creature_Unknown3.Text = tCreature.Unknown3
            Creature_Unknown4.Text = tCreature.Unknown4
            Creature_Unknown5.Text = tCreature.Unknown5
            Creature_Unknown6.Text = tCreature.Trigger
            Creature_Unknown7.Text = tCreature.Unknown7
            Creature_Unknown8.Text = tCreature.Unknown8
            Creature_Unknown9.Text = tCreature.Unknown10

            ' Items follow tCreature.Creatures order, so a list index maps directly to a Creatures
            ' entry for lstCreatured_SelectedIndexChanged.
            lstCreatured.Items.Clear()
            For Each tCreatured As Creatured In tCreature.Creatures
                lstCreatured.Items.Add(CStr(tCreatured.ID))
            Next
            ' Selecting the first entry fills the Creatured detail boxes and the unknowns list for
            ' it.
            If (lstCreatured.Items.Count > 0) Then
                lstCreatured.SelectedItems.Add(lstCreatured.Items(0))
            End If

            lstCreatureAddedID.Items.Clear()
            For Each tAddedID As Integer In tCreature.AddedIDs
                lstCreatureAddedID.Items.Add(CStr(tAddedID))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the owning creature from lstCreatures.SelectedNode and shows the first selected
    ''' Creatured entry.
    ''' </summary>
    Private Sub lstCreatured_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCreatured.SelectedIndexChanged
        If (lstCreatured.Items.Count > 0 And lstCreatured.SelectedIndices.Count > 0) Then
            Dim tCreature As Creature = lstCreatures.SelectedNode.Tag
            Creatured_ID.Text = tCreature.Creatures(lstCreatured.SelectedIndices(0)).ID
            Creatured_Amount.Text = tCreature.Creatures(lstCreatured.SelectedIndices(0)).Amount
            Creatured_Respawn.Text = tCreature.Creatures(lstCreatured.SelectedIndices(0)).Respawn
            ' The unknowns list is rebuilt with Unknown1 through Unknown15 in order, so row n-1
            ' holds Unknown n (15 rows in all).
            lstCreatured_Unknowns.Items.Clear()
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown1)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown2)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown3)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown4)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown5)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown6)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown7)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown8)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown9)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown10)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown11)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown12)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown13)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown14)
            lstCreatured_Unknowns.Items.Add(tCreature.Creatures(lstCreatured.SelectedIndices(0)).Unknown15)
        End If
    End Sub

    ''' <summary>
    ''' Appends a clone of the selected creature to the end of both the file's collection and the
    ''' tree, so the two stay in the same order. The label uses the same rule as Populate.
    ''' </summary>
    Private Sub btnCloneCreature_Click(sender As System.Object, e As System.EventArgs) Handles btnCloneCreature.Click
        If Not (lstCreatures.SelectedNode Is Nothing) Then
            Dim tCreatureNode As TreeNode = New TreeNode()
            Dim tCreature As Creature = CType(Me.lstCreatures.SelectedNode.Tag, Creature).Clone()
            CType(Tag, NPCGenFile).Creatures.Add(tCreature)
            tCreatureNode.Tag = tCreature
            If (tCreature.Creatures.Count > 0) Then
                If (tCreature.Creatures(0).ID <> 0) Then
                    If (_Creatures.Contains(CStr(tCreature.Creatures(0).ID))) Then
                        If (_Creatures(CStr(tCreature.Creatures(0).ID)) <> "") Then
                            tCreatureNode.Text = CStr(_Creatures(CStr(tCreature.Creatures(0).ID)))
                        Else
                            tCreatureNode.Text = CStr(tCreature.Creatures(0).ID) & " -No Name-"
                        End If
                    Else
                        tCreatureNode.Text = CStr(tCreature.Creatures(0).ID)
                    End If
                Else
                    tCreatureNode.Text = "0"
                End If
            Else
                tCreatureNode.Text = "0"
            End If
            Me.lstCreatures.Nodes.Add(tCreatureNode)
            ' Selecting the new node raises AfterSelect, so the detail boxes switch to the copy,
            ' and EnsureVisible scrolls it into view.
            Me.lstCreatures.SelectedNode = tCreatureNode
            tCreatureNode.EnsureVisible()
            UnsavedChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Resource cloning works like creature cloning. The label uses the resource rule, so ID 0 is
    ''' looked up like any other.
    ''' </summary>
    Private Sub btnCloneResource_Click(sender As System.Object, e As System.EventArgs) Handles btnCloneResource.Click
        If Not (lstResources.SelectedNode Is Nothing) Then
            Dim tResourceNode As TreeNode = New TreeNode()
            Dim tResource As Resource = CType(Me.lstResources.SelectedNode.Tag, Resource).Clone()
            CType(Tag, NPCGenFile).Resources.Add(tResource)
            tResourceNode.Tag = tResource
            If (tResource.Resources.Count > 0) Then
                If (_Resources.Contains(CStr(tResource.Resources(0).ID))) Then
                    If (_Resources(CStr(tResource.Resources(0).ID)) <> "") Then
                        tResourceNode.Text = CStr(_Resources(CStr(tResource.Resources(0).ID)))
                    Else
                        tResourceNode.Text = CStr(tResource.Resources(0).ID) & " -No Name-"
                    End If
                Else
                    tResourceNode.Text = CStr(tResource.Resources(0).ID)
                End If
            Else
                tResourceNode.Text = "0"
            End If
            Me.lstResources.Nodes.Add(tResourceNode)
            Me.lstResources.SelectedNode = tResourceNode
            tResourceNode.EnsureVisible()
            UnsavedChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a clone of the selected dynamic to the collection and the tree, then selects it; its
    ''' label is just its ID.
    ''' </summary>
    Private Sub btnCloneDynamic_Click(sender As System.Object, e As System.EventArgs) Handles btnCloneDynamic.Click
        If Not (lstDynamics.SelectedNode Is Nothing) Then
            Dim tDynamicNode As TreeNode = New TreeNode()
            Dim tDynamic As Dynamic = CType(Me.lstDynamics.SelectedNode.Tag, Dynamic).Clone()
            CType(Tag, NPCGenFile).Dynamics.Add(tDynamic)
            tDynamicNode.Text = CStr(tDynamic.ID)
            tDynamicNode.Tag = tDynamic
            Me.lstDynamics.Nodes.Add(tDynamicNode)
            Me.lstDynamics.SelectedNode = tDynamicNode
            tDynamicNode.EnsureVisible()
            UnsavedChanges = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a clone of the selected trigger to the collection and the tree, then selects it and
    ''' marks the file unsaved.
    ''' </summary>
    Private Sub btnCloneTrigger_Click(sender As System.Object, e As System.EventArgs) Handles btnCloneTrigger.Click
        If Not (lstTriggers.SelectedNode Is Nothing) Then
            Dim tTriggerNode As TreeNode = New TreeNode()
            Dim tTrigger As Trigger = CType(Me.lstTriggers.SelectedNode.Tag, Trigger).Clone()
            CType(Tag, NPCGenFile).Triggers.Add(tTrigger)
            ' The cloned node shows the "[ID] Name" form built in Populate.
            tTriggerNode.Text = "[" & tTrigger.ID & "] " & tTrigger.Name
            tTriggerNode.Tag = tTrigger
            Me.lstTriggers.Nodes.Add(tTriggerNode)
            Me.lstTriggers.SelectedNode = tTriggerNode
            tTriggerNode.EnsureVisible()
            UnsavedChanges = True
        End If
    End Sub

    ''' <summary>
    ''' After a Yes, the creature is removed from the file by the reference stored in the node's
    ''' Tag. This happens before the node itself is removed, while SelectedNode still points at it.
    ''' </summary>
    Private Sub btnDeleteCreature_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteCreature.Click
        If Not (lstCreatures.SelectedNode Is Nothing) Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to remove this creature?? This cannot be undone!", MsgBoxStyle.YesNo)
            If (result = MsgBoxResult.Yes) Then
                CType(Tag, NPCGenFile).Creatures.Remove(CType(lstCreatures.SelectedNode.Tag, Creature))
                lstCreatures.SelectedNode.Remove()
                UnsavedChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same confirm-then-remove order as creature deletion; the Resource is removed by
    ''' reference through the selected node's Tag.
    ''' </summary>
    Private Sub btnDeleteResource_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteResource.Click
        If Not (lstResources.SelectedNode Is Nothing) Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to remove this resource?? This cannot be undone!", MsgBoxStyle.YesNo)
            If (result = MsgBoxResult.Yes) Then
                CType(Tag, NPCGenFile).Resources.Remove(CType(lstResources.SelectedNode.Tag, Resource))
                lstResources.SelectedNode.Remove()
                UnsavedChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same confirm-then-remove order as creature deletion, applied to the Dynamics
    ''' collection.
    ''' </summary>
    Private Sub btnDeleteDynamic_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteDynamic.Click
        If Not (lstDynamics.SelectedNode Is Nothing) Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to remove this dynamic?? This cannot be undone!", MsgBoxStyle.YesNo)
            If (result = MsgBoxResult.Yes) Then
                CType(Tag, NPCGenFile).Dynamics.Remove(CType(lstDynamics.SelectedNode.Tag, Dynamic))
                lstDynamics.SelectedNode.Remove()
                UnsavedChanges = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same confirm-then-remove order as creature deletion, applied to the Triggers
    ''' collection.
    ''' </summary>
    Private Sub btnDeleteTrigger_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteTrigger.Click
        If Not (lstTriggers.SelectedNode Is Nothing) Then
            Dim result As MsgBoxResult = MsgBox("Are you sure you want to remove this trigger?? This cannot be undone!", MsgBoxStyle.YesNo)
            If (result = MsgBoxResult.Yes) Then
                CType(Tag, NPCGenFile).Triggers.Remove(CType(lstTriggers.SelectedNode.Tag, Trigger))
                lstTriggers.SelectedNode.Remove()
                UnsavedChanges = True
            End If
        End If
    End Sub
End Class
