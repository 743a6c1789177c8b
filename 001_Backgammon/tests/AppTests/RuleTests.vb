Public Class RuleTests
    Private Function Top(colour As String, point As Integer) As PawnRecord
        Return Pawns.Last(Function(p) p.Player = colour AndAlso p.MyPointIndex = point)
    End Function

    <Fact>
    Public Sub BlackCannotBearOffBeforeAllAreHome()
        Ui.Run(Sub()
                   StartRunning()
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
                   Roll(3, 3)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(0, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   MoveFrom(11, Board.Die1)
                   ' from 6, a 5 reaches the empty first point and a 2 lands on Red's two on 4
                   Roll(5, 2)
                   MoveFrom(5, Board.Die1)
                   Assert.Equal("Black", Points(0).Player)
               End Sub)
    End Sub

    <Fact>
    Public Sub FailedSaveIsNotReportedAsSaved()
        Ui.Run(Sub()
                   StartRunning()
                   ExecuteSQL("create trigger refuse before insert on Checkers begin select raise(abort, 'refused'); end")
                   Dim status = ""
                   Try
                       Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                                  Dim s = CType(f, Savegame)
                                                                  s.txt_description.Text = "refused"
                                                                  Ui.Click(s.btn_save)
                                                                  status = s.lbl_status.Items("status").Text
                                                                  Ui.Click(s.btn_exit)
                                                              End Sub))
                       Board.ToolStripMenuItem2.PerformClick()
                   Finally
                       ExecuteSQL("drop trigger refuse")
                   End Try
                   Assert.Contains("Could not save Checker Information", Ui.Shown)
                   Assert.DoesNotContain("succesfully saved", status)
               End Sub)
    End Sub
End Class
