' A dialog saves the current game under a user-given description and the ID from GME_SEQ1_NEXTVAL.
' Saving runs in fixed order: a log record, then five write steps (meta data, turn, player,
' points, checkers), each showing its progress through Meld. If the meta data step fails, the save
' stops at once. Any later failure is recorded in HasFailure and ends in one call to doRollBack.
' Cancel and Exit both close the shared Connect if it is open, and only Cancel sets
' CancelWasPressed.
Namespace Backgammon
Public Class Savegame

    Private Sub Savegame_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitControls()
    End Sub

    ''' <summary>
    ''' Application.DoEvents lets the status text repaint between steps, because the whole save runs
    ''' on the UI thread inside the click handler.
    ''' </summary>
    Private Sub Meld(txt As String)
        lbl_status.Items("status").Text = txt
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' This runs on each Load, so reopening the form resets all three buttons and CancelWasPressed,
    ''' and fetches a new game ID.
    ''' </summary>
    Private Sub InitControls()
        btn_cancel.Enabled = True
        btn_exit.Enabled = True
        btn_save.Enabled = True
        CancelWasPressed = False
        txt_game_id.Text = GME_SEQ1_NEXTVAL()
        txt_description.Select()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        CancelWasPressed = True
        txt_description.Text = ""
        Me.Close()
    End Sub

    Private Sub btn_save_Click(sender As Object, e As EventArgs) Handles btn_save.Click
        ' An empty description is caught here, before any record is written.
        If Len(txt_description.Text) = 0 Then
            MsgBox("Please give this save game a description first.", MsgBoxStyle.Exclamation, "Backgammon says:")
            txt_description.Select()
        Else
            Me.Cursor = Cursors.AppStarting
            ' Cancel and Exit stay disabled while the steps run and are re-enabled when the save
            ' ends, or on an early exit.
            btn_cancel.Enabled = False
            btn_exit.Enabled = False
            Dim HasFailure As Boolean = False
            Meld("Step1: Save Meta Game Data")
            WriteLogRecord()
            ' On failure this step returns without calling doRollBack, unlike steps 2 to 5.
            If WriteToSaveGames() = True Then
                Meld("Step 1 complete")
            Else
                HasFailure = True
                Me.Cursor = Cursors.Default
                MsgBox("Could not save Meta Game Data")
                Meld("Cannot continue save without correctly Stored Meta Game data.")
                btn_cancel.Enabled = True
                btn_exit.Enabled = True
                Exit Sub
            End If
            Meld("Step2: Saving Turn Information")
            ' Steps 2 to 5 only set HasFailure and carry on, so several failures can each show
            ' their own message box before the single rollback.
            If WriteToTurnStatus() = True Then
                Meld("Step 2 complete")
            Else
                Me.Cursor = Cursors.Default
                HasFailure = True
                MsgBox("Could not save Turn Information")
                Meld("")
            End If
            Meld("Step3: Saving Player Information")
            If WritePlayer() = True Then
                Meld("Step 3 complete")
            Else
                Me.Cursor = Cursors.Default
                HasFailure = True
                MsgBox("Could not save Player Information")
                Meld("")
            End If
            Meld("Step4: Saving Points Information")
            If WritePoints() = True Then
                Meld("Step 4 complete")
            Else
                Me.Cursor = Cursors.Default
                HasFailure = True
                MsgBox("Could not save Points Information")
                Meld("")
            End If
            Meld("Step5: Saving Checker Information")
            If WriteCheckers() = True Then
                Meld("Step 5 complete")
            Else
                Me.Cursor = Cursors.Default
                HasFailure = True
                MsgBox("Could not save Checker Information")
                Meld("")
            End If
            If HasFailure = True Then
                Me.Cursor = Cursors.Default
                doRollBack()
                Meld("Game not saved. Press Exit to return to the game.")
            Else
                Meld("Game succesfully saved with ID " & txt_game_id.Text & ". Press Exit to return to the game.")
            End If
            ' A rolled-back save removed all it wrote, so it may be tried again.
            btn_save.Enabled = HasFailure
            btn_exit.Enabled = True
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Like Cancel, but it leaves CancelWasPressed unchanged.
    ''' </summary>
    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btn_exit.Click
        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If
        txt_description.Text = ""
        Me.Close()
    End Sub
End Class
End Namespace
