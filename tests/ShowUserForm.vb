Imports System.IO
Imports System.Security.Principal

' Winlogon's values and a list row are the form's state; tests run one at a time, as the form and
' the registry are shared.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows frmmain as the program does, on a registry folder of this test run's own (Mono keeps
''' LocalMachine under MONO_REGISTRY_PATH), with the principal that the application framework sets.
''' </summary>
Friend Module ShowUserForm

    Public Const Winlogon As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon"
    Public Const UserList As String = Winlogon & "\SpecialAccounts\UserList"
    Public Const ProfileList As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProfileList"

    ' Runs before the module's first use, so before any registry access of the test run.
    Sub New()
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sFolder)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", sFolder)
    End Sub

    ''' <summary>
    ''' Empties the registry folder, lets the test write its values, then shows the form.
    ''' </summary>
    Public Function ShowMain(Optional ByVal Arrange As Action = Nothing) As ShowUser.frmmain
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE", False)
        If Arrange IsNot Nothing Then Arrange()
        Threading.Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Dim oForm As New ShowUser.frmmain
        oForm.Show()
        Return oForm
    End Function

    Public Function Row(ByVal oForm As ShowUser.frmmain, ByVal sName As String) As ListViewItem
        Return oForm.lstUsers.Items.Cast(Of ListViewItem).First(Function(i) i.Text = sName)
    End Function

    ''' <summary>
    ''' The row's columns after the name: path, logged on, visible, default.
    ''' </summary>
    Public Function Cells(ByVal oForm As ShowUser.frmmain, ByVal sName As String) As String()
        Return Row(oForm, sName).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text).ToArray()
    End Function

    ''' <summary>
    ''' Selects just the named rows, as a user does before opening the context menu.
    ''' </summary>
    Public Sub SelectRows(ByVal oForm As ShowUser.frmmain, ByVal ParamArray sNames() As String)
        For Each oItem As ListViewItem In oForm.lstUsers.Items
            oItem.Selected = sNames.Contains(oItem.Text)
        Next
    End Sub
End Module
