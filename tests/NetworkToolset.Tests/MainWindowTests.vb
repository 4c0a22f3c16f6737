Imports System.Collections.Specialized
Imports System.Text.RegularExpressions
Imports Network_Toolset.NetworkToolset.Modules

''' <summary>
''' All facts share the default MySettings instance and the module's autoCompleteData. Each fact
''' therefore resets AutoCompleteData before it opens a new main window.
''' </summary>
Public Class MainWindowTests
    Private ReadOnly settings As Network_Toolset.My.MySettings = Network_Toolset.My.MySettings.Default

    <Fact>
    Sub HostBoxSuggestsTheSavedHosts()
        settings.AutoCompleteData = Nothing
        ' With AutoCompleteData set to Nothing, Form1_Load still gives the box an empty collection
        ' rather than failing.
        Assert.Empty(NewMainWindow().txtHost.AutoCompleteCustomSource)

        settings.AutoCompleteData = New StringCollection From {"example.com", "host.example"}
        Assert.Equal({"example.com", "host.example"}, NewMainWindow().txtHost.AutoCompleteCustomSource.Cast(Of String)())
    End Sub

    <Fact>
    Sub PingRemembersAGoodHostOnceAndRefusesABadOne()
        settings.AutoCompleteData = Nothing
        Dim main = NewMainWindow()
        main.txtHost.Text = " 127.0.0.1 "
        ' Neither click opens a dialog. Because txtOutput is cleared on each click, only the
        ' second click's four replies remain, and the surrounding spaces are trimmed before the
        ' host is stored.
        Assert.Empty(Answer(AddressOf main.btnPing.PerformClick))
        Assert.Empty(Answer(AddressOf main.btnPing.PerformClick))
        Assert.Equal(4, Regex.Matches(main.txtOutput.Text, "Reply from 127\.0\.0\.1: bytes=32 ").Count)
        ' The two clicks stored the host only once, both in memory and in the settings.
        Assert.Equal({"127.0.0.1"}, autoCompleteData.Cast(Of String)())
        Assert.Equal({"127.0.0.1"}, settings.AutoCompleteData.Cast(Of String)())

        main.txtHost.Text = "bad host!"
        ' A bad host stops at the message box and adds nothing, so the count stays at one.
        Assert.Equal({"Please enter a valid IP address or domain name."}, Answer(AddressOf main.btnPing.PerformClick))
        Assert.Single(autoCompleteData)
    End Sub

    <Fact>
    Sub ManageAutoCompleteRenamesDeletesAndClearsForGood()
        settings.AutoCompleteData = New StringCollection From {"a.example", "b.example", "c.example", "d.example", "e.example"}
        Dim main = NewMainWindow()
        main.ManageAutoCompleteToolStripMenuItem.PerformClick()
        Dim manage = manageAutoCompleteWindowInstance
        Dim list = manage.listAutoComplete
        ' Calls the protected OnKeyUp through reflection to raise KeyUp on the list without real
        ' keyboard input.
        Dim pressKey = Sub(key As Keys) GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, {New KeyEventArgs(key)})

        ' Traced through the steps below, a..e becomes renamed, f2, c, d, e. Two selected items
        ' refuse a rename. Deleting indexes 2 and 4 leaves renamed, f2, d. Delete on index 0
        ' leaves f2, d.
        list.SelectedIndex = 0
        Assert.Equal({"a.example"}, Answer(AddressOf manage.btnRename.PerformClick, "renamed.example"))
        list.ClearSelected()
        list.SelectedIndex = 1
        Answer(Sub() pressKey(Keys.F2), "f2.example")
        list.SetSelected(0, True)
        Assert.Equal(1, Answer(AddressOf manage.btnRename.PerformClick).Count) ' two selected: refused with a message
        list.ClearSelected()
        list.SetSelected(2, True)
        list.SetSelected(4, True)
        manage.btnDelete.PerformClick()
        list.SelectedIndex = 0
        pressKey(Keys.Delete)

        ' Reload reads the stored settings again, so the asserts prove that each change was saved
        ' and not only held in memory.
        settings.Reload()
        Assert.Equal({"f2.example", "d.example"}, settings.AutoCompleteData.Cast(Of String)())
        Assert.Equal({"f2.example", "d.example"}, main.txtHost.AutoCompleteCustomSource.Cast(Of String)())

        manage.btnClearAll.PerformClick()
        settings.Reload()
        Assert.Empty(settings.AutoCompleteData)
        Assert.Empty(main.txtHost.AutoCompleteCustomSource)
        ' After Clear All, the tooltip on the list reports that the list is empty.
        Assert.Equal("There are no items in your AutoComplete list.", manage.ToolTip1.GetToolTip(list))
        manage.Close()
        Assert.Null(manageAutoCompleteWindowInstance)
    End Sub
End Class
