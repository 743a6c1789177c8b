' Holds the global state of a two-player backgammon board and the routines that put it into a
' known starting position. Thirty checkers live in Pawns and twenty-four board points live in
' Points, each point with an owner and a checker count. The matching PictureBox controls on the
' BackGammon form are moved between the two side boxes and the point slot controls so that they
' mirror those arrays. ResetBoard and ResetBoardTest both call ParkAllStones before placing
' checkers, because they then look up each checker inside its side box's Controls collection.
' initMinMax builds one MinMax record for each movable black checker after SetPawnCanMove has run.
' The remaining fields carry turn, dice, recording and save-game state that is shared across the
' program.
Imports System.Data.SQLite

Namespace Backgammon
Module Init
    ''' <summary>
    ''' Declared without a type, so it is an Object that holds a Boolean; FormIsStarting and
    ''' RecordingAllowed are declared the same way.
    ''' </summary>
    Public GameInSession = False
    Public Waiting4SelectDice2Play As Boolean

    Public CurrentPlayer As Integer = 0
    Public GameStage As String = "Initial"
    ''' <summary>
    ''' Thirty entries: indexes 0 to 14 are Red1 to Red15 and 15 to 29 are Black1 to Black15, as
    ''' InitPawns assigns them. MyPointIndex is -1 while a checker sits in its side box and 0 to 23
    ''' while it is on a point.
    ''' </summary>
    Public Pawns(29) As PawnRecord

    ''' <summary>
    ''' One entry per board point, 0 to 23. Value is the number of checkers on the point and Player
    ''' is its owner; ResetBoard sets Player to Nobody and Value to 0 for every point before placing
    ''' checkers.
    ''' </summary>
    Public Points(23) As PointRecord
    ''' <summary>
    ''' Two entries: ResetBoard makes entry 0 the red player and entry 1 the black player.
    ''' </summary>
    Public PlayerSequence(1) As PlayerRecord
    Public Waiting4Dice As Boolean = False
    Public Waiting4Selection As Boolean = False
    ''' <summary>
    ''' Holds a single element until something ReDims it.
    ''' </summary>
    Public SaveGameArray(0) As SavegamesRecord
    Public providerName As String = "System.Data.SQLite.EF6"
    ''' <summary>
    ''' TurnStatus and MinMax start as Nothing; initMinMax grows MinMax with ReDim Preserve.
    ''' </summary>
    Public TurnStatus() As TurnStatusRecord
    Public MinMax() As MinMaxRecord

    ''' <summary>
    ''' Name equals the checker's control name on the form, and PawnIndexbyName is called with these
    ''' names. MyLocation holds the name of the control the checker is parented to: a side box or a
    ''' point slot.
    ''' </summary>
    Public Structure PawnRecord
        Dim Name As String
        Dim Player As String
        Dim MyLocation As String
        Dim MyPointIndex As Integer
        Dim CanMove As Boolean
        Dim Selected4Move As Boolean
    End Structure

    Public Structure PointRecord
        Dim Value As Integer
        Dim Player As String
    End Structure
    ''' <summary>
    ''' FirstDiceThrow and both die values are -1 until a throw is stored; ResetBoard puts them back
    ''' to -1.
    ''' </summary>
    Public Structure PlayerRecord
        Dim FirstDiceThrow As Integer
        Dim MyColor As String
        Dim MyTypeOfPlayer As String
        Dim Dice1Value As Integer
        Dim Dice2Value As Integer
    End Structure
    Public Structure TurnStatusRecord
        Dim Player As String
        Dim DieValue As Integer
        Dim MoveCount As Integer
        Dim CheckerID As Integer
        Dim OldPosition As String
        Dim NewPosition As String
        Dim MoveHasbeenMade As Boolean
    End Structure

    ''' <summary>
    ''' Field names mirror module state: the three wait flags, GameStage, GameInSession,
    ''' CurrentPlayer and the three allowed-die counts. It also carries die display state, the info
    ''' text and a TurnStatus length.
    ''' </summary>
    Public Structure SavegamesRecord
        Dim ID As Integer
        Dim TIMESTAMP As String
        Dim WAIT4DICE As Boolean
        Dim WAIT4SELECT As Boolean
        Dim WAIT4SELECTDICE2PLAY As Boolean
        Dim GAMESTAGE As String
        Dim GAME_IN_SESSION As Boolean
        Dim CURRENT_PLAYER As Integer
        Dim ALLOWED_DIE1_COUNT As Integer
        Dim ALLOWED_DIE2_COUNT As Integer
        Dim ALLOWED_DBL_COUNT As Integer
        Dim DIE1_VALUE As Integer
        Dim DIE2_VALUE As Integer
        Dim DIE1_HAS_CROSS As Boolean
        Dim DIE2_HAS_CROSS As Boolean
        Dim DIE1_VISIBLE As Boolean
        Dim DIE2_VISIBLE As Boolean
        Dim TXT_INFO As String
        Dim TURNSTATUS_LENGTH As Integer
        Dim DESCRIPTION As String

    End Structure
    ''' <summary>
    ''' initMinMax fills only PawnID and the two die values, so every Level field is left at 0 by
    ''' that routine.
    ''' </summary>
    Public Structure MinMaxRecord
        Dim PawnID As Integer
        Dim Die1Value As Integer
        Dim Die2Value As Integer
        Dim Level1AValue As Integer
        Dim Level1BValue As Integer
        Dim Level1APointInx As Integer
        Dim Level1BPointInx As Integer
        Dim Level2AValue As Integer
        Dim Level2BValue As Integer
        Dim Level2APointInx As Integer
        Dim Level2BPointInx As Integer
    End Structure

    ''' <summary>
    ''' Relies on SetPawnCanMove refreshing every CanMove flag first. The index starts at -1, so the
    ''' first match resizes MinMax to one element; with three movable black checkers, MinMax ends
    ''' with indexes 0 to 2. When no black checker can move, no ReDim runs and MinMax keeps whatever
    ''' it held before.
    ''' </summary>
    Public Sub initMinMax()
        Dim index As Integer = -1
        SetPawnCanMove()
        For Each pawn In Pawns
            ' Black checkers are recognised by PlayerBlack appearing in the name, so Black1 to
            ' Black15 qualify. And does not short-circuit in VB, so both conditions are evaluated
            ' for every pawn.
            If pawn.CanMove And InStr(pawn.Name, PlayerBlack) <> 0 Then
                index += 1
                ReDim Preserve MinMax(index)
                MinMax(index).PawnID = PawnIndexbyName(pawn.Name)
                ' Every record gets the same die values, read from the Tag of the two die
                ' controls, so records differ only in PawnID.
                MinMax(index).Die1Value = BackGammon.Die1.Tag
                MinMax(index).Die2Value = BackGammon.Die2.Tag
            End If
        Next
    End Sub


    ''' <summary>
    ''' Works in two passes: first the form controls, then the Pawns records. Each control Red1 to
    ''' Red15 and Black1 to Black15 must exist on the form as a PictureBox; otherwise TryCast yields
    ''' Nothing and the following property assignment throws.
    ''' </summary>
    Public Sub InitPawns()
        Dim Pawn As PictureBox
        For i As Integer = 1 To 15
            Pawn = TryCast(BackGammon.Controls(PlayerRed & i.ToString), PictureBox)
            Pawn.Parent = BackGammon.pb_redbox
            Pawn.Visible = True
            ' (21, 7) is the same parking spot that ParkAllStones uses, so all fifteen checkers of
            ' a colour stack on one spot inside their box.
            Pawn.Location = New Point(21, 7)
            Pawn.Image = graphics.pb_red.Image
        Next
        For i As Integer = 1 To 15
            Pawn = TryCast(BackGammon.Controls(PlayerBlack & i.ToString), PictureBox)
            Pawn.Parent = BackGammon.pb_blackbox
            Pawn.Visible = True
            Pawn.Location = New Point(21, 7)
            Pawn.Image = graphics.pb_black.Image
        Next

        For i As Integer = 0 To 14
            Pawns(i).Name = PlayerRed & (i + 1).ToString
            Pawns(i).Player = PlayerRed
            Pawns(i).MyLocation = BackGammon.pb_redbox.Name
            Pawns(i).MyPointIndex = -1
            Pawns(i).Selected4Move = False
            Pawns(i).CanMove = False
        Next
        For i As Integer = 15 To 29
            ' i - 14 maps index 15 to Black1 and index 29 to Black15, matching the red pass, which
            ' maps index 0 to Red1.
            Pawns(i).Name = PlayerBlack & (i - 14).ToString
            Pawns(i).Player = PlayerBlack
            Pawns(i).MyLocation = BackGammon.pb_blackbox.Name
            Pawns(i).MyPointIndex = -1
            Pawns(i).Selected4Move = False
            Pawns(i).CanMove = False
        Next

    End Sub
    ''' <summary>
    ''' Clears only the selection flag; CanMove and each checker's location are left unchanged.
    ''' </summary>
    Public Sub UnselectAllCheckers()
        For i As Integer = 0 To 29
            Pawns(i).Selected4Move = False
        Next
    End Sub

    ''' <summary>
    ''' Builds the opening layout: 2 red checkers on point 0, 5 black on 5, 3 black on 7, 5 red on
    ''' 11, 5 black on 12, 3 red on 16, 5 red on 18 and 2 black on 23, giving fifteen of each
    ''' colour. Each checker is parented to a slot control named PointNN_0k, where k is its height
    ''' in the stack. Its Pawns record then gets that slot name and the point index, which keeps the
    ''' form and the arrays in step.
    ''' </summary>
    Public Sub ResetBoard()
        Dim house As PictureBox = Nothing
        Dim i As Integer = 0
        Dim pnt As PictureBox = Nothing
        For Each house In BackGammon.Controls.OfType(Of PictureBox)
            ' InStr returns 1 only when the name starts with "Point", so this picks out the point
            ' slot controls and clears any image drawn on them.
            If InStr(house.Name, "Point") = 1 Then
                house.Image = Nothing
            End If
        Next
        ' Must run before the placement below. Every checker is then looked up through pb_redbox
        ' or pb_blackbox Controls, and a checker still parented to a point would not be found
        ' there, leaving TryCast with Nothing.
        ParkAllStones()

        Waiting4SelectDice2Play = False
        Waiting4Dice = False
        Waiting4Selection = False
        BackGammon.pb_crown.Visible = False
        BackGammon.lst_history.Items.Clear()
        For i = 0 To 23
            Points(i).Player = Nobody
            Points(i).Value = 0
        Next
        ' Lets the form process pending messages after the checkers have been reparented into
        ' their boxes and before they are placed again.
        Application.DoEvents()
        ' Each block sets the point's count and owner first, then moves exactly that many checkers
        ' onto it, so Value always equals the number of slots filled.
        Points(0).Value = 2
        Points(0).Player = PlayerRed
        house = TryCast(BackGammon.pb_redbox.Controls.Item("Red1"), PictureBox)
        ' Point00_01 and Point00_02 are the first and second stack slots of point 0.
        BackGammon.Red1.Parent = BackGammon.Point00_01
        house.Location = New Point(0, 0)
        house.BringToFront()
        house.Visible = True
        Pawns(PawnIndexbyName("Red1")).MyLocation = BackGammon.Point00_01.Name
        Pawns(PawnIndexbyName("Red1")).MyPointIndex = 0

        house = TryCast(BackGammon.pb_redbox.Controls.Item("Red2"), PictureBox)
        BackGammon.Red2.Parent = BackGammon.Point00_02
        house.Location = New Point(0, 0)
        house.BringToFront()
        house.Visible = True
        Pawns(PawnIndexbyName("Red2")).MyLocation = BackGammon.Point00_02.Name
        Pawns(PawnIndexbyName("Red2")).MyPointIndex = 0

        Points(5).Value = 5
        Points(5).Player = PlayerBlack
        For i = 1 To 5
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point05_0" & i.ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 5
        Next

        Points(7).Value = 3
        Points(7).Player = PlayerBlack
        For i = 6 To 8
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point07_0" & (i - 5).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 7
        Next

        Points(11).Value = 5
        Points(11).Player = PlayerRed
        ' Offsets such as i - 2 turn checker numbers into slot numbers; for example, Red3 to Red7
        ' land in Point11_01 to Point11_05. The other loops use the same scheme with their own
        ' offsets.
        For i = 3 To 7
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point11_0" & (i - 2).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 11
        Next

        Points(12).Value = 5
        Points(12).Player = PlayerBlack
        For i = 9 To 13
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point12_0" & (i - 8).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 12
        Next

        Points(16).Value = 3
        Points(16).Player = PlayerRed
        For i = 8 To 10
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point16_0" & (i - 7).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 16
        Next

        Points(18).Value = 5
        Points(18).Player = PlayerRed
        For i = 11 To 15
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point18_0" & (i - 10).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 18
        Next

        Points(23).Value = 2
        Points(23).Player = PlayerBlack
        For i = 14 To 15
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point23_0" & (i - 13).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 23
        Next

        ' Red is always human. Black is a computer opponent only when rb_vs_computer is checked at
        ' the moment of the reset.
        For i = 0 To 1
            PlayerSequence(i).FirstDiceThrow = -1
            If i = 0 Then
                PlayerSequence(i).MyColor = PlayerRed
                PlayerSequence(i).MyTypeOfPlayer = HumanOpponent
            Else
                If BackGammon.rb_vs_computer.Checked Then
                    PlayerSequence(i).MyTypeOfPlayer = ComputerOpponent
                Else
                    PlayerSequence(i).MyTypeOfPlayer = HumanOpponent
                End If

                PlayerSequence(i).MyColor = PlayerBlack
            End If
            PlayerSequence(i).Dice1Value = -1
            PlayerSequence(i).Dice2Value = -1
        Next
        ' ParkAllStones set both box counts to 15; they become 00 here because every checker is
        ' now on a point.
        BackGammon.lbl_redbox_count.Text = "00"
        BackGammon.lbl_blackbox_count.Text = "00"
        SetSurplusLabels()
    End Sub
    ''' <summary>
    ''' Follows the same steps as ResetBoard but uses a different layout. All fifteen red checkers
    ''' are on points 19 to 22, with 5, 3, 5 and 2 checkers on 19, 20, 21 and 22, while black keeps
    ''' its opening layout. Unlike ResetBoard, it leaves pb_crown as it is, makes both players human
    ''' regardless of rb_vs_computer and does not call SetSurplusLabels.
    ''' </summary>
    Public Sub ResetBoardTest()
        Dim house As PictureBox = Nothing
        Dim i As Integer = 0
        Dim pnt As picturebox = Nothing
        For Each house In BackGammon.Controls.OfType(Of PictureBox)
            If InStr(house.Name, "Point") = 1 Then
                house.Image = Nothing
            End If
        Next
        ' Needed for the same reason as in ResetBoard: the placement below finds each checker
        ' inside its side box.
        ParkAllStones()

        Waiting4SelectDice2Play = False
        Waiting4Dice = False
        Waiting4Selection = False
        BackGammon.lst_history.Items.Clear()
        For i = 0 To 23
            Points(i).Player = Nobody
            Points(i).Value = 0
        Next
        Application.DoEvents()
        Points(22).Value = 2
        Points(22).Player = PlayerRed
        house = TryCast(BackGammon.pb_redbox.Controls.Item("Red1"), PictureBox)
        BackGammon.Red1.Parent = BackGammon.Point22_01
        house.Location = New Point(0, 0)
        house.BringToFront()
        house.Visible = True
        Pawns(PawnIndexbyName("Red1")).MyLocation = BackGammon.Point22_01.Name
        Pawns(PawnIndexbyName("Red1")).MyPointIndex = 22

        house = TryCast(BackGammon.pb_redbox.Controls.Item("Red2"), PictureBox)
        BackGammon.Red2.Parent = BackGammon.Point22_02
        house.Location = New Point(0, 0)
        house.BringToFront()
        house.Visible = True
        Pawns(PawnIndexbyName("Red2")).MyLocation = BackGammon.Point22_02.Name
        Pawns(PawnIndexbyName("Red2")).MyPointIndex = 22

        Points(5).Value = 5
        Points(5).Player = PlayerBlack
        For i = 1 To 5
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point05_0" & i.ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 5
        Next

        Points(7).Value = 3
        Points(7).Player = PlayerBlack
        For i = 6 To 8
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point07_0" & (i - 5).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 7
        Next

        ' Red3 to Red7 fill Point21_01 to Point21_05 through the i - 2 offset, the same mapping
        ' ResetBoard uses for point 11.
        Points(21).Value = 5
        Points(21).Player = PlayerRed
        For i = 3 To 7
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point21_0" & (i - 2).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 21
        Next

        Points(12).Value = 5
        Points(12).Player = PlayerBlack
        For i = 9 To 13
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point12_0" & (i - 8).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 12
        Next

        Points(20).Value = 3
        Points(20).Player = PlayerRed
        For i = 8 To 10
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point20_0" & (i - 7).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 20
        Next

        Points(19).Value = 5
        Points(19).Player = PlayerRed
        For i = 11 To 15
            house = TryCast(BackGammon.pb_redbox.Controls.Item(PlayerRed & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point19_0" & (i - 10).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerRed & i.ToString)).MyPointIndex = 19
        Next

        Points(23).Value = 2
        Points(23).Player = PlayerBlack
        For i = 14 To 15
            house = TryCast(BackGammon.pb_blackbox.Controls.Item(PlayerBlack & i.ToString), PictureBox)
            pnt = TryCast(BackGammon.Controls.Item("Point23_0" & (i - 13).ToString), PictureBox)
            house.Parent = pnt
            house.Location = New Point(0, 0)
            house.BringToFront()
            house.Visible = True
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyLocation = pnt.Name
            Pawns(PawnIndexbyName(PlayerBlack & i.ToString)).MyPointIndex = 23
        Next

        For i = 0 To 1
            PlayerSequence(i).FirstDiceThrow = -1
            If i = 0 Then
                PlayerSequence(i).MyColor = PlayerRed
            Else
                PlayerSequence(i).MyColor = PlayerBlack
            End If
            PlayerSequence(i).MyTypeOfPlayer = HumanOpponent
            PlayerSequence(i).Dice1Value = -1
            PlayerSequence(i).Dice2Value = -1
        Next
        BackGammon.lbl_redbox_count.Text = "00"
        BackGammon.lbl_blackbox_count.Text = "00"
    End Sub


    ''' <summary>
    ''' Returns every checker control to its side box at the shared parking spot (21, 7) and shows
    ''' 15 in both box counts. Only the form is changed: the Pawns and Points arrays are not updated
    ''' here, so a caller must set them afterwards, as ResetBoard and ResetBoardTest do.
    ''' </summary>
    Public Sub ParkAllStones()
        ' first remove any moves!
        BackGammon.pb_red_bear.Visible = False
        BackGammon.pb_black_bear.Visible = False

        ' Both blot counters go back to "00" and are hidden, since every checker is about to be
        ' back in its side box.
        BackGammon.lbl_blotbox_red.Text = "00"
        BackGammon.lbl_blotbox_red.Visible = False
        BackGammon.lbl_blotbox_black.Text = "00"
        BackGammon.lbl_blotbox_black.Visible = False

        ' now repark them
        BackGammon.Red1.Parent = BackGammon.pb_redbox
        BackGammon.Red1.Visible = True
        BackGammon.Red1.Location = New Point(21, 7)
        BackGammon.Red2.Parent = BackGammon.pb_redbox
        BackGammon.Red2.Visible = True
        BackGammon.Red2.Location = New Point(21, 7)
        BackGammon.Red3.Parent = BackGammon.pb_redbox
        BackGammon.Red3.Visible = True
        BackGammon.Red3.Location = New Point(21, 7)
        BackGammon.Red4.Parent = BackGammon.pb_redbox
        BackGammon.Red4.Visible = True
        BackGammon.Red4.Location = New Point(21, 7)
        BackGammon.Red5.Parent = BackGammon.pb_redbox
        BackGammon.Red5.Visible = True
        BackGammon.Red5.Location = New Point(21, 7)
        BackGammon.Red6.Parent = BackGammon.pb_redbox
        BackGammon.Red6.Visible = True
        BackGammon.Red6.Location = New Point(21, 7)
        BackGammon.Red7.Parent = BackGammon.pb_redbox
        BackGammon.Red7.Visible = True
        BackGammon.Red7.Location = New Point(21, 7)
        BackGammon.Red8.Parent = BackGammon.pb_redbox
        BackGammon.Red8.Visible = True
        BackGammon.Red8.Location = New Point(21, 7)
        BackGammon.Red9.Parent = BackGammon.pb_redbox
        BackGammon.Red9.Visible = True
        BackGammon.Red9.Location = New Point(21, 7)
        BackGammon.Red10.Parent = BackGammon.pb_redbox
        BackGammon.Red10.Visible = True
        BackGammon.Red10.Location = New Point(21, 7)
        BackGammon.Red11.Parent = BackGammon.pb_redbox
        BackGammon.Red11.Visible = True
        BackGammon.Red11.Location = New Point(21, 7)
        BackGammon.Red12.Parent = BackGammon.pb_redbox
        BackGammon.Red12.Visible = True
        BackGammon.Red12.Location = New Point(21, 7)
        BackGammon.Red13.Parent = BackGammon.pb_redbox
        BackGammon.Red13.Visible = True
        BackGammon.Red13.Location = New Point(21, 7)
        BackGammon.Red14.Parent = BackGammon.pb_redbox
        BackGammon.Red14.Visible = True
        BackGammon.Red14.Location = New Point(21, 7)
        BackGammon.Red15.Parent = BackGammon.pb_redbox
        BackGammon.Red15.Visible = True
        BackGammon.Red15.Location = New Point(21, 7)

        ' Black checkers are parked exactly like the red ones, each at the same point inside
        ' pb_blackbox.
        BackGammon.Black1.Parent = BackGammon.pb_blackbox
        BackGammon.Black1.Visible = True
        BackGammon.Black1.Location = New Point(21, 7)
        BackGammon.Black2.Parent = BackGammon.pb_blackbox
        BackGammon.Black2.Visible = True
        BackGammon.Black2.Location = New Point(21, 7)
        BackGammon.Black3.Parent = BackGammon.pb_blackbox
        BackGammon.Black3.Visible = True
        BackGammon.Black3.Location = New Point(21, 7)
        BackGammon.Black4.Parent = BackGammon.pb_blackbox
        BackGammon.Black4.Visible = True
        BackGammon.Black4.Location = New Point(21, 7)
        BackGammon.Black5.Parent = BackGammon.pb_blackbox
        BackGammon.Black5.Visible = True
        BackGammon.Black5.Location = New Point(21, 7)
        BackGammon.Black6.Parent = BackGammon.pb_blackbox
        BackGammon.Black6.Visible = True
        BackGammon.Black6.Location = New Point(21, 7)
        BackGammon.Black7.Parent = BackGammon.pb_blackbox
        BackGammon.Black7.Visible = True
        BackGammon.Black7.Location = New Point(21, 7)
        BackGammon.Black8.Parent = BackGammon.pb_blackbox
        BackGammon.Black8.Visible = True
        BackGammon.Black8.Location = New Point(21, 7)
        BackGammon.Black9.Parent = BackGammon.pb_blackbox
        BackGammon.Black9.Visible = True
        BackGammon.Black9.Location = New Point(21, 7)
        BackGammon.Black10.Parent = BackGammon.pb_blackbox
        BackGammon.Black10.Visible = True
        BackGammon.Black10.Location = New Point(21, 7)
        BackGammon.Black11.Parent = BackGammon.pb_blackbox
        BackGammon.Black11.Visible = True
        BackGammon.Black11.Location = New Point(21, 7)
        BackGammon.Black12.Parent = BackGammon.pb_blackbox
        BackGammon.Black12.Visible = True
        BackGammon.Black12.Location = New Point(21, 7)
        BackGammon.Black13.Parent = BackGammon.pb_blackbox
        BackGammon.Black13.Visible = True
        BackGammon.Black13.Location = New Point(21, 7)
        BackGammon.Black14.Parent = BackGammon.pb_blackbox
        BackGammon.Black14.Visible = True
        BackGammon.Black14.Location = New Point(21, 7)
        BackGammon.Black15.Parent = BackGammon.pb_blackbox
        BackGammon.Black15.Visible = True
        BackGammon.Black15.Location = New Point(21, 7)
        ' These counts match the thirty checkers just parked; callers that then move checkers onto
        ' points overwrite them.
        BackGammon.lbl_redbox_count.Text = "15"
        BackGammon.lbl_blackbox_count.Text = "15"
    End Sub
    ''' <summary>
    ''' Each starts at 0. SavegamesRecord and RecordedMovesRecord have fields with matching names
    ''' for these three counts.
    ''' </summary>
    Public AllowedDie1Count As Integer = 0
    Public AllowedDie2Count As Integer = 0
    Public AllowedDoubleCount As Integer = 0
    Public TakeBackAllowed As Boolean = False
    Public RedPlayerCanBearOf As Boolean = False
    Public BlackPlayerCanBearOf As Boolean = False
    Public ZetMetMuisToegestaan As Boolean = False
    Public DontGo2ActualMove As Boolean = False

    Public FormIsStarting = True
    ''' <summary>
    ''' These strings are the values stored in PlayerRecord.MyTypeOfPlayer.
    ''' </summary>
    Public Const HumanOpponent As String = "Human Opponent"
    Public Const ComputerOpponent As String = "Computer Opponent"
    ''' <summary>
    ''' Nobody and PlayerNone hold the same text, so a point owner set to Nobody also compares equal
    ''' to PlayerNone.
    ''' </summary>
    Public Const Nobody As String = "None"
    Public Const PlayerRed As String = "Red"
    Public Const PlayerBlack As String = "Black"
    Public Const PlayerNone As String = "None"
    Public Opponent As String = ""
    Public CancelWasPressed As Boolean = False

    Public Const DebugRun As Boolean = False
    Public SessionIsRecording As Boolean = False
    Public RecordingAllowed = True
    Public CurrentlyRecording As Boolean = False
    ''' <summary>
    ''' RecordingID, MoveNumber, MoveID and Recording_GME_ID all start at -1, while CurrentMove
    ''' starts at 0.
    ''' </summary>
    Public RecordingID As Integer = -1
    Public MoveNumber As Integer = -1
    Public MoveID As Integer = -1
    Public CurrentMove As Integer = 0
    Public Recording_GME_ID As Integer = -1
    Public PlaySpeed As Integer = 0
    Public RecordedMoves() As RecordedMovesRecord
    ''' <summary>
    ''' Carries the dice, the allowed die-use counts and the checker moved for one recorded step;
    ''' the count fields use the same names as the module fields above.
    ''' </summary>
    Structure RecordedMovesRecord
        Dim ID As Integer
        Dim Number As Integer
        Dim Die1 As Integer
        Dim Die2 As Integer
        Dim Die1_checked As Boolean
        Dim Die2_checked As Boolean
        Dim AllowedDoubleCount As Integer
        Dim AllowedDie1Count As Integer
        Dim AllowedDie2Count As Integer
        Dim Ogen As Integer
        Dim Player As String
        Dim PlayerID As Integer
        Dim Checker_ID As Integer
        Dim Source As String
        Dim Destination As Integer
        Dim Log_text As String
        Dim Txt_info As String
        Dim GME_ID As Integer
    End Structure
    Public OverRuleDiceBan As Boolean = False
    Public PlayerMoveNumber As Integer = 0
    Public Lastplayer As Integer = -1

    Public RecPlaypausePressed As Boolean = False

    ''' <summary>
    ''' Created when the module is first used, but not opened here. The data source names
    ''' Backgammon.db without a folder, so the file is resolved against the process's current
    ''' directory.
    ''' </summary>
    Public Connect As New SQLiteConnection("Data Source=Backgammon.db;version=3;")

    Public LogDir As String = ""

    Public DebugLogFile As String
    ''' <summary>
    ''' Starts at -1, the same starting value as the recording indexes above.
    ''' </summary>
    Public Index2Rollback2 As Integer = -1
End Module
End Namespace
