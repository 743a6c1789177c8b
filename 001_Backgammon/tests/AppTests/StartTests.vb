''' <summary>
''' Checks the main window as first created: the default form instance is cleared and settings are
''' set, so reading Ui.Board builds and shows a new window from them.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainFormOpensWithItsSettings()
        Ui.Run(Sub()
                   My.MyProject.Forms.BackGammon = Nothing
                   ' as at a program start: no replay left loaded by an earlier test
                   SessionIsRecording = False
                   My.MySettings.Default.Opponent = "Human Opponent"
                   My.MySettings.Default.PlaySpeed = "2"
                   Dim b = Ui.Board
                   Assert.NotNull(b.BackgroundImage)
                   Assert.True(b.rb_man_to_man.Checked)
                   Assert.Equal("Human Opponent", Opponent)
                   Assert.Equal(2, PlaySpeed)
                   ' Speed 2 must give a PlayTimer interval of 2000 ms.
                   Assert.Equal(2000, b.PlayTimer.Interval)
                   Assert.Equal("Game idle, press New game to start a new game", b.txt_info.Text)
               End Sub)
    End Sub
End Class
