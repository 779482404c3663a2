''' <summary>
''' Shows the AI policy file held in the form's Tag as a tree of controllers and their action sets,
''' turns the selected set's condition tree into a readable expression, and lists its procedures.
''' Selecting a procedure reveals the panel of fields for its type. Tag must hold an AIPolicyFile
''' before Populate or Save runs. Only Broadcast_Message text can be edited, through Apply, which
''' marks the form dirty. The title-related property setters rebuild the window title, and closing
''' with pending changes offers a save that Save refuses when the form is read-only.
''' </summary>
Public Class frmAIPolicy

    ''' <summary>
    ''' Builds one root node per controller, labelled with its ID, with one child per action set
    ''' labelled "[ID] Name". Each node's Tag keeps the model object so the selection handlers can
    ''' reach it. Nodes are appended to lstItems without clearing it first.
    ''' </summary>
    Public Sub Populate()
        Dim aifile As AIPolicyFile = Tag

        ' Tree order follows the file's controller and action set order.
        For Each controller As AIPolicy.ActionController In aifile.ActionControllers
            Dim branch As New TreeNode
            branch.Text = CStr(controller.ID)
            branch.Tag = controller

            For Each actionSet As AIPolicy.ActionSet In controller.ActionSets
                Dim actionSetNode As New TreeNode
                actionSetNode.Text = "[" & actionSet.ID & "] " & actionSet.Name
                actionSetNode.Tag = actionSet

                branch.Nodes.Add(actionSetNode)
            Next

            lstItems.Nodes.Add(branch)
        Next

        ' Expanding everything shows every action set at once, without the user opening each
        ' controller.
        lstItems.ExpandAll()
    End Sub

    ''' <summary>
    ''' The title is the file name, then "*" when there are unsaved changes, then " [read only]".
    ''' For example, a dirty read-only "policy.data" shows "policy.data* [read only]". Each title
    ''' property setter calls this so the caption stays in step.
    ''' </summary>
    Public Sub BuildWindowTitle()
        Me.Text = FileName
        If UnsavedChanges Then
            Me.Text &= "*"
        End If
        If FormReadOnly Then
            Me.Text &= " [read only]"
        End If
    End Sub

    Public Sub Save()
        ' Writes back to the path last given to FileName.
        Save(_FileName)
    End Sub

    ''' <summary>
    ''' The read-only check comes before any write, so a read-only form never touches the file. The
    ''' FileName property and title are left unchanged even when a different path is given.
    ''' </summary>
    Public Sub Save(ByVal filename As String)
        If _ReadOnly Then
            MsgBox("This file was opened as read-only. Unable to save.")
            Exit Sub
        End If

        Dim aifile As AIPolicyFile = Tag

        aifile.Save(filename)
        ' The flag is cleared only after the write returns, so a write that throws leaves the
        ' changes marked as unsaved. FormClosing relies on this.
        UnsavedChanges = False
    End Sub

    Private _HasUnsavedChanges As Boolean
    ''' <summary>
    ''' Set by Apply and cleared by Save or by discarding on close. Every set rebuilds the title.
    ''' </summary>
    Public Property UnsavedChanges() As Boolean
        Get
            Return _HasUnsavedChanges
        End Get
        Set(ByVal value As Boolean)
            _HasUnsavedChanges = value
            BuildWindowTitle()
        End Set
    End Property

    Private _FileName As String
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            _FileName = value
            BuildWindowTitle()
        End Set
    End Property

    Private _ReadOnly As Boolean
    ''' <summary>
    ''' Blocks Save and adds the read-only marker to the title.
    ''' </summary>
    Public Property FormReadOnly() As Boolean
        Get
            Return _ReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ReadOnly = value
            BuildWindowTitle()
        End Set
    End Property

    Private _Preferences As Preferences
    ''' <summary>
    ''' Only stored here. Unlike the other properties, setting it does not rebuild the title.
    ''' </summary>
    Public Property Preferences() As Preferences
        Get
            Return _Preferences
        End Get
        Set(ByVal value As Preferences)
            _Preferences = value
        End Set
    End Property

    ''' <summary>
    ''' Both selection handlers call this first, so at most one procedure panel is visible and
    ''' panels never outlive their selection.
    ''' </summary>
    Public Sub HideAllPanels()
        panAttack.Visible = False
        panCastSkill.Visible = False
        panBroadcastMessage.Visible = False
        panActionSetAction.Visible = False
        panCreateTimer.Visible = False
        panRemoveTimer.Visible = False
        panNPCGenerator.Visible = False
    End Sub

    ''' <summary>
    ''' Recursive. Nothing gives "". Type 1 is binary and renders "(left op right)". Type 2 is unary
    ''' and renders "op(right)". Types above 2 render "op(argument right)", decoding the argument
    ''' bytes by operator. Types 0 and below give "". For example, an AND node whose children are
    ''' Is_Health_Less with 0.5 and Randomize with 0.2, neither having a right child, renders
    ''' "(Is_Health_Less(0.5) AND Randomize(0.2))".
    ''' </summary>
    Private Function MakeConditionStr(ByRef Condition As AIPolicy.Condition) As String
        Dim str As String = ""

        If Condition Is Nothing Then
            Return str
        End If

        If Condition.Type = 1 Then
            str &= "("
            str &= MakeConditionStr(Condition.ConditionLeft)
            str &= " "
            Select Case Condition.OperatorID
                Case AIPolicy.Condition.OperatorType.xNOT
                    str &= "NOT"
                Case AIPolicy.Condition.OperatorType.xxOR
                    str &= "OR"
                Case AIPolicy.Condition.OperatorType.xAND
                    str &= "AND"
                Case AIPolicy.Condition.OperatorType.Plus
                    str &= "+"
                Case AIPolicy.Condition.OperatorType.Minus
                    str &= "-"
                Case AIPolicy.Condition.OperatorType.Equals
                    str &= "="
                Case AIPolicy.Condition.OperatorType.Greater_Than
                    str &= ">"
                Case AIPolicy.Condition.OperatorType.Greater_Equal
                    str &= ">="
                Case AIPolicy.Condition.OperatorType.Less_Than
                    str &= "<"
                Case AIPolicy.Condition.OperatorType.Less_Equal
                    str &= "<="
                Case Else
                    ' Operators without a symbol fall back to their enum member name. An ID the
                    ' enum does not define makes GetName return Nothing, which adds nothing to the
                    ' string.
                    str &= [Enum].GetName(GetType(AIPolicy.Condition.OperatorType), Condition.OperatorID)
            End Select
            str &= " "
            str &= MakeConditionStr(Condition.ConditionRight)
            str &= ")"

        ElseIf Condition.Type = 2 Then
            Select Case Condition.OperatorID
                Case AIPolicy.Condition.OperatorType.xNOT
                    str &= "NOT"
                Case AIPolicy.Condition.OperatorType.xxOR
                    str &= "OR"
                Case AIPolicy.Condition.OperatorType.xAND
                    str &= "AND"
                Case AIPolicy.Condition.OperatorType.Plus
                    str &= "+"
                Case AIPolicy.Condition.OperatorType.Minus
                    str &= "-"
                Case AIPolicy.Condition.OperatorType.Equals
                    str &= "="
                Case AIPolicy.Condition.OperatorType.Greater_Than
                    str &= ">"
                Case AIPolicy.Condition.OperatorType.Greater_Equal
                    str &= ">="
                Case AIPolicy.Condition.OperatorType.Less_Than
                    str &= "<"
                Case AIPolicy.Condition.OperatorType.Less_Equal
                    str &= "<="
                Case Else
                    str &= [Enum].GetName(GetType(AIPolicy.Condition.OperatorType), Condition.OperatorID)
            End Select
            ' Only the right child is rendered for unary nodes. ConditionLeft is ignored here.
            str &= "("
            str &= MakeConditionStr(Condition.ConditionRight)
            str &= ")"

        ElseIf Condition.Type > 2 Then
            Select Case Condition.OperatorID
                Case AIPolicy.Condition.OperatorType.xNOT
                    str &= "NOT"
                Case AIPolicy.Condition.OperatorType.xxOR
                    str &= "OR"
                Case AIPolicy.Condition.OperatorType.xAND
                    str &= "AND"
                Case AIPolicy.Condition.OperatorType.Plus
                    str &= "+"
                Case AIPolicy.Condition.OperatorType.Minus
                    str &= "-"
                Case AIPolicy.Condition.OperatorType.Equals
                    str &= "="
                Case AIPolicy.Condition.OperatorType.Greater_Than
                    str &= ">"
                Case AIPolicy.Condition.OperatorType.Greater_Equal
                    str &= ">="
                Case AIPolicy.Condition.OperatorType.Less_Than
                    str &= "<"
                Case AIPolicy.Condition.OperatorType.Less_Equal
                    str &= "<="
                Case Else
                    str &= [Enum].GetName(GetType(AIPolicy.Condition.OperatorType), Condition.OperatorID)
            End Select
            str &= "("
            ' The argument is read from the first four bytes of Value as either Int32 or Single,
            ' in the machine's byte order, depending on the operator. Operators not listed show
            ' "?" in place of the argument.
            If Condition.ArgumentBytes > 0 Then
                Select Case Condition.OperatorID
                    Case AIPolicy.Condition.OperatorType.Is_Timer_Ticking
                        str &= BitConverter.ToInt32(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.Is_Health_Less
                        str &= BitConverter.ToSingle(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.Randomize
                        str &= BitConverter.ToSingle(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.xNOT
                        str &= "NOT"

                    Case AIPolicy.Condition.OperatorType.Public_Counter
                        str &= BitConverter.ToInt32(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.Unknown20
                        str &= BitConverter.ToInt32(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.Global_Counter
                        str &= BitConverter.ToInt32(Condition.Value, 0)

                    Case AIPolicy.Condition.OperatorType.Value
                        str &= BitConverter.ToInt32(Condition.Value, 0)

                    Case Else
                        str &= "?"
                End Select
            End If
            ' The right child follows the argument inside the same parentheses, with no separator
            ' between them.
            str &= MakeConditionStr(Condition.ConditionRight)
            str &= ")"
        End If

        Return str
    End Function

    ''' <summary>
    ''' The list holds one line per procedure, in Procedures order, formatted as "[TypeName], p1,
    ''' p2". lstActions_SelectedIndexChanged and Apply rely on that order to map a list index back
    ''' to a procedure.
    ''' </summary>
    Private Sub lstItems_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles lstItems.AfterSelect
        HideAllPanels()

        ' The check compares exact types, so controller nodes fall to the Else branch, which
        ' empties both views.
        If (lstItems.SelectedNode.Tag.GetType = GetType(AIPolicy.ActionSet)) Then
            Dim actionSet As AIPolicy.ActionSet = lstItems.SelectedNode.Tag
            txtCondition.Text = MakeConditionStr(actionSet.Conditions)

            lstActions.Items.Clear()

            For Each procedure As AIPolicy.Procedure In actionSet.Procedures
                Dim itemstr As String
                itemstr = "[" & [Enum].GetName(GetType(AIPolicy.Procedure.ProcedureType), procedure.Type) & "]"

                For Each o As Object In procedure.Parameters
                    itemstr &= ", " & o.ToString
                Next

                lstActions.Items.Add(itemstr)
            Next
        Else
            lstActions.Items.Clear()
            txtCondition.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Uses the list index as the index into the current action set's Procedures, which assumes
    ''' lstItems still selects the set that filled the list. Each type reads its fields from fixed
    ''' positions in Parameters.
    ''' </summary>
    Private Sub lstActions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstActions.SelectedIndexChanged
        HideAllPanels()

        If Me.lstActions.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim actionSet As AIPolicy.ActionSet = lstItems.SelectedNode.Tag
        Dim Action As AIPolicy.Procedure = actionSet.Procedures.Item(lstActions.SelectedIndex)

        Select Case Action.Type
            ' Monster_Spawn, and any type not listed here, leaves every panel hidden.
            Case AIPolicy.Procedure.ProcedureType.Monster_Spawn
            Case AIPolicy.Procedure.ProcedureType.Attack
                panAttack.Visible = True
                txtAttack_Unknown.Text = Action.Parameters(0)
            Case AIPolicy.Procedure.ProcedureType.Cast_Skill
                panCastSkill.Visible = True
                txtCastSkill_SkillID.Text = Action.Parameters(0)
                txtCastSkill_Unknown.Text = Action.Parameters(1)
            Case AIPolicy.Procedure.ProcedureType.Broadcast_Message
                panBroadcastMessage.Visible = True
                txtBroadcastMessage_Message.Text = Action.Parameters(0)
            ' Execute, Disable and Enable all share one panel and show only the target action set
            ' held in Parameters(0).
            Case AIPolicy.Procedure.ProcedureType.Execute_ActionSet
                panActionSetAction.Visible = True
                txtActionSetActions_ActionSet.Text = Action.Parameters(0)
            Case AIPolicy.Procedure.ProcedureType.Disable_ActionSet
                panActionSetAction.Visible = True
                txtActionSetActions_ActionSet.Text = Action.Parameters(0)
            Case AIPolicy.Procedure.ProcedureType.Enable_ActionSet
                panActionSetAction.Visible = True
                txtActionSetActions_ActionSet.Text = Action.Parameters(0)
            Case AIPolicy.Procedure.ProcedureType.Create_Timer
                panCreateTimer.Visible = True
                txtCreateTimer_TimerID.Text = Action.Parameters(0)
                txtCreateTimer_Time.Text = Action.Parameters(1)
                txtCreateTimer_Unknown.Text = Action.Parameters(2)
            Case AIPolicy.Procedure.ProcedureType.Remove_Timer
                panRemoveTimer.Visible = True
                txtRemoveTimer_TimerID.Text = Action.Parameters(0)
            Case AIPolicy.Procedure.ProcedureType.NPC_Generator
                panNPCGenerator.Visible = True
                txtNPCGenerator_Unknown1.Text = Action.Parameters(0)
                txtNPCGenerator_Unknown2.Text = Action.Parameters(1)
        End Select
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ' Nothing happens unless both a tree node and a procedure are selected.
        If (lstItems.SelectedNode Is Nothing) Or (lstActions.SelectedIndices.Count = 0) Then
            Exit Sub
        End If

        Dim actionSet As AIPolicy.ActionSet = lstItems.SelectedNode.Tag
        Dim Action As AIPolicy.Procedure = actionSet.Procedures.Item(lstActions.SelectedIndex)

        ' Only Broadcast_Message is written back. Its list line keeps the old text until the
        ' action set is selected again.
        If Action.Type = AIPolicy.Procedure.ProcedureType.Broadcast_Message Then
            Action.Parameters(0) = txtBroadcastMessage_Message.Text
            ' Marking the form dirty updates the title and makes closing ask about saving.
            UnsavedChanges = True
        Else
            MsgBox("Note: you cannot make changes to this procedure.")
        End If
    End Sub

    ''' <summary>
    ''' Cancel keeps the form open. No discards the in-memory edits and lets it close.
    ''' </summary>
    Private Sub frmAIPolicy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If UnsavedChanges Then
            Select Case MsgBox("You have unsaved changes to this file! Do you wish to save changes?", MsgBoxStyle.YesNoCancel, "Unsaved Changes!")
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                Case MsgBoxResult.Yes
                    ' If the form is read-only, Save only shows a message and the form stays open
                    ' with its changes.
                    Save()
                    ' A completed save clears the flag, so the close goes ahead only when the
                    ' write succeeded.
                    e.Cancel = UnsavedChanges
                Case Else
                    ' Clearing the flag here lets the close finish without asking again.
                    UnsavedChanges = False
            End Select
        End If
    End Sub

End Class
