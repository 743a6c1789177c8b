' Connects the checker picture boxes' mouse events, the fixed board buttons, the menu items and
' the record button to the game logic kept elsewhere in the form. Each checker forwards enter and
' hover to SetSelectPawnToegestaanJN, hides the focuskader frame on leave, and passes mouse-down
' to doStoneMouseDown. The undo button reverses the TurnStatus entry at Index2Rollback2. It moves
' the checker picture back to its earlier parent control and corrects the point, bar and box
' counts, the dice allowances and the pawn record. New game and record reset or switch the
' form-level flags (Waiting4Dice, Waiting4Selection, the recording flags) and then call
' SetRecordingButtons so the buttons match those flags.
Imports System.IO
Namespace Backgammon
Partial Public Class BackGammon
    Inherits System.Windows.Forms.Form

#Region "Pawns Mouse Movements"


    ''' <summary>
    ''' Hover re-runs the selection check only while the focus frame is hidden. When the frame is
    ''' already showing over a checker, a hover changes nothing.
    ''' </summary>
    Private Sub Red4_MouseHover(sender As Object, e As EventArgs) Handles Red4.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    ''' <summary>
    ''' Entering a checker runs the same check as hover. The sender is passed on, so one shared
    ''' routine serves every checker.
    ''' </summary>
    Private Sub Red5_MouseEnter(sender As Object, e As EventArgs) Handles Red5.MouseEnter

        SetSelectPawnToegestaanJN(sender)

    End Sub
    ''' <summary>
    ''' Hiding the frame on leave means the next hover or enter over any checker runs the selection
    ''' check again.
    ''' </summary>
    Private Sub Red5_MouseLeave(sender As Object, e As EventArgs) Handles Red5.MouseLeave

        focuskader.Visible = False

    End Sub
    ''' <summary>
    ''' Mouse-down passes the MouseEventArgs on as well, so the shared routine can read the button
    ''' and position.
    ''' </summary>
    Private Sub Red5_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red5.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' Same hover guard as the other checkers. It catches a pointer that rests on the checker after
    ''' the frame was hidden without a new MouseEnter.
    ''' </summary>
    Private Sub Red5_MouseHover(sender As Object, e As EventArgs) Handles Red5.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else

            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Red6_MouseEnter(sender As Object, e As EventArgs) Handles Red6.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red6_MouseLeave(sender As Object, e As EventArgs) Handles Red6.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red6_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red6.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red6_MouseHover(sender As Object, e As EventArgs) Handles Red6.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Red7_MouseEnter(sender As Object, e As EventArgs) Handles Red7.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red7_MouseLeave(sender As Object, e As EventArgs) Handles Red7.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red7_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red7.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red7_MouseHover(sender As Object, e As EventArgs) Handles Red7.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Red8_MouseEnter(sender As Object, e As EventArgs) Handles Red8.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red8_MouseLeave(sender As Object, e As EventArgs) Handles Red8.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red8_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red8.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red8_MouseHover(sender As Object, e As EventArgs) Handles Red8.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Red9_MouseEnter(sender As Object, e As EventArgs) Handles Red9.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red9_MouseLeave(sender As Object, e As EventArgs) Handles Red9.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red9_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red9.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red9_MouseHover(sender As Object, e As EventArgs) Handles Red9.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    ''' <summary>
    ''' Red10 through Red15 follow the same four-handler pattern as Red5; only the control in the
    ''' Handles clause changes.
    ''' </summary>
    Private Sub Red10_MouseEnter(sender As Object, e As EventArgs) Handles Red10.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red10_MouseLeave(sender As Object, e As EventArgs) Handles Red10.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red10_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red10.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red10_MouseHover(sender As Object, e As EventArgs) Handles Red10.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Red11_MouseEnter(sender As Object, e As EventArgs) Handles Red11.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red11_MouseLeave(sender As Object, e As EventArgs) Handles Red11.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red11_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red11.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red11_MouseHover(sender As Object, e As EventArgs) Handles Red11.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Red12_MouseEnter(sender As Object, e As EventArgs) Handles Red12.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red12_MouseLeave(sender As Object, e As EventArgs) Handles Red12.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red12_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red12.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red12_MouseHover(sender As Object, e As EventArgs) Handles Red12.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Red13_MouseEnter(sender As Object, e As EventArgs) Handles Red13.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red13_MouseLeave(sender As Object, e As EventArgs) Handles Red13.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red13_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red13.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red13_MouseHover(sender As Object, e As EventArgs) Handles Red13.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Red14_MouseEnter(sender As Object, e As EventArgs) Handles Red14.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red14_MouseLeave(sender As Object, e As EventArgs) Handles Red14.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red14_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red14.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red14_MouseHover(sender As Object, e As EventArgs) Handles Red14.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    ''' <summary>
    ''' Last red checker in this group; its handlers are identical to the ones above.
    ''' </summary>
    Private Sub Red15_MouseEnter(sender As Object, e As EventArgs) Handles Red15.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Red15_MouseLeave(sender As Object, e As EventArgs) Handles Red15.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Red15_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Red15.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Red15_MouseHover(sender As Object, e As EventArgs) Handles Red15.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

#End Region

#Region "Black Pawns"

    ''' <summary>
    ''' Black checkers use the same shared routines as the red ones, so selection rules for either
    ''' colour are decided inside SetSelectPawnToegestaanJN and doStoneMouseDown, not here.
    ''' </summary>
    Private Sub Black1_MouseEnter(sender As Object, e As EventArgs) Handles Black1.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black1_MouseLeave(sender As Object, e As EventArgs) Handles Black1.MouseLeave
        focuskader.Visible = False
    End Sub
    ''' <summary>
    ''' The MouseEventArgs is written without its namespace here; it is the same Windows Forms type
    ''' as in the red handlers.
    ''' </summary>
    Private Sub Black1_MouseDown(sender As Object, e As MouseEventArgs) Handles Black1.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    ''' <summary>
    ''' Hover again does nothing while the frame is visible, so repeated hover events do not repeat
    ''' the check.
    ''' </summary>
    Private Sub Black1_MouseHover(sender As Object, e As EventArgs) Handles Black1.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Black2_MouseEnter(sender As Object, e As EventArgs) Handles Black2.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black2_MouseLeave(sender As Object, e As EventArgs) Handles Black2.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black2_MouseDown(sender As Object, e As MouseEventArgs) Handles Black2.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black2_MouseHover(sender As Object, e As EventArgs) Handles Black2.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub


    Private Sub Black3_MouseEnter(sender As Object, e As EventArgs) Handles Black3.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black3_MouseLeave(sender As Object, e As EventArgs) Handles Black3.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black3_MouseDown(sender As Object, e As MouseEventArgs) Handles Black3.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black3_MouseHover(sender As Object, e As EventArgs) Handles Black3.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub


    Private Sub Black4_MouseEnter(sender As Object, e As EventArgs) Handles Black4.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black4_MouseLeave(sender As Object, e As EventArgs) Handles Black4.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black4_MouseDown(sender As Object, e As MouseEventArgs) Handles Black4.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black4_MouseHover(sender As Object, e As EventArgs) Handles Black4.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub


    Private Sub Black5_MouseEnter(sender As Object, e As EventArgs) Handles Black5.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black5_MouseLeave(sender As Object, e As EventArgs) Handles Black5.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black5_MouseDown(sender As Object, e As MouseEventArgs) Handles Black5.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black5_MouseHover(sender As Object, e As EventArgs) Handles Black5.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Black6_MouseEnter(sender As Object, e As EventArgs) Handles Black6.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black6_MouseLeave(sender As Object, e As EventArgs) Handles Black6.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black6_MouseDown(sender As Object, e As MouseEventArgs) Handles Black6.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black6_MouseHover(sender As Object, e As EventArgs) Handles Black6.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black7_MouseEnter(sender As Object, e As EventArgs) Handles Black7.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black7_MouseLeave(sender As Object, e As EventArgs) Handles Black7.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black7_MouseDown(sender As Object, e As MouseEventArgs) Handles Black7.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black7_MouseHover(sender As Object, e As EventArgs) Handles Black7.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black8_MouseEnter(sender As Object, e As EventArgs) Handles Black8.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black8_MouseLeave(sender As Object, e As EventArgs) Handles Black8.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black8_MouseDown(sender As Object, e As MouseEventArgs) Handles Black8.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black8_MouseHover(sender As Object, e As EventArgs) Handles Black8.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black9_MouseEnter(sender As Object, e As EventArgs) Handles Black9.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black9_MouseLeave(sender As Object, e As EventArgs) Handles Black9.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black9_MouseDown(sender As Object, e As MouseEventArgs) Handles Black9.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black9_MouseHover(sender As Object, e As EventArgs) Handles Black9.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black10_MouseEnter(sender As Object, e As EventArgs) Handles Black10.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black10_MouseLeave(sender As Object, e As EventArgs) Handles Black10.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black10_MouseDown(sender As Object, e As MouseEventArgs) Handles Black10.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black10_MouseHover(sender As Object, e As EventArgs) Handles Black10.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub

    Private Sub Black11_MouseEnter(sender As Object, e As EventArgs) Handles Black11.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black11_MouseLeave(sender As Object, e As EventArgs) Handles Black11.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black11_MouseDown(sender As Object, e As MouseEventArgs) Handles Black11.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black11_MouseHover(sender As Object, e As EventArgs) Handles Black11.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black12_MouseEnter(sender As Object, e As EventArgs) Handles Black12.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black12_MouseLeave(sender As Object, e As EventArgs) Handles Black12.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black12_MouseDown(sender As Object, e As MouseEventArgs) Handles Black12.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black12_MouseHover(sender As Object, e As EventArgs) Handles Black12.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black13_MouseEnter(sender As Object, e As EventArgs) Handles Black13.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black13_MouseLeave(sender As Object, e As EventArgs) Handles Black13.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black13_MouseDown(sender As Object, e As MouseEventArgs) Handles Black13.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black13_MouseHover(sender As Object, e As EventArgs) Handles Black13.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
    Private Sub Black14_MouseEnter(sender As Object, e As EventArgs) Handles Black14.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black14_MouseLeave(sender As Object, e As EventArgs) Handles Black14.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black14_MouseDown(sender As Object, e As MouseEventArgs) Handles Black14.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black14_MouseHover(sender As Object, e As EventArgs) Handles Black14.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub


    ''' <summary>
    ''' Black15 closes the black group with the identical enter, leave, down and hover wiring.
    ''' </summary>
    Private Sub Black15_MouseEnter(sender As Object, e As EventArgs) Handles Black15.MouseEnter
        SetSelectPawnToegestaanJN(sender)
    End Sub
    Private Sub Black15_MouseLeave(sender As Object, e As EventArgs) Handles Black15.MouseLeave
        focuskader.Visible = False
    End Sub
    Private Sub Black15_MouseDown(sender As Object, e As MouseEventArgs) Handles Black15.MouseDown
        doStoneMouseDown(sender, e)
    End Sub
    Private Sub Black15_MouseHover(sender As Object, e As EventArgs) Handles Black15.MouseHover
        If focuskader.Visible Then
            ' nothing todo
        Else
            SetSelectPawnToegestaanJN(sender)
        End If
    End Sub
