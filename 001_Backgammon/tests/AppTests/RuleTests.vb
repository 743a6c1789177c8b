''' <summary>
''' Checks which checkers the game lets move: bearing off only once all are home, blocked landing
''' points, dice too small to bear off, turns with no legal move, the die left after a restore, and
''' which checker the computer bears off. Positions are reached by playing turns through Play's
''' helpers. Points are indexed 0 to 23, one less than the point numbers used in the comments.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' Takes the last matching checker, the one MoveFrom would pick, so CanMove is read from the
    ''' checker a player would actually move.
    ''' </summary>
    Private Function Top(colour As String, point As Integer) As PawnRecord
        Return Pawns.Last(Function(p) p.Player = colour AndAlso p.MyPointIndex = point)
    End Function

    <Fact>
    Public Sub BlackCannotBearOffBeforeAllAreHome()
        Ui.Run(Sub()
                   StartRunning()
                   ' Red's 4-4 takes its two checkers from index 0 to 4 and two from 11 to 15;
                   ' Black, still with checkers outside home, then rolls 6-1.
                   Roll(4, 4)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   ' from 6, a 1 lands on Red's two on 5 and a 6 would bear off
                   Roll(6, 1)
                   Assert.False(Top("Black", 5).CanMove)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlacksSecondDieDoesNotLandOnABlockedPoint()
        Ui.Run(Sub()
                   StartRunning()
                   ' Red's 3-1 goes from 11 to 14 and from 16 to 17; Black then uses its 1 from
                   ' index 7, leaving only the 5 for the back checker.
                   Roll(3, 1)
                   MoveFrom(11, Board.Die1)
                   MoveFrom(16, Board.Die2)
                   Roll(1, 5)
                   MoveFrom(7, Board.Die1)
                   ' from 24, a 5 lands on Red's five on 19
                   Assert.False(Top("Black", 23).CanMove)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlackMovesOntoTheFirstPoint()
        Ui.Run(Sub()
                   StartRunning()
                   ' Red's 3-3 takes both its checkers off index 0, leaving that point empty for
                   ' Black.
                   Roll(3, 3)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   ' from 6, a 5 reaches the empty first point and a 2 lands on Red's two on 4
                   Roll(5, 2)
                   ' The 5 is playable even though the 2 is blocked, and index 0 then belongs to
                   ' Black.
                   MoveFrom(5, Board.Die1)
                   Assert.Equal("Black", Points(0).Player)
               End Sub)
    End Sub

    <Fact>
    Public Sub BlacksFivesDoNotBearOffFromTheSixPoint()
        Ui.Run(Sub()
                   BlackHome()
                   ' Four checkers go from index 5 to 1, so the 6-point still holds checkers when
                   ' the 5-5 comes; PlayTurn with no points only rolls.
                   PlayTurn(1, 4, 4, 5, 5, 5, 5)
                   ' from 6, a 5 lands on Red's two on 1 and does not reach off
                   PlayTurn(1, 5, 5)
                   Assert.False(Top("Black", 5).CanMove)
               End Sub)
    End Sub

    <Fact>
    Public Sub NoMoveIsCountedFromAnEmptyHomePoint()
        Ui.Run(Sub()
                   ' all Red on 22: a 2 lands on Black's two on 24 and does not reach off
                   StartRunning()
                   ResetBoardTest()
                   ' Red bears two checkers off from index 22 with 2s and moves two from 19 to 21.
                   ' Each 2-1 after that moves one from 19 and one from 20 onto 21, and Black
                   ' never plays.
                   PlayTurn(0, 2, 2, 22, 22, 19, 19)
                   For t = 1 To 3
                       PlayTurn(0, 2, 1, 19, 20)
                   Next
                   ' No points are given, so the program itself must find that no move is legal
                   ' and report the lost turn.
                   PlayTurn(0, 2, 2)
                   Assert.Contains("Player Red has no possible moves and looses this turn.", Ui.Shown)
                   ' all Black on 6: a 5 lands on Red's two on 1 and does not reach off
                   BlackHome()
                   PlayTurn(1, 5, 5)
                   Assert.Contains("Player Black has no possible moves and looses this turn.", Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub TheDieLeftInARestoredGameBearsOff()
        Ui.Run(Sub()
                   ' Returns the id the Savegame form showed, read before saving.
                   Dim save = Function(text As String)
                                  Dim id = ""
                                  Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                                             Dim s = CType(f, Savegame)
                                                                             id = s.txt_game_id.Text
                                                                             s.txt_description.Text = text
                                                                             Ui.Click(s.btn_save)
                                                                             Ui.Click(s.btn_exit)
                                                                         End Sub))
                                  Board.ToolStripMenuItem2.PerformClick()
                                  Return id
                              End Function
                   Dim restore = Sub(id As String)
                                     ' Yes is taken by the message box that comes before the
                                     ' restore form, and the handler is taken by that form.
                                     Ui.Answers.Enqueue(DialogResult.Yes)
                                     Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                                                Dim r = CType(f, Restoregame)
                                                                                r.txt_game_id.Text = id
                                                                                Ui.Click(r.btn_restore)
                                                                                Ui.Click(r.btn_exit)
                                                                            End Sub))
                                     Board.ToolStripMenuItem3.PerformClick()
                                 End Sub
                   ' each game is saved after its first die, with all its checkers home
                   BlackHome()
                   ' Black's 3 goes from index 5 to 2, leaving the 6, which bears off exactly from
                   ' the 6-point.
                   PlayTurn(1, 3, 6, 5)
                   Dim black = save("Black has a 6 left")
                   StartRunning()
                   ResetBoardTest()
                   ' Red's 1 goes from index 21 to 22, leaving the 3, which carries a checker from
                   ' 22 off the board.
                   PlayTurn(0, 1, 3, 21)
                   Dim red = save("Red has a 3 left")
                   ' the last turn is played at the start, where neither player can bear off
                   StartRunning()
                   ' The dice on the board are now 3-1, so a checker can bear off only if the
                   ' saved leftover die is restored.
                   Roll(3, 1)
                   restore(red)
                   Assert.True(Top("Red", 22).CanMove)
                   restore(black)
                   Assert.True(Top("Black", 5).CanMove)
               End Sub)
    End Sub

    <Fact>
    Public Sub ComputerBearsOffOnlyItsBackmostChecker()
        Ui.Run(Sub()
                   ' Both orders are tried, so the 4 is Die1 once and Die2 once.
                   For Each dice In {({4, 1}), ({1, 4})}
                       BlackHome()
                       ' Red's two leave Black's 1-point; Black keeps one checker on its 4- and one on its 2-point
                       PlayTurn(0, 4, 4, 0, 4, 0, 4)
                       ' Black's 4 and 2 from index 5 leave one checker on index 3 and one on
                       ' index 1.
                       PlayTurn(1, 4, 2, 5, 5)
                       ' against the computer, the 4 (Die1, then Die2) bears off from 4, not from 2 below it
                       Board.rb_vs_computer.Checked = True
                       PlayTurn(1, dice(0), dice(1))
                       Assert.Contains("Black played " & Chr(9) & "04-Off board", Board.lst_history.Items.Cast(Of String))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedSaveIsNotReportedAsSaved()
        Ui.Run(Sub()
                   StartRunning()
                   ' The SQLite trigger aborts each insert into Checkers, so the first save fails
                   ' when it stores the checkers.
                   ExecuteSQL("create trigger refuse before insert on Checkers begin select raise(abort, 'refused'); end")
                   Dim status = "", retry = False, id = ""
                   Try
                       Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                                  Dim s = CType(f, Savegame)
                                                                  s.txt_description.Text = "refused"
                                                                  Ui.Click(s.btn_save)
                                                                  status = s.lbl_status.Items("status").Text
                                                                  retry = s.btn_save.Enabled
                                                                  ' tried again once the table takes rows
                                                                  ExecuteSQL("drop trigger refuse")
                                                                  Ui.Click(s.btn_save)
                                                                  id = s.txt_game_id.Text
                                                                  Ui.Click(s.btn_exit)
                                                              End Sub))
                       Board.ToolStripMenuItem2.PerformClick()
                   Finally
                       ' The trigger is dropped again in Finally, so a failure in the body cannot
                       ' leave later saves blocked.
                       ExecuteSQL("drop trigger if exists refuse")
                   End Try
                   Assert.Contains("Could not save Checker Information", Ui.Shown)
                   ' The failed save must not claim success and must leave Save enabled; the
                   ' second try then writes Logrecord rows under the shown id.
                   Assert.DoesNotContain("succesfully saved", status)
                   Assert.True(retry)
                   Assert.NotEqual(0, Get_Aantal("select count(*) from Logrecord where GME_ID=" & id))
               End Sub)
    End Sub
End Class
