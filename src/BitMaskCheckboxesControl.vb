''' <summary>
''' Shows a checked list in which item i stands for bit i of a Long mask. Setting Contents rebuilds
''' the items unchecked. The BitMask getter adds 2^i for each checked item, and the setter checks
''' each item whose bit CheckBitMask finds set. For example, items A, B, C with A and C checked give
''' 1 + 4 = 5. Set Contents before BitMask, because only existing items take bits.
''' </summary>
Public Class BitMaskCheckboxesControl
    Private _Contents() As String

    Property Contents As String()
        Get
            Return _Contents
        End Get
        Set(ByVal value As String())
            _Contents = value
            ResetContents()
        End Set
    End Property

    Property BitMask As Long
        Get
            Dim count As Long = 1
            Dim ret As Long = 0

            For i = 0 To CheckedListBox.Items.Count - 1
                If CheckedListBox.GetItemCheckState(i) = CheckState.Checked Then ret += count
                count *= 2
            Next

            Return ret
        End Get
        Set(ByVal value As Long)
            Dim count As Long = 1

            For i = 0 To CheckedListBox.Items.Count - 1
                CheckedListBox.SetItemChecked(i, JadeEdit.Common.CheckBitMask(value, count))
                count *= 2
            Next
        End Set
    End Property

    Sub ResetContents()
        CheckedListBox.Items.Clear()
        For Each i As String In _Contents
            CheckedListBox.Items.Add(i)
        Next
    End Sub
End Class
