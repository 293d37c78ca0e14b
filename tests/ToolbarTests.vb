Imports System.IO

Public Class ToolbarTests

    <Fact>
    Public Sub ToolbarButtonsStartTheAccountTools()
        ' Recording programs on PATH note the name and arguments that each was started with.
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim sCalls As String = Path.Combine(sFolder, "calls.txt")
        Directory.CreateDirectory(sFolder)
        For Each sProgram As String In {"netplwiz", "mmc", "Vistalizator.exe"}
            ' Each script appends its base name and arguments to calls.txt; with no arguments, $*
            ' leaves a trailing space.
            File.WriteAllText(Path.Combine(sFolder, sProgram), "#!/bin/sh" & vbLf & "echo ""$(basename ""$0"") $*"" >> """ & sCalls & """" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(sFolder, sProgram) & """").WaitForExit()
        Next
        ' Putting the folder first on PATH makes these scripts the ones found by name when the
        ' form starts the tools.
        Environment.SetEnvironmentVariable("PATH", sFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim oForm = ShowMain()

        For Each oButton In {oForm.ToolStripButton1, oForm.ToolStripButton2, oForm.ToolStripButton3}
            Dim iCalls As Integer = If(File.Exists(sCalls), File.ReadAllLines(sCalls).Length, 0)
            oButton.PerformClick()
            ' A click does not wait for the started program, so the loop waits up to ten seconds
            ' for a new line, keeping the lines in button order.
            Threading.SpinWait.SpinUntil(Function() File.Exists(sCalls) AndAlso File.ReadAllLines(sCalls).Length > iCalls, 10000)
        Next

        ' netplwiz and Vistalizator.exe are started without arguments, hence their trailing space;
        ' mmc gets the lusrmgr.msc console path.
        Assert.Equal({"netplwiz ", "mmc C:\Windows\System32\lusrmgr.msc", "Vistalizator.exe "}, File.ReadAllLines(sCalls))
    End Sub
End Class
