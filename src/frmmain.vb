' Manages how local Windows accounts appear at sign-in: which show on the logon screen, and which
' one, if any, is signed in automatically. LoadMainList first fills the hidden ListView1 from the
' registry's profile list, then enumerates local accounts into lstUsers and joins each one to its
' profile row, its visibility flag and the Winlogon autologon settings. The menu handlers change
' only the text of lstUsers cells, and ColorizeList repaints after each change. Nothing reaches
' the registry until cmdSaveChanges_Click writes every row back and reloads the list from the
' registry.
Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports System.DirectoryServices
Public Class frmmain
    ''' <summary>
    ''' Passed to WriteToLog as the source name, so the log shows which form each failure came from.
    ''' </summary>
    Private msModuleName As String = "frmmain"

    ''' <summary>
    ''' Indexes into a lstUsers row's SubItems, where index 0 is the item's own text. The order must
    ''' match both the Columns.Add order in SetList and the SubItems.Add order in LoadMainList and
    ''' PopulateMyUser.
    ''' </summary>
    Private Enum ColNum_enum As Integer
        UserName_cn = 0
        UserPath_cn = 1
        LoggedOn_cn = 2
        Visible_cn = 3
        Default_cn = 4
    End Enum

    Private Sub SetList()

        With lstUsers
            .FullRowSelect = True
            .View = View.Details
            .Columns.Clear()
            .Columns.Add("User Name", 150, HorizontalAlignment.Center)
            .Columns.Add("User Path", 250)
            .Columns.Add("Logged On", 70, HorizontalAlignment.Center)
            .Columns.Add("Visible", 50, HorizontalAlignment.Center)
            .Columns.Add("Default", 50, HorizontalAlignment.Center)
        End With
        ' ListView1 holds the profile-folder name and full profile path for each registry profile,
        ' and PopulateMyUser reads it as a lookup table.
        With ListView1
            .FullRowSelect = True
            .View = View.Details
            .Columns.Clear()
            .Columns.Add("User Name", 100, HorizontalAlignment.Center)
            .Columns.Add("Path", 200)
            .Columns.Add("Logged", 85)
        End With

    End Sub

    ''' <summary>
    ''' Both checks always run, so the user can see both messages at once. The result is True only
    ''' when neither failed, and any exception leaves it False.
    ''' </summary>
    Private Function ValidateControls() As Boolean

        Dim bRet As Boolean = False
        Dim iFailedCount As Integer
        Dim iVisibleCount As Integer
        Try
            iFailedCount = 0
            iVisibleCount = 0
            For Each item As ListViewItem In lstUsers.Items
                ' Flags are stored as cell text, so only the exact text "True" counts; a Visible
                ' cell holding "Not Set" is not counted.
                If item.SubItems.Item(ColNum_enum.Visible_cn).Text = "True" Then
                    iVisibleCount = iVisibleCount + 1
                End If
            Next
            If iVisibleCount = 0 Then
                iFailedCount = iFailedCount + 1
                MsgBox("You need at least one account visible.")
            End If
            If txtDomain.Text.Trim = "" Then
                iFailedCount = iFailedCount + 1
                MsgBox("Workgroup Must Be Specified.")
            End If
            bRet = (iFailedCount = 0)
        Catch ex As Exception

        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' End stops the whole process at once, not just this form.
    ''' </summary>
    Private Sub frmmain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        End
    End Sub

    Private Sub frmmain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Takes the part of the user name before the backslash, e.g. "WORKGROUP\alice" gives
            ' InStr 10 and Substring(0, 9) = "WORKGROUP". With no backslash, InStr returns 0,
            ' Substring throws, and the Catch skips the title, SetList and LoadMainList.
            txtDomain.Text = My.User.Name.Substring(0, InStr(My.User.Name, "\") - 1)
            Me.Text = My.Application.Info.AssemblyName & " v." & My.Application.Info.Version.ToString

            SetList()
            LoadMainList()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: LoadList must fill ListView1 before PopulateMyUser reads it, and
    ''' ReadDefaultLogon must run after every row has its Default cell.
    ''' </summary>
    Private Sub LoadMainList()
        Try
            Cursor = Cursors.WaitCursor
            LoadList()
            Dim ListOfUsers As List(Of String) = GetLocalUsers(".")
            lstUsers.Items.Clear()
            Dim lv1 As ListViewItem
            For Each User As String In ListOfUsers
                lv1 = lstUsers.Items.Add(User)
                lv1.UseItemStyleForSubItems = True
                ' A True result means PopulateMyUser already added all four subitems. Otherwise
                ' the account has no profile folder, so it gets placeholder path and logon text.
                If PopulateMyUser(lv1) = True Then
                Else
                    lv1.SubItems.Add("UnKnown")
                    lv1.SubItems.Add("Never")
                    lv1.SubItems.Add(AccountIsVisible(User))
                    lv1.SubItems.Add(False)
                End If
            Next
            ReadDefaultLogon()
            ColorizeList()

        Catch ex As Exception
            WriteToLog(msModuleName, "LoadMainList", ex.Message, Erl)

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A failed first read leaves lblAutoLogin unchanged. The default user is marked only when
    ''' AutoAdminLogon equals 1, and late binding lets the stored string "1" compare equal.
    ''' </summary>
    Private Sub ReadDefaultLogon()
        Try
            Dim bReadOk As Boolean
            Dim autoAdminVal As Object = Nothing
            bReadOk = RegistryGetValue(RegistryLevel_enum.LocalMachine, _
                                  "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon", _
                                  "AutoAdminLogon", _
                                  autoAdminVal)
            If bReadOk = True Then
                If autoAdminVal Is Nothing Then
                    lblAutoLogin.Text = "Disabled"
                Else
                    If autoAdminVal = 1 Then
                        lblAutoLogin.Text = "Enabled"
                        Dim defaultUser As Object = Nothing
                        bReadOk = RegistryGetValue(RegistryLevel_enum.LocalMachine, _
                                             "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon", _
                                             "DefaultUserName", _
                                             defaultUser)
                        If bReadOk = True Then
                            If defaultUser Is Nothing Then
                            Else
                                SetDefaultUserToList(defaultUser)
                            End If
                        End If
                    Else
                        lblAutoLogin.Text = "Disabled"
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetDefaultUserToList(ByVal sName As String)
        Try
            For Each item As ListViewItem In lstUsers.Items
                ' The match ignores case and surrounding spaces. Every row that matches is set
                ' True and every other row False, so any earlier default is cleared.
                If item.SubItems.Item(ColNum_enum.UserName_cn).Text.Trim.ToUpper = sName.Trim.ToUpper Then
                    item.SubItems.Item(ColNum_enum.Default_cn).Text = True
                Else
                    item.SubItems.Item(ColNum_enum.Default_cn).Text = False
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only the first selected row becomes the default and all others are cleared, so at most one
    ''' row is marked this way.
    ''' </summary>
    Private Sub MarkDefaultUserToList()
        Try
            If lstUsers.SelectedItems.Count > 0 Then
                Dim CurrentlySelectedIndex As Integer = lstUsers.SelectedItems.Item(0).Index
                For Each item As ListViewItem In lstUsers.Items
                    If item.Index = CurrentlySelectedIndex Then
                        item.SubItems.Item(ColNum_enum.Default_cn).Text = True
                    Else
                        item.SubItems.Item(ColNum_enum.Default_cn).Text = False
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Joins an account to its profile by comparing the account name with the profile-folder name,
    ''' ignoring case. For example, a ProfileImagePath of "C:\Users\bob.WORKGROUP" yields "bob",
    ''' because GetFileNameWithoutExtension drops ".WORKGROUP". The first match wins, and the Logged
    ''' On cell then reads "Yes".
    ''' </summary>
    Private Function PopulateMyUser(ByVal MyListItem As ListViewItem) As Boolean
        PopulateMyUser = False
        Try
            For Each MyItem As ListViewItem In ListView1.Items
                If MyListItem.Text.Trim.ToUpper = MyItem.Text.Trim.ToUpper Then
                    MyListItem.SubItems.Add(MyItem.SubItems.Item(1).Text)
                    MyListItem.SubItems.Add("Yes")
                    ' Looks up visibility by the profile-folder name, which only equals the
                    ' account name up to case.
                    MyListItem.SubItems.Add(AccountIsVisible(MyItem.SubItems.Item(0).Text))
                    MyListItem.SubItems.Add(False)
                    PopulateMyUser = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteToLog(msModuleName, "PopulateMyUser", ex.Message, Erl)

        End Try

    End Function
    ''' <summary>
    ''' Each ProfileList subkey adds one row: the profile folder name and the full ProfileImagePath.
    ''' An exception stops the loop and leaves only the rows added so far.
    ''' </summary>
    Private Sub LoadList()
        Try
            Dim regkey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList")
            ListView1.Items.Clear()
            For Each subkeyname As String In regkey.GetSubKeyNames
                Using subkey As RegistryKey = regkey.OpenSubKey(subkeyname)
                    Dim sFullProfName As String = DirectCast(subkey.GetValue("ProfileImagePath"), String)
                    Dim sProfName As String = Path.GetFileNameWithoutExtension(sFullProfName)
                    Dim itmX As ListViewItem = ListView1.Items.Add(sProfName)
                    itmX.SubItems.Add(sFullProfName)
                End Using
            Next
            regkey.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The WinNT provider with "." enumerates the local machine's directory. Keeping only the
    ''' "User" schema class drops groups and other objects. On failure the names gathered so far are
    ''' returned.
    ''' </summary>
    Private Function GetLocalUsers(ByVal MachineName As String) As List(Of String)
        Dim ListOfUsers As New List(Of String)
        Try

            Dim directoryEntry As DirectoryEntry = _
                    New DirectoryEntry("WinNT://" & MachineName)
            For Each dirChildEntry As DirectoryEntry In directoryEntry.Children
                If dirChildEntry.SchemaClassName = "User" Then
                    ListOfUsers.Add(dirChildEntry.Name)
                End If
                dirChildEntry.Dispose()
            Next
            directoryEntry.Dispose()
        Catch ex As Exception
            WriteToLog(msModuleName, "GetLocalUsers", ex.Message, Erl)
        End Try

        Return ListOfUsers

    End Function

    ''' <summary>
    ''' Has no Handles clause. It asks RegistryCreateKey for a UserList key under SpecialAccounts,
    ''' where the per-account visibility values are kept.
    ''' </summary>
    Private Sub cmdVisabilityEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RegistryCreateKey(RegistryLevel_enum.LocalMachine, _
                                  "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\SpecialAccounts", _
                                  "UserList")
        Catch ex As Exception
            WriteToLog(msModuleName, "cmdVisabilityEnable_Click", ex.Message, Erl)

        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause. It names the whole SpecialAccounts key under Winlogon, not a single
    ''' account value.
    ''' </summary>
    Private Sub cmdVisabilityDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            RegistryDeleteKey(RegistryLevel_enum.LocalMachine, _
                                                  "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon", _
                                                  "SpecialAccounts")
        Catch ex As Exception
            WriteToLog(msModuleName, "cmdVisabilityDisable_Click", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdRefreshList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshList.Click
        Try

            LoadMainList()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdSaveChanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveChanges.Click
        Try
            If ValidateControls() = True Then
                Dim sUserName As String
                Dim sVisibleKeyPath As String
                Dim dwVal As Integer
                ' Writes a DWORD for every row, not just changed ones. Visible "True" gives 1,
                ' while "False" and "Not Set" both give 0. An exception part way through keeps the
                ' writes already made.
                For Each item As ListViewItem In lstUsers.Items
                    sUserName = item.SubItems.Item(ColNum_enum.UserName_cn).Text
                    sVisibleKeyPath = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\SpecialAccounts\UserList"
                    Dim bVisible As Boolean = item.SubItems.Item(ColNum_enum.Visible_cn).Text = "True"
                    'if visible item == true then set value t 1 
                    dwVal = IIf(bVisible, 1, 0)
                    RegistrySetValue(RegistryLevel_enum.LocalMachine, sVisibleKeyPath, sUserName, dwVal, Microsoft.Win32.RegistryValueKind.DWord)
                Next
                SaveDefaultUserToRegistry()
                lblStatus.Text = "Changes Saved @ " & Format(Now, "yyyy-MM-dd HH:mm:ss")
                ' Reloading shows what the registry now holds rather than the edited cells.
                LoadMainList()
            End If

        Catch ex As Exception
            WriteToLog(msModuleName, "cmdSaveChanges_Click", ex.Message, Erl)
            lblStatus.Text = "Failed to Saved @ " & Format(Now, "yyyy-MM-dd HH:mm:ss")

        End Try

    End Sub
    ''' <summary>
    ''' Resets autologon to off first, so that with no row marked default the saved state is
    ''' disabled. Each default row then overwrites the values; if several were marked, the last row
    ''' in list order wins.
    ''' </summary>
    Private Sub SaveDefaultUserToRegistry()
        Try
            Dim RootKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon"

            RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "AutoAdminLogon", "0", Microsoft.Win32.RegistryValueKind.String)
            RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "DefaultUserName", "", Microsoft.Win32.RegistryValueKind.String)
            RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "DefaultDomainName", txtDomain.Text.ToUpper, Microsoft.Win32.RegistryValueKind.String)

            For Each item As ListViewItem In lstUsers.Items
                ' The cell text "True" or "False" is converted to Boolean by late binding.
                If item.SubItems.Item(ColNum_enum.Default_cn).Text Then
                    Dim sDefaultUser As String = item.SubItems.Item(ColNum_enum.UserName_cn).Text
                    Dim bDefaultUsr As Boolean = item.SubItems.Item(ColNum_enum.Default_cn).Text
                    Dim dwVal As Integer = IIf(bDefaultUsr, 1, 0)
                    ' Winlogon reads AutoAdminLogon as a string, so the number's text is stored: "1" or
                    ' "0". Inside this If, dwVal is always 1.
                    RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "AutoAdminLogon", CStr(dwVal), Microsoft.Win32.RegistryValueKind.String)
                    RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "DefaultUserName", sDefaultUser, Microsoft.Win32.RegistryValueKind.String)
                    RegistrySetValue(RegistryLevel_enum.LocalMachine, RootKey, "DefaultDomainName", txtDomain.Text.ToUpper, Microsoft.Win32.RegistryValueKind.String)
                End If
            Next
        Catch ex As Exception
            WriteToLog(msModuleName, "SaveDefaultUserToRegistry", ex.Message, Erl)

        End Try
    End Sub

    Private Sub MakeVisibleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeVisibleToolStripMenuItem.Click
        SetListToShowOrHide(True)
        ColorizeList()
    End Sub

    ''' <summary>
    ''' Assigning a Boolean to Text stores "True" or "False", which the rest of the form compares as
    ''' text. Only selected rows change.
    ''' </summary>
    Private Sub SetListToShowOrHide(ByVal bShow As Boolean)
        Try
            If lstUsers.SelectedItems.Count > 0 Then
                For Each item As ListViewItem In lstUsers.SelectedItems
                    item.SubItems.Item(ColNum_enum.Visible_cn).Text = bShow
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub HideFromLogonScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideFromLogonScreenToolStripMenuItem.Click
        SetListToShowOrHide(False)
        ColorizeList()
    End Sub
    ''' <summary>
    ''' Returns an Object so it can carry three states: "Not Set" when no value was read, True when
    ''' the value is 1, and False otherwise, e.g. for 0.
    ''' </summary>
    Private Function AccountIsVisible(ByVal sName As String) As Object
        Dim bRet As Object = False
        Try

            Dim VisibleVal As Object = Nothing
            RegistryGetValue(RegistryLevel_enum.LocalMachine, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon\SpecialAccounts\UserList", sName, VisibleVal)
            If VisibleVal Is Nothing Then
                bRet = "Not Set"
            ElseIf VisibleVal = 1 Then
                bRet = True
            End If
        Catch ex As Exception

        End Try
        Return bRet
    End Function

    Private Sub SetAsDefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAsDefaultToolStripMenuItem.Click
        MarkDefaultUserToList()
        ColorizeList()
    End Sub

    Private Sub NotSetAsDefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotSetAsDefaultToolStripMenuItem.Click
        Try
            If lstUsers.SelectedItems.Count > 0 Then
                For Each item As ListViewItem In lstUsers.SelectedItems
                    item.SubItems.Item(ColNum_enum.Default_cn).Text = False
                Next
            End If
            ColorizeList()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Precedence: the default account is green whatever its visibility; otherwise exactly "True"
    ''' visibility is light green, and "False" or "Not Set" is gray.
    ''' </summary>
    Private Sub ColorizeList()
        Try
            For Each item As ListViewItem In lstUsers.Items
                If item.SubItems.Item(ColNum_enum.Default_cn).Text Then
                    item.BackColor = Color.Green
                Else
                    If item.SubItems.Item(ColNum_enum.Visible_cn).Text = "True" Then
                        item.BackColor = Color.LightGreen
                    Else
                        item.BackColor = Color.LightGray
                    End If
                End If

            Next
            ' Clears the selection after each change, so the next menu action applies only to rows
            ' picked afresh.
            UnSelectAllInList()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub UnSelectAllInList()
        Try
            For Each item As ListViewItem In lstUsers.Items
                item.Selected = False
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' A major version above 5 means Windows Vista or later, which provides netplwiz.
            ' Earlier systems use control userpasswords2.
            If System.Environment.OSVersion.Version.Major > 5 Then
                Shell("netplwiz", AppWinStyle.NormalFocus)
            Else
                Shell("control userpasswords2", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Try
            ' Opens the local users and groups snap-in in the Management Console from a fixed
            ' System32 path.
            Shell("mmc C:\Windows\System32\lusrmgr.msc", AppWinStyle.NormalFocus)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Try
            ' Unlike the other launchers, a failure here is shown to the user, e.g. when Shell
            ' cannot find the executable.
            Shell("Vistalizator.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
