' Wraps four Windows registry root hives, chosen by RegistryLevel_enum, to create and delete
' subkeys and to write and read named values. Each function maps the enum to a
' My.Computer.Registry root in a Select Case, does one operation, closes the key and returns True
' on success. Failures in create, delete and set are logged through WriteToLog, while read
' failures return False without a log entry. Create and delete join InFolder and KeyName with a
' backslash into one key path, whereas set and get open InFolder as the key and use KeyName as the
' value name.
Imports Microsoft.Win32
Module modRegistry

    ''' <summary>
    ''' Passed to WriteToLog so log entries identify this module.
    ''' </summary>
    Private msModuleName As String = "modRegistry"

    ''' <summary>
    ''' Only picks which root hive a call works under; the numeric values are not used.
    ''' </summary>
    Public Enum RegistryLevel_enum
        ClassesRoot
        CurrentConfig
        CurrentUser
        LocalMachine
    End Enum

    ''' <summary>
    ''' CreateSubKey builds any missing intermediate keys and simply opens a key that already
    ''' exists; for example, InFolder "Software\App" and KeyName "Settings" under CurrentUser yield
    ''' CurrentUser\Software\App\Settings, and Close releases the handle at once.
    ''' </summary>
    Public Function RegistryCreateKey(ByVal Level As RegistryLevel_enum, ByVal InFolder As String, ByVal KeyName As String) As Boolean
        RegistryCreateKey = False
        Try
            'Create new subkey folder
            Select Case Level
                Case RegistryLevel_enum.ClassesRoot
                    My.Computer.Registry.ClassesRoot.CreateSubKey(InFolder & "\" & KeyName).Close()
                Case RegistryLevel_enum.CurrentConfig
                    My.Computer.Registry.CurrentConfig.CreateSubKey(InFolder & "\" & KeyName).Close()
                Case RegistryLevel_enum.CurrentUser
                    My.Computer.Registry.CurrentUser.CreateSubKey(InFolder & "\" & KeyName).Close()
                Case RegistryLevel_enum.LocalMachine
                    My.Computer.Registry.LocalMachine.CreateSubKey(InFolder & "\" & KeyName).Close()
            End Select
            RegistryCreateKey = True
        Catch ex As System.Exception
            WriteToLog(msModuleName, "RegistryCreateKey", ex.Message, Erl)
        End Try
    End Function

    ''' <summary>
    ''' DeleteSubKeyTree removes the key together with all of its children; a key that does not
    ''' exist raises an exception, which is logged, and the function returns False.
    ''' </summary>
    Public Function RegistryDeleteKey(ByVal Level As RegistryLevel_enum, ByVal InFolder As String, ByVal KeyName As String) As Boolean
        RegistryDeleteKey = False
        Try
            'Delete subkey folder
            Select Case Level
                Case RegistryLevel_enum.ClassesRoot
                    My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(InFolder & "\" & KeyName)
                Case RegistryLevel_enum.CurrentConfig
                    My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(InFolder & "\" & KeyName)
                Case RegistryLevel_enum.CurrentUser
                    My.Computer.Registry.CurrentUser.DeleteSubKeyTree(InFolder & "\" & KeyName)
                Case RegistryLevel_enum.LocalMachine
                    My.Computer.Registry.LocalMachine.DeleteSubKeyTree(InFolder & "\" & KeyName)
            End Select
            RegistryDeleteKey = True
        Catch ex As System.Exception
            WriteToLog(msModuleName, "RegistryDeleteKey", ex.Message, Erl)
        End Try
    End Function

    ''' <summary>
    ''' CreateSubKey opens the folder writable and creates it if absent, so a value can be written
    ''' to a new path; ValueType must suit oValue, such as DWord with an Integer, or SetValue throws
    ''' and the failure is logged.
    ''' </summary>
    Public Function RegistrySetValue(ByVal Level As RegistryLevel_enum, ByVal InFolder As String, ByVal KeyName As String, ByVal oValue As Object, ByVal ValueType As RegistryValueKind) As Boolean
        RegistrySetValue = False
        Try
            Dim oRegistryKey As RegistryKey = Nothing
            Select Case Level
                Case RegistryLevel_enum.ClassesRoot
                    oRegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey(InFolder)
                Case RegistryLevel_enum.CurrentConfig
                    oRegistryKey = My.Computer.Registry.CurrentConfig.CreateSubKey(InFolder)
                Case RegistryLevel_enum.CurrentUser
                    oRegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey(InFolder)
                Case RegistryLevel_enum.LocalMachine
                    oRegistryKey = My.Computer.Registry.LocalMachine.CreateSubKey(InFolder)
            End Select

            ' If Level matched none of the cases, oRegistryKey is still Nothing here and this call
            ' throws into the Catch.
            oRegistryKey.SetValue(KeyName, oValue, ValueType)
            oRegistryKey.Close()
            oRegistryKey = Nothing
            RegistrySetValue = True

        Catch ex As System.Exception
            WriteToLog(msModuleName, "RegistrySetKey", ex.Message, Erl)
        End Try
    End Function

    Public Function RegistryGetValue(ByVal Level As RegistryLevel_enum, ByVal InFolder As String, ByVal KeyName As String, ByRef oReturnedValue As Object) As Boolean
        ' Stays False if anything throws, and the Catch below writes nothing to the log.
        RegistryGetValue = False
        Try
            ' Cleared first so the caller never keeps a value from an earlier call.
            oReturnedValue = Nothing
            Dim oRegistryKey As RegistryKey = Nothing
            Select Case Level
                Case RegistryLevel_enum.ClassesRoot
                    ' OpenSubKey opens read-only and returns Nothing when the folder does not
                    ' exist.
                    oRegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(InFolder)
                Case RegistryLevel_enum.CurrentConfig
                    oRegistryKey = My.Computer.Registry.CurrentConfig.OpenSubKey(InFolder)
                Case RegistryLevel_enum.CurrentUser
                    oRegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(InFolder)
                Case RegistryLevel_enum.LocalMachine
                    oRegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(InFolder)
            End Select

            ' A missing folder or a missing value name both leave oReturnedValue as Nothing while
            ' the function still returns True, so callers must test for Nothing to detect absence.
            If oRegistryKey Is Nothing Then
            Else
                oReturnedValue = oRegistryKey.GetValue(KeyName, Nothing)
                oRegistryKey.Close()
            End If

            RegistryGetValue = True
        Catch ex As System.Exception
        End Try
    End Function

End Module
