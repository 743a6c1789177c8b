Public Class RecordingTests
    <Fact>
    Public Sub LoadedRecordingStepsToItsEnd()
        Ui.Run(Sub()
                   Dim id = MakeRecording()
                   Dim ended = Positions()
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim l = CType(f, LoadRecording)
                                                              Assert.Contains(l.lv.Items.Cast(Of ListViewItem), Function(i) i.Text = id.ToString)
                                                              l.txt_game_id.Text = id.ToString
                                                              Ui.Click(l.btn_load)
                                                              Ui.Click(l.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem5.PerformClick()
                   Assert.True(SessionIsRecording)
                   Assert.True(Board.grp_progression.Visible)
                   Assert.Equal(2, Board.pgr_bar.Maximum)
                   Assert.NotEqual(ended, Positions())
                   Board.cmb_play_speed.SelectedIndex = 0
                   Ui.Click(Board.pb_rec_play)
                   Assert.Equal("Move 1 of 2", Board.lbl_pgr.Text)
                   Ui.Click(Board.pb_rec_play)
                   Assert.Equal("End of Recording reached.", Board.lbl_pgr.Text)
                   Assert.Equal(ended, Positions())
               End Sub)
    End Sub
End Class