#End Region

#Region "form fixed buttons"

    ''' <summary>
    ''' While shown, the green tick sits as a child of the selected checker's picture box, so its
    ''' parent identifies the pawn. Clicking it looks up that pawn's index by name, parks the tick,
    ''' clears the pawn's Selected4Move flag and sets Waiting4Selection so another checker can be
    ''' chosen.
    ''' </summary>
    Private Sub pb_groene_vink_Click(sender As Object, e As EventArgs) Handles pb_groene_vink.Click

        Dim mypawnindex As Integer

        ' The cast expects the tick's parent to be a PictureBox, which holds only while the tick
        ' is attached to a checker.
        Dim mypawn As PictureBox = CType(pb_groene_vink.Parent, PictureBox)
        mypawnindex = PawnIndexbyName(mypawn.Name)
        ' Reparenting to pb_park_vink detaches the tick from the checker before it is hidden, so
        ' it no longer moves with that checker.
        pb_groene_vink.Parent = pb_park_vink
        pb_groene_vink.Visible = False
        Pawns(mypawnindex).Selected4Move = False
        Waiting4Selection = True

    End Sub
    ''' <summary>
    ''' Both branches perform the same reset. The only differences are that a running game first
    ''' needs a Yes from the user, and that the no-game branch turns GameInSession on.
    ''' </summary>
    Private Sub pb_new_game_Click(sender As Object, e As EventArgs) Handles pb_new_game.Click

        If GameInSession Then

            ' On No the board and all flags stay exactly as they were.
            Dim ans = MsgBox("Realy stop current game and reset board?", vbYesNo + vbQuestion, "Game interrupted by user")

            If ans = vbYes Then
                ' Player index 0 throws first. Only Die1 is shown because a single die decides the
                ' playing order in the Initial stage.
                CurrentPlayer = 0
                GameStage = "Initial"
                ResetBoard()
                Die1.Visible = True
                Die2.Visible = False
                txt_info.Text = "Game in Session, player " & PlayerSequence(0).MyColor & " throw die to determine the playing order."
                ' The current-colour picture always shows the red image at a reset.
                pctCurrKleur.Image = graphics.pb_red.Image
                ' The next expected input is a die throw, not a checker selection.
                Waiting4Dice = True
                Waiting4Selection = False
                ' Recording is switched fully off and RecordingID set to -1, so
                ' SetRecordingButtons draws the buttons for the idle state.
                SessionIsRecording = False
                RecordingAllowed = False
                CurrentlyRecording = False
                RecordingID = -1
                SetRecordingButtons()
            End If
        Else
            ' With no game in session the board is reset without asking, and GameInSession is set.
            ' A new game while one is in session goes through the confirmation branch above.
            GameInSession = True
            GameStage = "Initial"
            CurrentPlayer = 0
            ResetBoard()
            Die1.Visible = True
            Die2.Visible = False
            txt_info.Text = "Game in Session, player " & PlayerSequence(0).MyColor & " throw die to determine the playing order."
            pctCurrKleur.Image = graphics.pb_red.Image
            Waiting4Dice = True
            Waiting4Selection = False
            SessionIsRecording = False
            RecordingAllowed = False
            CurrentlyRecording = False
            RecordingID = -1
            SetRecordingButtons()
        End If
    End Sub
    ''' <summary>
    ''' Undo works only while TakeBackAllowed is set, and reverses one move per click, starting at
    ''' TurnStatus(Index2Rollback2) and walking backwards.
    ''' </summary>
    Private Sub pb_undo_Click(sender As Object, e As EventArgs) Handles pb_undo.Click
        Dim myindex As Integer

        If TakeBackAllowed Then

            myindex = -1
            myindex = Index2Rollback2

            Dim oldPosition, newPosition As String
            Dim mycheckerId, mypointindex As Integer
            Dim Oldparent, Newparent, mypawn As PictureBox

            ' A stored move went from OldPosition to NewPosition. The checker now sits in the
            ' control named NewPosition (held in Oldparent) and goes back to the one named
            ' OldPosition (held in Newparent).
            oldPosition = TurnStatus(myindex).OldPosition
            newPosition = TurnStatus(myindex).NewPosition
            mycheckerId = TurnStatus(myindex).CheckerID
            ' The pawn's current point index is read before the pawn is updated further down; the
            ' point-count decrement needs this old value.
            mypointindex = Pawns(mycheckerId).MyPointIndex
            Oldparent = TryCast(Me.Controls(newPosition), PictureBox)
            Newparent = TryCast(Me.Controls(oldPosition), PictureBox)
            ' The checker picture is found by its name among the children of its current parent
            ' control.
            mypawn = TryCast(Oldparent.Controls(Pawns(mycheckerId).Name), PictureBox)

            ' log string
            Dim saida, saidb As String

            ' Builds readable names for the log. Box and bar controls get fixed words; any other
            ' name is a point whose characters 6 and 7 are parsed as a number. Because + binds
            ' tighter than &, characters "05" give "Point 6", not "Point 51".
            Select Case Oldparent.Name

                Case "pb_redbox", "pb_blackbox"
                    saida = "Checker Box"
                Case "pb_blotbox_red", "pb_blotbox_black"
                    saida = "Bar"
                Case Else
                    saida = "Point " & CInt(Mid(Oldparent.Name, 6, 2)) + 1
            End Select

            ' The destination of an undo is only ever labelled as the bar or a point; any name
            ' other than the two bar names is parsed as a point.
            Select Case Newparent.Name
                Case "pb_blotbox_red", "pb_blotbox_black"
                    saidb = "Bar"
                Case Else
                    saidb = "Point " & CInt(Mid(Newparent.Name, 6, 2)) + 1
            End Select

            Log(PlayerSequence(CurrentPlayer).MyColor & " took back move from " & saida & " to " & saidb)

            ' Marks the turn entry as no longer played.
            TurnStatus(myindex).MoveHasbeenMade = False

            ' Any tick left on a checker is parked and hidden, since the undone move deselects
            ' everything.
            pb_groene_vink.Parent = pb_park_vink
            pb_groene_vink.Visible = False

            ' The red cross's parent shows which die it marked as used. Parking it and setting
            ' that die's allowance back to 1 lets the die be played again. If the cross is on
            ' neither die, nothing changes.
            Select Case pb_red_cross.Parent.Name
                Case "Die1"
                    pb_red_cross.Parent = pb_park_vink
                    pb_red_cross.Visible = False
                    AllowedDie1Count = 1
                    pb_red_cross.Visible = False
                Case "Die2"
                    pb_red_cross.Parent = pb_park_vink
                    pb_red_cross.Visible = False
                    AllowedDie2Count = 1
            End Select

            ' Equal die tags mean a double, so one of the double's moves is given back as well.
            If Die1.Tag = Die2.Tag Then
                AllowedDoubleCount += 1
            End If

            ' dit is een takeback van een field dat een blot bevat

            If InStr(Oldparent.Name, "pb_blotbox") Then
                ' The checker currently sits in a bar box. Its count label drops by one and stays
                ' two digits wide, e.g. 3 becomes 2 and shows "02". At 0 the label is hidden.
                Select Case Oldparent.Name
                    Case "pb_blotbox_red"
                        ' aantal omlaag
                        Dim wert As Integer
                        ' CInt on the label text expects the label to hold a number.
                        wert = CInt(lbl_blotbox_red.Text) - 1
                        lbl_blotbox_red.Text = Strings.Right("0" & wert, 2)
                        If wert = 0 Then
                            lbl_blotbox_red.Visible = False
                        End If
                    Case "pb_blotbox_black"
                        ' aantal omlaag
                        Dim wert As Integer
                        wert = CInt(lbl_blotbox_black.Text) - 1
                        lbl_blotbox_black.Text = Strings.Right("0" & wert, 2)
                        If wert = 0 Then
                            lbl_blotbox_black.Visible = False
                        End If
                End Select

            Else

                ' Otherwise the checker sits in a bear-off box or on a point.
                Select Case Oldparent.Name

                    Case "pb_redbox"
                        ' redbox reduce
                        Dim wert As Integer
                        ' Box count goes down by one and stays two digits wide, e.g. "05" becomes
                        ' "04". The box label is not hidden at zero.
                        wert = CInt(lbl_redbox_count.Text) - 1
                        lbl_redbox_count.Text = Strings.Right("0" & wert, 2)

                    Case "pb_blackbox"
                        ' blackbox reduce
                        Dim wert As Integer
                        wert = CInt(lbl_blackbox_count.Text) - 1
                        lbl_blackbox_count.Text = Strings.Right("0" & wert, 2)

                    ' For a point, its Value drops by one at the old index. At 0 the point's
                    ' Player becomes "None", so the point counts as unowned again.
                    Case Else

                        ' it is a point

                        ' points reduce
                        Points(mypointindex).Value = Points(mypointindex).Value - 1
                        If Points(mypointindex).Value = 0 Then
                            Points(mypointindex).Player = "None"
                        End If
                End Select

            End If

            Dim newpointindex As Integer

            ' The index comes from characters 6 and 7 of the name, the same way the log text is
            ' built above; a move that entered from the bar goes back to the bar (-42).
            If InStr(Newparent.Name, "pb_blotbox") Then
                newpointindex = -42
            Else
                newpointindex = CInt(Mid(Newparent.Name, 6, 2))
            End If

            ' Hiding the checker while it is reparented avoids drawing it at a stale position.
            ' Location (0, 0) places it at the top-left of the new parent, and BringToFront draws
            ' it above anything else there.
            mypawn.Visible = False
            mypawn.Parent = Newparent
            mypawn.Location = New Point(0, 0)
            mypawn.Visible = True
            mypawn.BringToFront()

            ' update pawn
            Pawns(mycheckerId).MyPointIndex = newpointindex

            ' MyLocation holds the control name of the new parent, and MyPointIndex was set just
            ' before, so both describe the restored position. For the bar the index is -42.
            Pawns(mycheckerId).MyLocation = Newparent.Name

            ' point increment, or bar count increment

            If newpointindex = -42 Then
                ' The bar's count label name is derived from the box name, e.g. pb_blotbox_red
                ' becomes lbl_blotbox_red. The count rises by one, is shown two digits wide, and
                ' the label is made visible because it may have been hidden at zero.
                Dim barcount As Label = CType(Controls(Newparent.Name.Replace("pb_", "lbl_")), Label)
                barcount.Text = Strings.Right("0" & CInt(barcount.Text) + 1, 2)
                barcount.Visible = True
            Else
                ' Going back onto a point adds one checker and gives the point to the current
                ' player's colour.
                Points(newpointindex).Value = Points(newpointindex).Value + 1
                Points(newpointindex).Player = PlayerSequence(CurrentPlayer).MyColor
            End If

            ' Index2Rollback2 steps back one entry per undo. With index 1, entry 1 is undone and
            ' the index becomes 0. The next undo reverses entry 0 and then switches
            ' TakeBackAllowed off. SetTakebackImage refreshes the button in both cases.
            If Index2Rollback2 - 1 < 0 Then
                TakeBackAllowed = False
                SetTakebackImage()
            Else
                TakeBackAllowed = True
                SetTakebackImage()
                Index2Rollback2 -= 1
            End If

            ' Both flags send the player back to choosing a checker and a die. SetPawnCanMove and
            ' SetSurplusLabels then recompute movability and labels from the restored state.
            Waiting4Selection = True
            Waiting4SelectDice2Play = True

            SetPawnCanMove()
            SetSurplusLabels()
        End If
    End Sub

