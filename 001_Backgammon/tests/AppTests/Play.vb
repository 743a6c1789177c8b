''' <summary>Moves of a game, made through the board's own handlers.</summary>
Module Play
    Function Board() As Backgammon.BackGammon
        Return Ui.Board
    End Function

    ''' <summary>Raises a mouse event of a control as the mouse does.</summary>
    Sub Mouse(c As Control, name As String, e As EventArgs)
        c.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ''' <summary>New game, person to person (the answer Yes ends a game in session).</summary>
    Sub NewGame(Optional opponent As String = "Human Opponent")
        If SessionIsRecording Then Ui.Click(Board.pb_rec_stop)
        If opponent = "Human Opponent" Then Board.rb_man_to_man.Checked = True Else Board.rb_vs_computer.Checked = True
        If GameInSession Then Ui.Answers.Enqueue(DialogResult.Yes)
        Ui.Click(Board.pb_new_game)
    End Sub

    ''' <summary>New game whose order throw gives Red 6 and Black 1, so Red starts.</summary>
    Sub StartRunning(Optional opponent As String = "Human Opponent")
        NewGame(opponent)
        Board.Die1.Tag = 6
        BepalenVolgorde()
        Board.Die1.Tag = 1
        BepalenVolgorde()
    End Sub

    ''' <summary>What the dice timer does once both dice have rolled.</summary>
    Sub Roll(d1 As Integer, d2 As Integer)
        Board.pb_red_cross.Parent = Board.pb_park_vink
        Board.pb_red_cross.Visible = False
        Board.Die1.Tag = d1
        Board.Die2.Tag = d2
        Waiting4Dice = False
        ProcessThisTurn()
    End Sub

    Function Checker(i As Integer) As PictureBox
        Return CType(Board.Controls.Find(Pawns(i).Name, True)(0), PictureBox)
    End Function

    Sub Pick(i As Integer)
        Mouse(Checker(i), "OnMouseEnter", EventArgs.Empty)
        Mouse(Checker(i), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>Plays the die with the first checker of the colour it moves, as a player picks one
    ''' and clicks the die; returns that checker's index.</summary>
    Function MoveWith(die As PictureBox, Optional first As Integer = 0) As Integer
        For i = first To first + 14
            If Pawns(i).CanMove Then
                Dim before = Pawns(i).MyPointIndex
                Pick(i)
                Ui.Click(die)
                If Pawns(i).MyPointIndex <> before Then Return i
                If Board.pb_groene_vink.Visible Then Ui.Click(Board.pb_groene_vink)
            End If
        Next
        Return -1
    End Function

    ''' <summary>Plays the die with the movable checker on the point (-42 the bar) of the player
    ''' whose turn it is.</summary>
    Sub MoveFrom(point As Integer, die As PictureBox)
        Dim colour = PlayerSequence(CurrentPlayer).MyColor
        Pick(Enumerable.Range(0, 30).Last(Function(i) Pawns(i).Player = colour AndAlso Pawns(i).MyPointIndex = point AndAlso Pawns(i).CanMove))
        Ui.Click(die)
    End Sub

    ''' <summary>Red 14 and 17, then Black leaves blots on 22 and 21, then Red (5-4) hits on 22.</summary>
    Sub RedHitsBlack()
        StartRunning()
        Roll(3, 1)
        MoveFrom(11, Board.Die1)
        MoveFrom(16, Board.Die2)
        Roll(1, 2)
        MoveFrom(23, Board.Die1)
        MoveFrom(23, Board.Die2)
        Roll(5, 4)
        MoveFrom(17, Board.Die1)
    End Sub

    ''' <summary>A turn of player who (0 Red, 1 Black) with these dice while the other waits: the
    ''' checkers on the points given move in turn, the first with Die1, the rest with Die2 (Die1 on a double).</summary>
    Sub PlayTurn(who As Integer, d1 As Integer, d2 As Integer, ParamArray froms() As Integer)
        CurrentPlayer = who
        Roll(d1, d2)
        For m = 0 To froms.Length - 1
            MoveFrom(froms(m), If(m = 0 OrElse d1 = d2, Board.Die1, Board.Die2))
        Next
    End Sub

    ''' <summary>All fifteen Black checkers brought to Black's 6-point (index 5); Red as at the start.</summary>
    Sub BlackHome()
        StartRunning()
        PlayTurn(1, 4, 4, 23, 19, 23, 19)
        PlayTurn(1, 5, 5, 15, 10, 15, 10)
        PlayTurn(1, 5, 5, 12, 12, 12, 12)
        PlayTurn(1, 2, 2, 7, 7, 7, 7)
        PlayTurn(1, 3, 2, 12, 7)
        PlayTurn(1, 2, 2, 9, 7, 7, 7)
    End Sub

    ''' <summary>Loads a recording through File > Load Recorded Game.</summary>
    Sub LoadRecorded(id As Integer)
        Ui.Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                   Dim l = CType(f, LoadRecording)
                                                   l.txt_game_id.Text = id.ToString
                                                   Ui.Click(l.btn_load)
                                                   Ui.Click(l.btn_exit)
                                               End Sub))
        Board.ToolStripMenuItem5.PerformClick()
    End Sub

    Function Positions() As String
        Return String.Join(",", Pawns.Select(Function(p) p.MyPointIndex))
    End Function

    ''' <summary>A recording of Red's first two moves, ended as closing the window ends it; a
    ''' computer opponent's roll that follows is let run, as it does while a user goes on.</summary>
    Function MakeRecording(Optional opponent As String = "Human Opponent") As Integer
        StartRunning(opponent)
        Ui.Answers.Enqueue("two moves")
        Ui.Click(Board.pb_rec_record)
        Roll(3, 1)
        MoveWith(Board.Die1)
        MoveWith(Board.Die2)
        SaveEndGame()
        Dim id = RecordingID
        Assert.True(Ui.WaitFor(Function() Not Board.Timer.Enabled))
        Return id
    End Function
End Module
