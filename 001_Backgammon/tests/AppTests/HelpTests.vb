''' <summary>
''' Checks that View Help passes the path of Backgammon.chm to the program named by
''' MONO_HELP_VIEWER. A temporary shell script acts as the viewer and writes its first argument to a
''' .arg file beside itself. The test then polls that file and checks the path.
''' </summary>
Public Class HelpTests
    <Fact>
    Public Sub ViewHelpHandsTheHelpFileToTheViewer()
        Ui.Run(Sub()
                   Dim viewer = IO.Path.Combine(IO.Path.GetTempPath(), "helpviewer.sh")
                   IO.File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > ""$0.arg""" & vbLf)
                   ' Deleting any earlier .arg file means a leftover from a previous run cannot
                   ' satisfy the wait.
                   IO.File.Delete(viewer & ".arg")
                   Diagnostics.Process.Start("chmod", "+x " & viewer).WaitForExit()
                   Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
                   Board.ViewHelpToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() IO.File.Exists(viewer & ".arg") AndAlso IO.File.ReadAllText(viewer & ".arg") <> ""))
                   Assert.EndsWith("/Backgammon.chm", IO.File.ReadAllText(viewer & ".arg").Trim())
                   ' the build puts the compiled help file beside the program
                   Assert.Equal("ITSF", IO.File.ReadAllText("Backgammon.chm").Substring(0, 4))
               End Sub)
    End Sub
End Class