#End Region

#Region "Menu Item Functions"

    ''' <summary>
    ''' ShowDialog opens the About form modally, blocking the board until it closes.
    ''' </summary>
    Private Sub AboutBackgammonToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutBackgammonToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub ViewHelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewHelpToolStripMenuItem.Click
        ' Element 0 of the command-line arguments is the program path, so the help file is
        ' expected beside the executable.
        Dim HelpLocation As String = Path.GetDirectoryName(Environment.GetCommandLineArgs()(0)) & "\" & "Backgammon.chm"

        ' Help.ShowHelp opens the compiled help file with this form as its parent.
        Help.ShowHelp(Me, HelpLocation)
    End Sub

    ''' <summary>
    ''' Opens the saved-games editor modally.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        EditSaveGames.ShowDialog()
    End Sub

#End Region

#Region "mouse enter leave midden onderin"

    ''' <summary>
    ''' Swaps in the focus image while the pointer is over the new-game button.
    ''' </summary>
    Private Sub pb_new_game_MouseEnter(sender As Object, e As EventArgs) Handles pb_new_game.MouseEnter
        pb_new_game.Image = graphics.pb_new_gotfocus.Image
    End Sub

    Private Sub pb_new_game_MouseLeave(sender As Object, e As EventArgs) Handles pb_new_game.MouseLeave
        pb_new_game.Image = graphics.pb_new.Image
    End Sub

    ''' <summary>
    ''' The focus image is used only when a take-back is possible, so a greyed button stays grey on
    ''' hover.
    ''' </summary>
    Private Sub pb_undo_MouseEnter(sender As Object, e As EventArgs) Handles pb_undo.MouseEnter
        If TakeBackAllowed Then
            pb_undo.Image = graphics.pb_undo_gotfocus.Image
        End If

    End Sub

    ''' <summary>
    ''' Leaving restores the normal image, or the grey one when no take-back is allowed, keeping the
    ''' button in step with TakeBackAllowed.
    ''' </summary>
    Private Sub pb_undo_MouseLeave(sender As Object, e As EventArgs) Handles pb_undo.MouseLeave
        If TakeBackAllowed Then
            pb_undo.Image = graphics.pb_undo.Image
        Else
            pb_undo.Image = graphics.pb_undo_grey.Image
        End If

    End Sub

