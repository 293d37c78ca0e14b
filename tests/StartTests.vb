''' <summary>
''' Checks the main window as it first opens on an emptied registry: a versioned title, the domain
''' taken from the user name before its backslash, the five list columns, and auto sign-in shown
''' Disabled.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsTitleWorkgroupColumnsAndAutoLogin()
        Dim oForm = ShowMain()

        Assert.Equal("ShowUser v." & GetType(ShowUser.frmmain).Assembly.GetName().Version.ToString(), oForm.Text)
        Assert.Equal(New ApplicationServices.User().Name.Split("\"c)(0), oForm.txtDomain.Text)
        Assert.Equal({"User Name", "User Path", "Logged On", "Visible", "Default"},
                     oForm.lstUsers.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        Assert.Equal("Disabled", oForm.lblAutoLogin.Text)
    End Sub
End Class
