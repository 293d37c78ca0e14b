' Builds a multi-line log entry with a timestamp, module name, routine name, line number and
' message. It echoes the entry to debug output and appends it to a text file beside the
' executable. It returns True only when the write finishes. Every exception is swallowed, so
' callers can log from inside their own Catch blocks without raising a second error.
Imports System.IO
Module modErrorHandling

    ''' <summary>
    ''' Built once when the module loads, from the application folder and assembly name, giving a
    ''' path such as &lt;folder&gt;\MyApp_Log.txt.
    ''' </summary>
    Public sLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_Log.txt"

    Public Function WriteToLog(ByVal sModuleName As String, ByVal sRoutine As String, ByVal sText As String, Optional ByVal ERL As Long = 0) As Boolean
        WriteToLog = False
        Try

            Dim sLine As String = ""
            sLine = sLine & "Date/Time: " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbCrLf
            sLine = sLine & "Module Name: " & sModuleName & vbCrLf
            sLine = sLine & "Routine: " & sRoutine & vbCrLf
            sLine = sLine & "Line Number: " & ERL & vbCrLf
            sLine = sLine & "Message: " & sText & vbCrLf
            sLine = sLine & "----------------------------------------------" & vbCrLf & vbCrLf
            Debug.Print(sLine)

            Dim oFileInfo As New IO.FileInfo(sLogFile)
            Dim oStream As IO.StreamWriter
            ' An existing file is appended to and a missing one is created, so entries build up
            ' across runs.
            If oFileInfo.Exists Then
                oStream = IO.File.AppendText(sLogFile)
            Else
                oStream = IO.File.CreateText(sLogFile)
            End If
            Using oStream
                ' The entry already ends with two line breaks, so this extra one leaves blank
                ' lines between entries.
                oStream.Write(sLine & vbCrLf)
                oStream.Flush()
                oStream.Close()
            End Using
            oStream = Nothing

            WriteToLog = True
        Catch ex As Exception
            'DO NOT THROW ERROR, SINCE IT'S AN ERROR LOGGING MODULE
        End Try
    End Function

End Module
