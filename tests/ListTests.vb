Imports System.IO

Public Class ListTests

    ''' <summary>
    ''' root has a profile and shows; daemon has a profile and is hidden; bin has no profile.
    ''' daemon is Winlogon's user, but auto sign-in is off.
    ''' </summary>
    Private Sub Accounts()
        Registry.SetValue(ProfileList & "\S-1-5-21-1000", "ProfileImagePath", "C:\Users\root.HOST")
        Registry.SetValue(ProfileList & "\S-1-5-21-1001", "ProfileImagePath", "C:\Users\daemon")
        Registry.SetValue(UserList, "root", 1, RegistryValueKind.DWord)
        Registry.SetValue(UserList, "daemon", 0, RegistryValueKind.DWord)
        ' With AutoAdminLogon at "0", daemon's Default cell reads False even though it is
        ' DefaultUserName; the reload test turns this on to see True.
        Registry.SetValue(Winlogon, "AutoAdminLogon", "0")
        Registry.SetValue(Winlogon, "DefaultUserName", "daemon")
    End Sub

    <Fact>
    Public Sub ListsLocalUsersWithProfileVisibleAndDefault()
        Dim oForm = ShowMain(AddressOf Accounts)

        Assert.Equal({"C:\Users\root.HOST", "Yes", "True", "False"}, Cells(oForm, "root"))
        Assert.Equal({"C:\Users\daemon", "Yes", "False", "False"}, Cells(oForm, "daemon"))
        ' bin has no ProfileList or UserList entry, so each of its cells falls back to UnKnown,
        ' Never and Not Set.
        Assert.Equal({"UnKnown", "Never", "Not Set", "False"}, Cells(oForm, "bin"))
        ' Rows must be every /etc/passwd name in file order; a group that is no user's name must
        ' stay out, since the DirectoryEntry stub also returns groups as children.
        Dim sUsers = File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)(0))
        ' First throws if every group name is also a user name, so the test needs at least one
        ' group-only name.
        Dim sGroup = File.ReadAllLines("/etc/group").Select(Function(l) l.Split(":"c)(0)).First(Function(g) Not sUsers.Contains(g))
        Dim sListed = oForm.lstUsers.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        Assert.Equal(sUsers, sListed)
        Assert.DoesNotContain(sGroup, sListed)
    End Sub

    <Fact>
    Public Sub ReloadListShowsRegistryChanges()
        Dim oForm = ShowMain(AddressOf Accounts)
        Registry.SetValue(Winlogon, "AutoAdminLogon", "1")
        Registry.SetValue(UserList, "bin", 1, RegistryValueKind.DWord)

        ' Refresh must reread Winlogon and UserList: the label turns Enabled, daemon becomes
        ' Default, and bin's new value of 1 shows as visible.
        oForm.cmdRefreshList.PerformClick()

        Assert.Equal("Enabled", oForm.lblAutoLogin.Text)
        Assert.Equal({"C:\Users\daemon", "Yes", "False", "True"}, Cells(oForm, "daemon"))
        Assert.Equal({"UnKnown", "Never", "True", "False"}, Cells(oForm, "bin"))
    End Sub
End Class
