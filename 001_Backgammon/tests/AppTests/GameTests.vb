''' <summary>
''' Drives the game form on the UI thread through Ui.Run to check a fresh game, a save and restore
''' round trip, a refused save, and the about box. Dialogs opened by a menu click are answered from
''' the Ui.Answers queue in the order they were enqueued. An Action(Of Form) receives the shown form
''' and clicks its buttons. A DialogResult answers a prompt. Ui.Shown collects the message texts
''' that were displayed, so a test can read the last one.
''' </summary>
Public Class GameTests
    <Fact>
    Public Sub NewGameWaitsForTheOrderThrow()
        Ui.Run(Sub()
                   NewGame()
                   Assert.Equal("Initial", GameStage)
                   Assert.True(Waiting4Dice)
                   Assert.False(Board.Die2.Visible)
                   ' Every checker must sit on a board index from 0 to 23, and the Red point
                   ' values must add up to 15, one side's full set of checkers.
                   Assert.All(Pawns, Sub(p) Assert.InRange(p.MyPointIndex, 0, 23))
                   Assert.Equal(15, Points.Where(Function(p) p.Player = "Red").Sum(Function(p) p.Value))
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedGameIsRestoredIntoAFreshBoard()
        Ui.Run(Sub()
                   StartRunning()
                   Roll(3, 1)
                   MoveWith(Board.Die1)
                   ' The snapshot is taken after one move with the 3, so the final comparison
                   ' proves that the restore brought back that exact layout.
                   Dim saved = Positions(), id = ""
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim s = CType(f, Savegame)
                                                              id = s.txt_game_id.Text
                                                              s.txt_description.Text = "one move"
                                                              Ui.Click(s.btn_save)
                                                              Ui.Click(s.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem2.PerformClick()
                   Assert.Equal("one move", Get_String("select DESCRIPTION from SaveGames where ID=" & id))
                   NewGame()
                   ' This shows that NewGame really changed the board. Without it, the final Equal
                   ' could pass even if nothing was restored.
                   Assert.NotEqual(saved, Positions())
                   Ui.Answers.Enqueue(DialogResult.Yes)
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim r = CType(f, Restoregame)
                                                              Assert.Equal(id, r.txt_game_id.Text)
                                                              Ui.Click(r.btn_restore)
                                                              Ui.Click(r.btn_exit)
                                                          End Sub))
                   Board.ToolStripMenuItem3.PerformClick()
                   Assert.Equal(saved, Positions())
                   Assert.Equal("Running", GameStage)
                   ' Die1 keeps its value in Tag, so 3 shows the rolled dice came back along with
                   ' the checkers.
                   Assert.Equal(3, CInt(Board.Die1.Tag))
               End Sub)
    End Sub

    <Fact>
    Public Sub SaveWithoutDescriptionIsRefused()
        Ui.Run(Sub()
                   StartRunning()
                   Dim id = ""
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim s = CType(f, Savegame)
                                                              id = s.txt_game_id.Text
                                                              Ui.Click(s.btn_save)
                                                              Ui.Click(s.btn_cancel)
                                                          End Sub))
                   Board.ToolStripMenuItem2.PerformClick()
                   Assert.Equal("Please give this save game a description first.", Ui.Shown.Last())
                   ' The dialog still showed an ID, but no SaveGames row with that ID exists, so
                   ' the refused save wrote nothing.
                   Assert.Equal(0, Get_Aantal("select count(*) from SaveGames where ID=" & id))
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsProductAndVersion()
        Ui.Run(Sub()
                   Dim seen = ""
                   Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                              Dim a = CType(f, frmAbout)
                                                              seen = a.lbl_product.Text & " " & a.lbl_version.Text
                                                              Ui.Click(a.btn_ok)
                                                          End Sub))
                   Board.AboutBackgammonToolStripMenuItem.PerformClick()
                   Assert.Equal("Backgammon Version 1.0.0.0", seen)
               End Sub)
    End Sub
End Class
