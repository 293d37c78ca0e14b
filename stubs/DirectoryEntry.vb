' Stand-in for the framework's System.DirectoryServices.DirectoryEntry on Windows' WinNT provider
' (ADSI), which Mono lacks: it speaks LDAP only. The build takes this file in place of the framework's
' assembly when not on Windows. The children of a machine ("WinNT://.") are its local accounts,
' read when asked: each user in /etc/passwd as a "User" child and each group in /etc/group as a
' "Group" child. Only the members that frmmain calls are here.
Namespace Global.System.DirectoryServices

    Public Class DirectoryEntry

        Private msName As String
        Private msSchemaClassName As String

        Public Sub New(ByVal sPath As String)
            Me.New(sPath.Substring(sPath.LastIndexOf("/") + 1), "Computer")
        End Sub

        Private Sub New(ByVal sName As String, ByVal sSchemaClassName As String)
            msName = sName
            msSchemaClassName = sSchemaClassName
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return msName
            End Get
        End Property

        Public ReadOnly Property SchemaClassName() As String
            Get
                Return msSchemaClassName
            End Get
        End Property

        ''' <summary>
        ''' A machine's accounts, users first; an account has no children.
        ''' </summary>
        Public ReadOnly Property Children() As List(Of DirectoryEntry)
            Get
                Dim oChildren As New List(Of DirectoryEntry)
                If msSchemaClassName = "Computer" Then
                    AddAccounts(oChildren, "/etc/passwd", "User")
                    AddAccounts(oChildren, "/etc/group", "Group")
                End If
                Return oChildren
            End Get
        End Property

        ''' <summary>
        ''' The accounts are read into text alone, so there is nothing to release.
        ''' </summary>
        Public Sub Dispose()
        End Sub

        ' Each line of these files is "name:..."; blank and comment lines are passed over.
        Private Shared Sub AddAccounts(ByVal oChildren As List(Of DirectoryEntry), ByVal sFile As String, ByVal sSchemaClassName As String)
            For Each sLine As String In IO.File.ReadAllLines(sFile)
                If sLine.Contains(":") AndAlso Not sLine.StartsWith("#") Then
                    oChildren.Add(New DirectoryEntry(sLine.Substring(0, sLine.IndexOf(":")), sSchemaClassName))
                End If
            Next
        End Sub
    End Class
End Namespace