#End Region

#Region "Recording"

    ''' <summary>
    ''' Opens the recording loader modally.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        LoadRecording.ShowDialog()
    End Sub

    ''' <summary>
    ''' success starts as False and is read only after InitRecording, so if InitRecording does not
    ''' set it to True the start counts as failed.
    ''' </summary>
    Private Sub pb_rec_record_Click(sender As Object, e As EventArgs) Handles pb_rec_record.Click
        ' start a new recording

        Dim success As Boolean

        InitRecording(success)

        ' The cursor is set back to the default whatever InitRecording left it as.
        Cursor = Cursors.Default

        ' On failure both recording flags are cleared and the error is logged. On success
        ' CurrentlyRecording is set and RecordingAllowed cleared, so the record button cannot
        ' start a second recording. SessionIsRecording stays False in both cases.
        If success = False Then
            SessionIsRecording = False
            CurrentlyRecording = False
            SetRecordingButtons()
            Log("Unexpected error starting recording")
        Else
            SessionIsRecording = False
            CurrentlyRecording = True
            RecordingAllowed = False
            SetRecordingButtons()
        End If

    End Sub
    ''' <summary>
    ''' Shows the focus image for the record button while the pointer is over it.
    ''' </summary>
    Private Sub pb_rec_record_MouseEnter(sender As Object, e As EventArgs) Handles pb_rec_record.MouseEnter
        pb_rec_record.Image = graphics.pb_rec_record_gotfocus.Image
    End Sub

#End Region

End Class

End Namespace
