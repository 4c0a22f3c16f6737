Imports System.Collections.Specialized
Imports Network_Toolset.NetworkToolset.Modules

Public Class Form3

    'Save changes to data if FORM3 closes
    Private Sub Form3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Module1.manageAutoCompleteWindowInstance = Nothing 'Reset instance of form

        saveAutoComplete()
    End Sub

    'On FORM3 load, load items into listbox from autoCompleteData
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Put data in listbox
        For str As Integer = 0 To autoCompleteData.Count - 1
            listAutoComplete.Items.Add(autoCompleteData.Item(str))
        Next

        'Manage ToolTip for listAutoComplete
        processToolTipForListAutoComplete()

    End Sub

    'Manage AutoComplete ToolTip
    Sub processToolTipForListAutoComplete()
        If listAutoComplete.Items.Count = 0 Then
            ToolTip1.SetToolTip(listAutoComplete, "There are no items in your AutoComplete list.")
        Else
            ' An empty string removes the tooltip once the list has entries.
            ToolTip1.SetToolTip(listAutoComplete, "")
        End If
    End Sub

    'Save Changes to data
    Sub saveAutoComplete()
        ' Both collections are rebuilt from the list box, so the saved order is the list order and
        ' deleted entries drop out.
        My.Settings.AutoCompleteData = New StringCollection 'reset all values in xml config
        autoCompleteData = New AutoCompleteStringCollection

        For str As Integer = 0 To listAutoComplete.Items.Count - 1
            My.Settings.AutoCompleteData.Add(listAutoComplete.Items.Item(str)) 'add to xml config
            autoCompleteData.Add(listAutoComplete.Items.Item(str)) 'add to variable for FORM1
        Next

        My.Settings.Save() 'save xml config


        ' Form1 gets the new collection, because the old one was replaced above.
        Form1.txtHost.AutoCompleteCustomSource = autoCompleteData 'refresh autocomplete data for FORM1
    End Sub

    'Custom Buttons -------------------------------------------------------------
    'Rename Button
    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If listAutoComplete.SelectedItems.Count > 1 Then
            ' Clearing the selection makes the user pick a single entry again.
            listAutoComplete.SelectedIndex = -1
            MsgBox("When renaming items, you can't have more than one item selected." & vbCrLf & vbCrLf & "When deleting items, you may have multiple items selected.", MsgBoxStyle.Information, Me.Text)
            Exit Sub
        End If
        If listAutoComplete.SelectedItem Is Nothing Then Exit Sub

        Dim selectedItem = InputBox("What do you want to rename this item to?", "Manage AutoComplete", listAutoComplete.SelectedItem.ToString).Trim
        ' InputBox returns an empty string on Cancel, so Cancel, a blank name and an unchanged
        ' name all leave the entry as it is.
        If listAutoComplete.SelectedItem.ToString = selectedItem Or selectedItem = vbNullString Then Exit Sub

        listAutoComplete.Items.Item(listAutoComplete.SelectedIndex) = selectedItem

        saveAutoComplete()
    End Sub

    'Delete Button
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        For Each index As Integer In listAutoComplete.SelectedIndices.Cast(Of Integer).Reverse.ToArray
            ' The selected indices are read before any removal and removed from the last one up,
            ' so each still names its entry (Mono's ListBox also clears the selection on RemoveAt).
            ' With nothing selected the loop does not run, but the list is still saved.
            listAutoComplete.Items.RemoveAt(index)
        Next

        processToolTipForListAutoComplete()

        saveAutoComplete()
    End Sub

    'Clear All
    Private Sub btnClearAll_Click(sender As Object, e As EventArgs) Handles btnClearAll.Click
        listAutoComplete.Items.Clear()

        'Manage AutoComplete ToolTip
        processToolTipForListAutoComplete()

        saveAutoComplete()
    End Sub


    Private Sub listAutoComplete_KeyUp(sender As Object, e As KeyEventArgs) Handles listAutoComplete.KeyUp
        'Delete Item From List
        If e.KeyCode = Keys.Delete Then
            For Each index As Integer In listAutoComplete.SelectedIndices.Cast(Of Integer).Reverse.ToArray
                ' Removed from the last selected entry up, so each index still names its entry.
                listAutoComplete.Items.RemoveAt(index)
            Next

            processToolTipForListAutoComplete()

            saveAutoComplete()
        ElseIf e.KeyCode = Keys.F2 Then
            If listAutoComplete.SelectedItems.Count > 1 Then
                listAutoComplete.SelectedIndex = -1
                MsgBox("When renaming items, you can't have more than one item selected." & vbCrLf & vbCrLf & "When deleting items, you may have multiple items selected.", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If
            If listAutoComplete.SelectedItem Is Nothing Then Exit Sub

            Dim selectedItem = InputBox("What do you want to rename this item to?", "Manage AutoComplete", listAutoComplete.SelectedItem.ToString).Trim
            If listAutoComplete.SelectedItem.ToString = selectedItem Or selectedItem = vbNullString Then Exit Sub

            listAutoComplete.Items.Item(listAutoComplete.SelectedIndex) = selectedItem

            saveAutoComplete()
        End If

    End Sub

End Class
