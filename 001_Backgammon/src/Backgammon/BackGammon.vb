' Runs the main backgammon window: loading restores the opponent mode and play speed from user
' settings, the checker and dice controls pass clicks to shared game routines, and the menu items
' save the history list, open the save and restore dialogs, or quit. A Timer rolls the dice while
' Waiting4Dice is set, then hands control to BepalenVolgorde in the Initial stage or to
' ProcessThisTurn while Running. Clicking a die either rolls through doDiceClick or, when
' Waiting4SelectDice2Play is set, checks the move with ValidateMove and plays it with
' doActualMove. Shared flags such as GameInSession, CurrentlyRecording and SessionIsRecording
' control quitting, recording and whether the user may touch the dice.
Namespace Backgammon
Partial Public Class BackGammon
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets up the log paths, the opponent mode, the play speed and the start-up visuals. It clears
    ''' FormIsStarting only at the end, and the radio-button handlers return at once while that flag
    ''' is set, so the Checked assignments made here do not save the settings again.
    ''' </summary>
    Private Sub BackGammon_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MeldStatus("Welcome to Sample Studio's Backgammon!")
        LogDir = IO.Path.Combine(My.Application.Info.DirectoryPath, "log")
        ' Only the paths are built here; the log folder and file are not created in this method.
        ' The pattern yyyyMMddHHmmss uses 24-hour time, so runs started in different seconds get
        ' different names.
        DebugLogFile = IO.Path.Combine(LogDir, "Debugrun_" & Date.Now.ToString("yyyyMMddHHmmss") & ".log")

        ' Any stored value other than Human Opponent selects the computer opponent; pb_red and
        ' pb_black are shown only in that mode.
        If My.Settings.Opponent = "Human Opponent" Then
            rb_man_to_man.Checked = True
            Opponent = "Human Opponent"
            pb_red.Visible = False
            pb_black.Visible = False
        Else
            rb_vs_computer.Checked = True
            Opponent = "Computer Opponent"
            pb_red.Visible = True
            pb_black.Visible = True
        End If

        ' The stored speed is both the combo-box index and the timer interval in seconds: a
        ' setting of 2 selects index 2 and sets 2000 ms. A value of 0 leaves the interval as it
        ' was. A setting that CInt cannot convert, or an index the combo box lacks, throws and
        ' lands in the Catch.
        Try
            PlaySpeed = CInt(My.Settings.PlaySpeed)
            cmb_play_speed.SelectedIndex = PlaySpeed
            If PlaySpeed <> 0 Then
                PlayTimer.Interval = PlaySpeed * 1000
            End If
        Catch ex As Exception
            ' Falls back to speed 4, which is 4000 ms, and writes that value back to the settings
            ' so the next start reads a usable value.
            PlaySpeed = 4
            cmb_play_speed.SelectedIndex = PlaySpeed
            My.Settings.PlaySpeed = CStr(4)
            My.Settings.Save()
            PlayTimer.Interval = PlaySpeed * 1000
        End Try

        InitPawns()

        txt_info.BackColor = Color.FromArgb(255, 245, 239)
        txt_info.Text = "Game idle, press New game to start a new game"
        Me.lbl_plus1.BackColor = Color.White
        Me.lbl_plus2.BackColor = Color.White
        Me.lbl_plus3.BackColor = Color.White
        ' pb_park_vink is the resting parent of the red marker; the die handlers move the marker
        ' onto a die, and Timer_Tick moves it back here.
        Me.pb_red_cross.Parent = Me.pb_park_vink
        Me.pb_new_game.Select()
        FormIsStarting = False

    End Sub 'Load BackGammon

    ''' <summary>
    ''' Quits the program. During a game the user must confirm first; otherwise the settings are
    ''' saved and the window is closed straight away.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Dim MsgBoxResult As MsgBoxResult

        If GameInSession Then
            MsgBoxResult = MsgBox("Do you whish to abandon the current game?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Game interrupted by User")
            ' Only OK or Yes counts as confirming; any other answer leaves the game running.
            If (MsgBoxResult = MsgBoxResult.Ok) OrElse (MsgBoxResult = MsgBoxResult.Yes) Then
                My.Settings.Save()
                ' A running recording stores its end now, while the game is still in session.
                If CurrentlyRecording Then SQL.SaveEndGame() : CurrentlyRecording = False
                ' Clearing GameInSession before Close keeps BackGammon_Closing from asking the
                ' same question again. Because CurrentlyRecording is already false, Closing also
                ' skips storing the game end a second time.
                GameInSession = False
                ' Close still runs BackGammon_Closing, which closes the database connection
                ' before End stops the process.
                Me.Close()
                Application.Exit()
                End
            Else
                Exit Sub
            End If
        Else
            My.Settings.Save()
            Me.Close()
            Application.Exit()
            End
        End If

    End Sub 'expit

    ''' <summary>
    ''' Writes each entry of lst_history to a text file the user picks, one entry per line, after a
    ''' two-line header. An empty list only shows a message.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim sData As String

        If lst_history.Items.Count = 0 Then
            MsgBox("List contains no information to store, it is empty", vbOKCancel + MsgBoxStyle.Critical + vbQuestion, "BackGammon says:")
        Else
            Dim dlgTest As SaveFileDialog = New SaveFileDialog()
            dlgTest.Filter = "Text (txt)|*.txt"
            ' The suggested name uses hh, a 12-hour clock, so a morning save and an evening save
            ' made in the same minute propose the same name.
            dlgTest.FileName = "Backgammon_gamelog_" & Now.ToString("yyyyMMdd_hhmm") & ".txt"

            If dlgTest.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                If dlgTest.FileName <> "" Then
                    Dim stream As IO.FileStream = Nothing
                    Try
                        stream = New IO.FileStream(dlgTest.FileName, IO.FileMode.Create, IO.FileAccess.Write)
                        Dim sw As IO.StreamWriter
                        sw = New IO.StreamWriter(stream)
                        sw.WriteLine("Backgammon Game Log")
                        sw.WriteLine(" ")
                        ' sData is a String, so each item is converted as it is read; an item that
                        ' cannot be converted throws and ends in the Catch below.
                        For Each sData In Me.lst_history.Items
                            ' The text document will have each item in a new line
                            sw.WriteLine(sData)
                        Next
                        ' The StreamWriter buffers its text, so Flush must run before
                        ' stream.Close, or the buffered lines would never reach the file.
                        sw.Flush()
                        stream.Close()
                    Catch ex As Exception
                        ' A write that failed part way leaves the file open; closing it tries that
                        ' write once more, which may fail the same way.
                        If stream IsNot Nothing Then
                            Try
                                stream.Close()
                            Catch
                            End Try
                        End If
                        MsgBox("Can't create or write the file", MsgBoxStyle.Exclamation)
                        ' Leaving here skips the success message below.
                        Exit Sub
                    End Try

                    MsgBox("Game Log saved.", MsgBoxStyle.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saving is offered only in the Running stage. The Savegame dialog reports cancellation
    ''' through the shared CancelWasPressed flag, which is reset here so that later checks start
    ''' from false.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        If GameStage <> "Running" Then
            MsgBox("One can only save running Games.", MsgBoxStyle.Information, "Backgammon says:")
            Exit Sub
        End If
        My.Forms.Savegame.ShowDialog()
        If CancelWasPressed Then CancelWasPressed = False
    End Sub

    ''' <summary>
    ''' Asks before replacing a game in session; only Yes goes on to Restoregame, because No
    ''' returns.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        If GameInSession Then
            Select Case MsgBox("Realy stop current game and restore a previous game?", MsgBoxStyle.Question + vbYesNo, "Game interrupted by user")
                Case MsgBoxResult.Cancel, MsgBoxResult.No
                    Exit Sub
            End Select
        End If
        My.Forms.Restoregame.ShowDialog()
        If CancelWasPressed Then CancelWasPressed = False

    End Sub

    ''' <summary>
    ''' Runs on every close, including the close from the Exit menu. Declining the question sets
    ''' e.Cancel and keeps the window open. Otherwise a running recording stores its end, and the
    ''' database connection is closed and disposed only if it is open.
    ''' </summary>
    Private Sub BackGammon_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MsgBoxResult As MsgBoxResult
        If GameInSession Then
            MsgBoxResult = MsgBox("Do you whish to abandon the current game?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Game interrupted by User")
            If (MsgBoxResult = MsgBoxResult.Ok) OrElse (MsgBoxResult = MsgBoxResult.Yes) Then
                My.Settings.Save()
                e.Cancel = False
            Else
                e.Cancel = True
                Exit Sub
            End If
        End If

        If CurrentlyRecording Then
            ' The AppStarting cursor shows the user that the game end is being written.
            Me.Cursor = Cursors.AppStarting
            SQL.SaveEndGame()
            Me.Cursor = Cursors.Default
        End If

        If Connect.State = ConnectionState.Open Then
            Connect.Close()
            Connect.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Empties only the on-screen list; a log file saved earlier is not touched.
    ''' </summary>
    Private Sub btn_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clear.Click
        Me.lst_history.Items.Clear()
    End Sub


    ''' <summary>
    ''' Lets other code press a die as if the user had clicked it. The click handlers never read
    ''' sender or e, so passing Nothing is enough.
    ''' </summary>
    Public Sub BlackDoesDie1()
        Call Die1_Click(Nothing, Nothing)

    End Sub

    Public Sub BlackDoesDie2()
        Call Die2_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Handles the left die. Outside move selection a click means roll, through doDiceClick with
    ''' Left; during selection it tries to play this die's value, Die1.Tag, for the chosen checker.
    ''' </summary>
    Private Sub Die1_Click(sender As Object, e As EventArgs) Handles Die1.Click
        Dim SymPos As Integer = -1
        Dim EmptyPos As Integer = -1

        ' While a recorded game replays, user clicks are refused unless OverRuleDiceBan is set.
        If SessionIsRecording And OverRuleDiceBan = False Then
            MsgBox("The dice are disabled for the user while playing a recorded Game." & ControlChars.Lf _
                   & "If you wish to take over control, you have to press 'Stop'" & ControlChars.Lf _
                   & "after which you can continue the Game manually.", MsgBoxStyle.Information, "Backgammon says:")
            Exit Sub
        End If

        If Waiting4SelectDice2Play Then
            If DieClick_Allowed("Die1") Then
                ' ValidateMove fills SymPos and EmptyPos. EmptyPos is the target passed on to
                ' doActualMove. On a refusal, SymPos -99 means a checker on the bar must move
                ' first, and -98 means no checker was selected.
                If ValidateMove(Die1.Tag, SymPos, EmptyPos) Then
                    ' now place the red check make
                    pb_red_cross.Parent = Die1
                    pb_red_cross.Location = New Point(0, 0)
                    pb_red_cross.BringToFront()
                    pb_red_cross.Visible = True
                    ' process the move if validated
                    doActualMove(Die1.Tag, EmptyPos)
                Else
                    If SymPos = -99 Then
                        MsgBox("Invalid selection, you have a Checker blot on the bar, that must be played first!", MsgBoxStyle.Exclamation, "Backgammon says:")
                    ElseIf SymPos = -98 Then
                        MsgBox("Please select a Checker first", MsgBoxStyle.Exclamation, "Backgammon says")
                    Else
                        MsgBox("This is not a valid move", MsgBoxStyle.Exclamation, "Backgammon says:")
                    End If
                    ' When the dice match, as in a 4-4 roll, both handlers add to the same
                    ' AllowedDoubleCount. With different dice, only this die's own counter,
                    ' AllowedDie1Count, is set back to 1.
                    If Die1.Tag = Die2.Tag Then
                        AllowedDoubleCount += 1
                    Else
                        AllowedDie1Count = 1
                    End If
                End If
            End If
        Else
            doDiceClick("Left")
        End If

    End Sub

    ''' <summary>
    ''' Mirrors Die1_Click for the right die, using Die2.Tag, AllowedDie2Count and doDiceClick with
    ''' Right.
    ''' </summary>
    Private Sub Die2_Click(sender As Object, e As EventArgs) Handles Die2.Click
        Dim SymPos As Integer = -1
        Dim EmptyPos As Integer = -1

        If SessionIsRecording And OverRuleDiceBan = False Then
            MsgBox("The dice are disabled for the user while playing a recorded Game." & ControlChars.Lf _
                   & "If you wish to take over control, you have to press 'Stop'" & ControlChars.Lf _
                   & "after which you can continue the Game manually.", MsgBoxStyle.Information, "Backgammon says:")
            Exit Sub
        End If

        If Waiting4SelectDice2Play Then
            If DieClick_Allowed("Die2") Then
                If ValidateMove(Die2.Tag, SymPos, EmptyPos) Then
                    ' now place the red check make
                    pb_red_cross.Parent = Die2
                    pb_red_cross.Location = New Point(0, 0)
                    pb_red_cross.BringToFront()
                    pb_red_cross.Visible = True
                    doActualMove(Die2.Tag, EmptyPos)
                Else
                    If SymPos = -99 Then
                        MsgBox("Invalid selection, you have a Checker blot on the bar, that must be played first!", MsgBoxStyle.Exclamation, "Backgammon says:")
                    ElseIf SymPos = -98 Then
                        MsgBox("Please select a Checker first", MsgBoxStyle.Exclamation, "Backgammon says")
                    Else
                        MsgBox("This is not a valid move", MsgBoxStyle.Exclamation, "Backgammon says:")
                    End If
                    If Die1.Tag = Die2.Tag Then
                        AllowedDoubleCount += 1
                    Else
                        AllowedDie2Count = 1
                    End If
                End If
            End If
        Else
            doDiceClick("Right")
        End If

    End Sub

    ''' <summary>
    ''' Both radio handlers run when the choice switches, one for the button turning off and one for
    ''' the button turning on. Only the handler whose button ends up checked updates Opponent and
    ''' saves it.
    ''' </summary>
    Private Sub rb_man_to_man_CheckedChanged(sender As Object, e As EventArgs) Handles rb_man_to_man.CheckedChanged
        If FormIsStarting Then Exit Sub
        ' During a recorded replay the buttons are forced back to the mode stored in Opponent, so
        ' the user cannot change the recorded opponent type.
        If SessionIsRecording Then
            If Opponent = "Human Opponent" Then
                rb_man_to_man.Checked = True
            Else
                rb_vs_computer.Checked = True
            End If
        End If
        If rb_man_to_man.Checked Then
            pb_black.Visible = False
            pb_red.Visible = False
            Opponent = "Human Opponent"
            My.Settings.Opponent = Opponent
            My.Settings.Save()
        End If

    End Sub

    Private Sub rb_vs_computer_CheckedChanged(sender As Object, e As EventArgs) Handles rb_vs_computer.CheckedChanged
        If FormIsStarting Then Exit Sub
        If SessionIsRecording Then
            If Opponent = "Human Opponent" Then
                rb_man_to_man.Checked = True
            Else
                rb_vs_computer.Checked = True
            End If
        End If

        If rb_vs_computer.Checked Then
            pb_black.Visible = True
            pb_red.Visible = True
            Opponent = "Computer Opponent"
            My.Settings.Opponent = Opponent
            My.Settings.Save()
        End If

    End Sub

    ''' <summary>
    ''' Rolls the dice once Waiting4Dice is set and then stops itself. A tick that finds nothing to
    ''' wait for only disables the timer.
    ''' </summary>
    Private Sub Timer_Tick(sender As Object, e As EventArgs) Handles Timer.Tick
        Dim intRandomnumber As Integer

        If Not Waiting4Dice Then
            Timer.Enabled = False
            Exit Sub
        End If


        ' Each roll parks and hides the red marker that an earlier die click placed on a die.
        pb_red_cross.Parent = pb_park_vink
        pb_red_cross.Visible = False

        Select Case GameStage

            ' In the Initial stage only Die1 is rolled before BepalenVolgorde takes over.
            Case "Initial"
                Randomize()
                ' Rnd returns a value from 0 up to but not including 1, so 6 * Rnd() floored lies
                ' in 0..5, and adding 1 gives 1..6. For example, 0.7 gives floor(4.2) + 1 = 5. Tag
                ' keeps the number, and Image shows the matching face from the graphics form.
                intRandomnumber = CInt(Math.Floor(6 * Rnd())) + 1
                Select Case intRandomnumber
                    Case 1
                        Die1.Image = My.Forms.graphics.pb_dice_1.Image
                        Die1.Tag = 1
                    Case 2
                        Die1.Image = My.Forms.graphics.pb_dice_2.Image
                        Die1.Tag = 2
                    Case 3
                        Die1.Image = My.Forms.graphics.pb_dice_3.Image
                        Die1.Tag = 3
                    Case 4
                        Die1.Image = My.Forms.graphics.pb_dice_4.Image
                        Die1.Tag = 4
                    Case 5
                        Die1.Image = My.Forms.graphics.pb_dice_5.Image
                        Die1.Tag = 5
                    Case 6
                        Die1.Image = My.Forms.graphics.pb_dice_6.Image
                        Die1.Tag = 6
                End Select
                ' Disabling the timer and clearing Waiting4Dice before calling BepalenVolgorde
                ' means no later tick rolls again for this turn.
                Timer.Enabled = False
                Waiting4Dice = False
                BepalenVolgorde()
            Case "Running"
                ' The Running stage rolls both dice after a single Randomize call and then hands
                ' the pair to ProcessThisTurn.
                Randomize()
                intRandomnumber = CInt(Math.Floor(6 * Rnd())) + 1
                Select Case intRandomnumber
                    Case 1
                        Die1.Image = My.Forms.graphics.pb_dice_1.Image
                        Die1.Tag = 1
                    Case 2
                        Die1.Image = My.Forms.graphics.pb_dice_2.Image
                        Die1.Tag = 2
                    Case 3
                        Die1.Image = My.Forms.graphics.pb_dice_3.Image
                        Die1.Tag = 3
                    Case 4
                        Die1.Image = My.Forms.graphics.pb_dice_4.Image
                        Die1.Tag = 4
                    Case 5
                        Die1.Image = My.Forms.graphics.pb_dice_5.Image
                        Die1.Tag = 5
                    Case 6
                        Die1.Image = My.Forms.graphics.pb_dice_6.Image
                        Die1.Tag = 6
                End Select

                intRandomnumber = CInt(Math.Floor(6 * Rnd())) + 1
                Select Case intRandomnumber
                    Case 1
                        Die2.Image = My.Forms.graphics.pb_dice_1.Image
                        Die2.Tag = 1
                    Case 2
                        Die2.Image = My.Forms.graphics.pb_dice_2.Image
                        Die2.Tag = 2
                    Case 3
                        Die2.Image = My.Forms.graphics.pb_dice_3.Image
                        Die2.Tag = 3
                    Case 4
                        Die2.Image = My.Forms.graphics.pb_dice_4.Image
                        Die2.Tag = 4
                    Case 5
                        Die2.Image = My.Forms.graphics.pb_dice_5.Image
                        Die2.Tag = 5
                    Case 6
                        Die2.Image = My.Forms.graphics.pb_dice_6.Image
                        Die2.Tag = 6
                End Select
                Timer.Enabled = False
                Waiting4Dice = False
                ProcessThisTurn()

        End Select

    End Sub

    ''' <summary>
    ''' When the pointer enters a checker, SetSelectPawnToegestaanJN checks the hovered checker.
    ''' Leaving hides focuskader, and a hover repeats the check only while focuskader is hidden.
    ''' </summary>
    Private Sub Red1_MouseEnter(sender As Object, e As EventArgs) Handles Red1.MouseEnter
        SetSelectPawnToegestaanJN(sender)

    End Sub

    Private Sub Red1_MouseLeave(sender As Object, e As EventArgs) Handles Red1.MouseLeave
        focuskader.Visible = False

    End Sub

    ''' <summary>
    ''' These checkers pass their mouse-down to doStoneMouseDown with themselves as sender, so one
    ''' routine handles the press for all of them.
    ''' </summary>
    Private Sub Red1_MouseDown(sender As Object, e As MouseEventArgs) Handles Red1.MouseDown

        doStoneMouseDown(sender, e)

    End Sub

    Private Sub Red1_MouseHover(sender As Object, e As EventArgs) Handles Red1.MouseHover

        If Not focuskader.Visible Then
            SetSelectPawnToegestaanJN(sender)
        End If

    End Sub

    ''' <summary>
    ''' Red2 to Red4 repeat the Red1 wiring for their own checker.
    ''' </summary>
    Private Sub Red2_MouseEnter(sender As Object, e As EventArgs) Handles Red2.MouseEnter
        SetSelectPawnToegestaanJN(sender)

    End Sub

    Private Sub Red2_MouseLeave(sender As Object, e As EventArgs) Handles Red2.MouseLeave
        focuskader.Visible = False

    End Sub

    Private Sub Red2_MouseDown(sender As Object, e As MouseEventArgs) Handles Red2.MouseDown

        doStoneMouseDown(sender, e)

    End Sub

    Private Sub Red2_MouseHover(sender As Object, e As EventArgs) Handles Red2.MouseHover

        If Not focuskader.Visible Then
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Red3_MouseEnter(sender As Object, e As EventArgs) Handles Red3.MouseEnter
        SetSelectPawnToegestaanJN(sender)

    End Sub


    Private Sub Red3_MouseLeave(sender As Object, e As EventArgs) Handles Red3.MouseLeave
        focuskader.Visible = False

    End Sub

    Private Sub Red3_MouseDown(sender As Object, e As MouseEventArgs) Handles Red3.MouseDown

        doStoneMouseDown(sender, e)

    End Sub

    Private Sub Red3_MouseHover(sender As Object, e As EventArgs) Handles Red3.MouseHover

        If Not focuskader.Visible Then
            SetSelectPawnToegestaanJN(sender)
        End If

    End Sub

    Private Sub Red4_MouseEnter(sender As Object, e As EventArgs) Handles Red4.MouseEnter
        SetSelectPawnToegestaanJN(sender)

    End Sub

    Private Sub Red4_MouseLeave(sender As Object, e As EventArgs) Handles Red4.MouseLeave
        focuskader.Visible = False

    End Sub

    Private Sub Red4_MouseDown(sender As Object, e As MouseEventArgs) Handles Red4.MouseDown

        doStoneMouseDown(sender, e)

    End Sub

End Class 'Backgammon
End Namespace
