'Form used to edit NPCGen Files
Partial Public Class frmNPCGen
    Inherits System.Windows.Forms.Form

    'Button to apply changes
    Private Sub btnApplyChanges_Click(sender As Object, e As EventArgs) Handles btnApplyChanges.Click
        'Check Which Tab is Open
        If tabNPCGen.SelectedTab.Equals(TabPage1) Then
            ' With no creature node selected nothing is written and UnsavedChanges keeps its
            ' previous value; each tab below has the same guard.
            If Not lstCreatures.SelectedNode Is Nothing Then
                'Creatures
                Dim creature As NPCGen.Creature = lstCreatures.SelectedNode.Tag

                'Write Changes
                creature.SpawnMode = Creature_SpawnMode.Text
                ' Fields are assigned one after another from the text boxes; if a property needs a
                ' number and its box holds text Visual Basic cannot convert, the assignment
                ' throws, the fields before it stay written and UnsavedChanges is not set.
                creature.X = Creature_X.Text
                creature.Z = Creature_Z.Text
                creature.Y = Creature_Y.Text
                creature.Spread_X = Creature_Spread_X.Text
                creature.Spread_Z = Creature_Spread_Z.Text
                creature.Spread_Y = Creature_Spread_Y.Text
                creature.Rotate_X = Creature_Rotate_X.Text
                creature.Rotate_Z = Creature_Rotate_Z.Text
                creature.Rotate_Y = Creature_Rotate_Y.Text
                creature.Behavior = Creature_Behavior.Text
                ' The box named Creature_Unknown6 fills Trigger, so box number and property name
                ' differ here; keep this pairing when renaming controls.
                creature.Trigger = Creature_Unknown6.Text
                creature.Unknown1 = Creature_Unknown1.Text
                creature.Unknown2 = Creature_Unknown2.Text
                creature.Unknown3 = Creature_Unknown3.Text
                creature.Unknown4 = Creature_Unknown4.Text
                creature.Unknown5 = Creature_Unknown5.Text
                creature.Unknown7 = Creature_Unknown7.Text
                creature.Unknown8 = Creature_Unknown8.Text
                ' Likewise Creature_Unknown9 feeds Unknown10, and this method writes no Unknown6
                ' or Unknown9 on the creature.
                creature.Unknown10 = Creature_Unknown9.Text

                'Creatureds
                ' The lookup below uses lstCreatured.SelectedIndex as a position in
                ' creature.Creatures. It depends on the list showing those entries in the same
                ' order; with no entry selected (SelectedIndex -1) only the creature is written.
                If lstCreatured.SelectedIndex >= 0 Then
                    ' For example, SelectedIndex 2 picks the third entry of creature.Creatures; an
                    ' index at or past the end of that list throws before the spawn entry is
                    ' touched.
                    Dim creatureSpawn As NPCGen.Creatured = creature.Creatures(lstCreatured.SelectedIndex)
                    creatureSpawn.ID = Creatured_ID.Text
                    creatureSpawn.Respawn = Creatured_Respawn.Text
                    ' Only the selected spawn entry is updated; the other entries keep their
                    ' stored values.
                    creatureSpawn.Amount = Creatured_Amount.Text
                End If

                'Track changes
                UnsavedChanges = True
            End If
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage2) Then
            If Not lstResources.SelectedNode Is Nothing Then
                'Resources
                Dim resource As NPCGen.Resource = lstResources.SelectedNode.Tag

                'Write Changes
                resource.X = Resource_X.Text
                ' Resource coordinates cover X, Z and Y, but only Spread_X and Spread_Y are
                ' written; no spread Z is set here.
                resource.Z = Resource_Z.Text
                resource.Y = Resource_Y.Text
                resource.Spread_X = Resource_Spread_X.Text
                resource.Spread_Y = Resource_Spread_Y.Text
                ' The Resource_Unknown8 box fills Trigger, and this method writes no Unknown8
                ' property on the resource.
                resource.Trigger = Resource_Unknown8.Text
                resource.Unknown1 = Resource_Unknown1.Text
                resource.Unknown2 = Resource_Unknown2.Text
                resource.Unknown3 = Resource_Unknown3.Text
                resource.Unknown4 = Resource_Unknown4.Text
                resource.Unknown5 = Resource_Unknown5.Text
                resource.Unknown6 = Resource_Unknown6.Text
                resource.Unknown7 = Resource_Unknown7.Text
                resource.Unknown9 = Resource_Unknown9.Text
                resource.Unknown10 = Resource_Unknown10.Text
                resource.Unknown11 = Resource_Unknown11.Text
                resource.Unknown12 = Resource_Unknown12.Text
                resource.Unknown13 = Resource_Unknown13.Text

                'Resourceds
                ' As with creatures, the index comes from lstResourced.SelectedIndex and must line
                ' up with resource.Resources; with no entry selected only the resource is written.
                If lstResourced.SelectedIndex >= 0 Then
                    ' The same indexing rule holds as for creatures: SelectedIndex 0 is the first
                    ' entry of resource.Resources.
                    Dim resourceSpawn As NPCGen.Resourced = resource.Resources(lstResourced.SelectedIndex)
                    resourceSpawn.ID = Resourced_ID.Text
                    resourceSpawn.Respawn = Resourced_Respawn.Text
                    resourceSpawn.Amount = Resourced_Amount.Text
                End If

                'Track changes
                UnsavedChanges = True
            End If
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage3) Then
            If Not lstDynamics.SelectedNode Is Nothing Then
                'Dynamics
                Dim dynamicObject As NPCGen.Dynamic = lstDynamics.SelectedNode.Tag

                'Write changes
                dynamicObject.ID = Dynamic_ID.Text
                ' Dynamics have no nested spawn list, so this tab writes only the object's own
                ' fields.
                dynamicObject.X = Dynamic_X.Text
                dynamicObject.Z = Dynamic_Z.Text
                dynamicObject.Y = Dynamic_Y.Text
                dynamicObject.Unknown1 = Dynamic_Unknown1.Text
                dynamicObject.Unknown2 = Dynamic_Unknown2.Text
                dynamicObject.Unknown3 = Dynamic_Unknown3.Text
                dynamicObject.Unknown4 = Dynamic_Unknown4.Text
                dynamicObject.Unknown5 = Dynamic_Unknown5.Text

                'Track changes
                UnsavedChanges = True
            End If
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage4) Then
            If Not lstTriggers.SelectedNode Is Nothing Then
                'Triggers
                Dim triggerItem As NPCGen.Trigger = lstTriggers.SelectedNode.Tag

                'Write Changes
                triggerItem.ID = Trigger_Unknown1.Text
                ' Trigger_Unknown1 fills ID above, so Unknown1 on the trigger is not written from
                ' a box of its own name; keep that pairing when renaming.
                triggerItem.Unknown2 = Trigger_Unknown2.Text
                triggerItem.Name = Trigger_Name.Text
                triggerItem.Unknown3 = Trigger_Unknown3.Text
                triggerItem.Unknown4 = Trigger_Unknown4.Text
                triggerItem.Unknown5 = Trigger_Unknown5.Text
                triggerItem.Unknown6 = Trigger_Unknown6.Text
                triggerItem.Unknown7 = Trigger_Unknown7.Text
                ' Start and end times are stored as separate parts (year, month, day of week, day,
                ' hour, minute) plus Duration; each part is copied as typed, and this method does
                ' not check that start comes before end.
                triggerItem.YearStart = Trigger_YearStart.Text
                triggerItem.MonthStart = Trigger_MonthStart.Text
                triggerItem.DayOfWeekStart = Trigger_DayOfWeekStart.Text
                triggerItem.DayStart = Trigger_DayStart.Text
                triggerItem.HourStart = Trigger_HourStart.Text
                triggerItem.MinuteStart = Trigger_MinuteStart.Text
                triggerItem.YearEnd = Trigger_YearEnd.Text
                triggerItem.MonthEnd = Trigger_MonthEnd.Text
                triggerItem.DayOfWeekEnd = Trigger_DayOfWeekEnd.Text
                triggerItem.DayEnd = Trigger_DayEnd.Text
                triggerItem.HourEnd = Trigger_HourEnd.Text
                triggerItem.MinuteEnd = Trigger_MinuteEnd.Text
                triggerItem.Duration = Trigger_Duration.Text
                triggerItem.Unknown8 = Trigger_Unknown8.Text

                'Track changes
                UnsavedChanges = True
            End If
        End If
    End Sub

    'Button to revert changes
    Private Sub btnRevertChanges_Click(sender As Object, e As EventArgs) Handles btnRevertChanges.Click
        'Check Which Tab is Open
        If tabNPCGen.SelectedTab.Equals(TabPage1) Then
            ' Revert reruns the tab's select handler with Nothing for sender and e, so those
            ' handlers must not read either argument; this method itself leaves UnsavedChanges
            ' unchanged and writes none of the box edits.
            lstCreatures_AfterSelect(Nothing, Nothing)
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage2) Then
            ' Each tab is routed to the handler of its own list; when a tab other than these four
            ' is selected, nothing happens.
            lstResources_AfterSelect(Nothing, Nothing)
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage3) Then
            lstDynamics_AfterSelect(Nothing, Nothing)
        ElseIf tabNPCGen.SelectedTab.Equals(TabPage4) Then
            lstTriggers_AfterSelect(Nothing, Nothing)
        End If
    End Sub

#Region "Window Handlers"

    'Form Closing
    Private Sub frmNPCGen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' With no pending edits the form closes without asking.
        If UnsavedChanges = True Then
            Dim response As MsgBoxResult
            response = MsgBox("You have unsaved changes to this file! Do you wish to save changes?", MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
            If response = MsgBoxResult.Cancel Then
                ' Cancel keeps the form open with the flag still set, so the next close attempt
                ' asks again.
                e.Cancel = True
            ElseIf response = MsgBoxResult.Yes Then
                ' The form closes once Save returns, unless it wrote nothing (read-only).
                Save()
                ' e.Cancel copies the flag as it stands after Save returns: if it is still True
                ' the form stays open, and if it is False the form closes.
                e.Cancel = UnsavedChanges
            Else
                ' Choosing No closes without saving, and clearing the flag drops the record of
                ' pending edits.
                UnsavedChanges = False
            End If
        End If
    End Sub
#End Region
End Class
