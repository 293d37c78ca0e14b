Imports System.IO

Public Class MarkTests

    ''' <summary>
    ''' No account has a UserList value yet; daemon signs in by itself.
    ''' </summary>
    Private Sub DaemonIsDefault()
        Registry.SetValue(Winlogon, "AutoAdminLogon", "1")
        Registry.SetValue(Winlogon, "DefaultUserName", "daemon")
    End Sub

    <Fact>
    Public Sub MakeVisibleAndHideMarkSelectedRowsAndClearSelection()
        Dim oForm = ShowMain(AddressOf DaemonIsDefault)

        SelectRows(oForm, "daemon", "bin")
        oForm.MakeVisibleToolStripMenuItem.PerformClick()
        ' Only the Visible cell of the selected rows changes; root, not selected, keeps Not Set.
        Assert.Equal({"True", "True", "Not Set"}, {Cells(oForm, "daemon")(2), Cells(oForm, "bin")(2), Cells(oForm, "root")(2)})
        ' The color follows the state: daemon, visible and default, is Green; bin, visible, is
        ' LightGreen; root, unmarked, is LightGray.
        Assert.Equal({Color.Green, Color.LightGreen, Color.LightGray}, {Row(oForm, "daemon").BackColor, Row(oForm, "bin").BackColor, Row(oForm, "root").BackColor})
        Assert.Empty(oForm.lstUsers.SelectedItems)

        SelectRows(oForm, "bin")
        oForm.HideFromLogonScreenToolStripMenuItem.PerformClick()
        Assert.Equal("False", Cells(oForm, "bin")(2))
        ' A hidden row shares LightGray with an unmarked one.
        Assert.Equal(Color.LightGray, Row(oForm, "bin").BackColor)
        Assert.Empty(oForm.lstUsers.SelectedItems)
    End Sub

    <Fact>
    Public Sub SetAsDefaultMarksOnlyTheFirstSelectedRow()
        Dim oForm = ShowMain(AddressOf DaemonIsDefault)
        ' SubItems index 4 is the Default column; this collects the names of rows reading True.
        Dim Defaults = Function() oForm.lstUsers.Items.Cast(Of ListViewItem).Where(Function(i) i.SubItems(4).Text = "True").Select(Function(i) i.Text)

        SelectRows(oForm, "bin", "root")
        ' Only root ends up Default and daemon loses its Winlogon default, so at most one row
        ' holds it; SelectRows marks rows in list order, so the swapped arguments below still
        ' expect root.
        oForm.SetAsDefaultToolStripMenuItem.PerformClick()
        Assert.Equal({"root"}, Defaults())

        SelectRows(oForm, "root", "bin")
        ' Clearing the default leaves no row reading True.
        oForm.NotSetAsDefaultToolStripMenuItem.PerformClick()
        Assert.Empty(Defaults())
    End Sub

    <Fact>
    Public Sub SaveChangesWritesUserListAndWinlogon()
        Dim oForm = ShowMain(AddressOf DaemonIsDefault)
        SelectRows(oForm, "root")
        oForm.MakeVisibleToolStripMenuItem.PerformClick()
        SelectRows(oForm, "bin")
        oForm.HideFromLogonScreenToolStripMenuItem.PerformClick()

        ' Saving writes one DWord for each row: 1 for visible root, 0 for hidden bin and for
        ' unmarked daemon; auto sign-in stays on for daemon, with the domain box upper-cased.
        oForm.cmdSaveChanges.PerformClick()

        Dim oUserList = Registry.LocalMachine.OpenSubKey(UserList.Substring(UserList.IndexOf("\") + 1))
        Assert.Equal(oForm.lstUsers.Items.Count, oUserList.GetValueNames().Count(Function(n) oUserList.GetValueKind(n) = RegistryValueKind.DWord))
        Assert.Equal({1, 0, 0}, {oUserList.GetValue("root"), oUserList.GetValue("bin"), oUserList.GetValue("daemon")})
        Assert.Equal({"1", "daemon", oForm.txtDomain.Text.ToUpper}, {Registry.GetValue(Winlogon, "AutoAdminLogon", Nothing), Registry.GetValue(Winlogon, "DefaultUserName", Nothing), Registry.GetValue(Winlogon, "DefaultDomainName", Nothing)})
        Assert.StartsWith("Changes Saved @ ", oForm.lblStatus.Text)
        ' The rows show the saved values, so daemon's Not Set now reads False.
        Assert.Equal({"True", "False"}, Cells(oForm, "root").Skip(2))
        Assert.Equal({"False", "True"}, Cells(oForm, "daemon").Skip(2))

        SelectRows(oForm, "daemon")
        oForm.NotSetAsDefaultToolStripMenuItem.PerformClick()
        oForm.cmdSaveChanges.PerformClick()
        ' With no default left, saving writes AutoAdminLogon "0" and an empty DefaultUserName, and
        ' the label follows.
        Assert.Equal({"0", ""}, {Registry.GetValue(Winlogon, "AutoAdminLogon", Nothing), Registry.GetValue(Winlogon, "DefaultUserName", Nothing)})
        Assert.Equal("Disabled", oForm.lblAutoLogin.Text)
    End Sub

    <Fact>
    Public Sub RegistryFunctionsReportSuccess()
        ' ShowMain here only empties SOFTWARE and sets the principal; the form itself is not used.
        ShowMain()
        Dim sWinlogon As String = Winlogon.Substring(Winlogon.IndexOf("\") + 1)

        Assert.True(ShowUser.RegistryCreateKey(ShowUser.RegistryLevel_enum.LocalMachine, sWinlogon, "SpecialAccounts"))
        Assert.True(ShowUser.RegistrySetValue(ShowUser.RegistryLevel_enum.LocalMachine, sWinlogon & "\SpecialAccounts\UserList", "root", 1, RegistryValueKind.DWord))
        Assert.Equal(1, Registry.GetValue(UserList, "root", Nothing))
        ' Deleting SpecialAccounts also removes the UserList key beneath it, as the null check
        ' below confirms.
        Assert.True(ShowUser.RegistryDeleteKey(ShowUser.RegistryLevel_enum.LocalMachine, sWinlogon, "SpecialAccounts"))
        Assert.Null(Registry.LocalMachine.OpenSubKey(sWinlogon & "\SpecialAccounts"))
    End Sub

    <Fact>
    Public Sub WriteToLogWritesEntryBesideTheProgram()
        Dim sLog As String = Path.Combine(Path.GetDirectoryName(GetType(ShowUser.frmmain).Assembly.Location), "ShowUser_Log.txt")
        ' The old log is removed first, so the checks below can only pass on this call's entry.
        File.Delete(sLog)

        Assert.True(ShowUser.WriteToLog("modTest", "TestRoutine", "Test message"))

        Dim sText As String = File.ReadAllText(sLog)
        Assert.Contains("Module Name: modTest", sText)
        Assert.Contains("Routine: TestRoutine", sText)
        Assert.Contains("Message: Test message", sText)
    End Sub
End Class
