' Lets the user pick saved games in a list view and delete them from a SQLite database. On load,
' the form resets its buttons, fills the list through VulEdit_lv, and reports the row count in the
' status bar through Meld. Mouse actions on the list enable the restore button only while at least
' one row is selected. That button deletes each selected game by the id in its first column,
' refills the list, then runs a Vacuum. Both close buttons close the shared Connect connection
' first, but only cancel sets CancelWasPressed to True.
Namespace Backgammon
Public Class EditSaveGames

    '******************************************************************************
    ' Description:
    'Remove Saved Games or Recorded Game from Database
    '******************************************************************************
    Private Sub EditSaveGames_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.AppStarting

        InitControls()
        VulEdit_lv()

        ' The status text follows the row count: 0 rows gives the empty message, 1 row the
        ' singular prompt, and 2 or more the plural prompt.
        If lv.Items.Count = 0 Then
            Meld("There are no Saved Games in the database.")
        ElseIf lv.Items.Count = 1 Then
            Meld("Select Row to Remove Saved game")
        Else
            Meld("Select Row(s) to Remove Saved games")
        End If
        Cursor = Cursors.Default
    End Sub

    '******************************************************************************
    ' Description:
    'Init controls to their default setting
    '******************************************************************************
    Private Sub InitControls()
        btn_cancel.Enabled = True
        btn_exit.Enabled = True
        btn_restore.Enabled = false
        ' CancelWasPressed is shared state, so it is cleared here so that a True left from an
        ' earlier cancel is not read as this session's result.
        CancelWasPressed = False 'Reset CancelWasPressed Global
    End Sub
    '******************************************************************************
    ' Description:
    'Shows txt in the status bar
    '******************************************************************************
    Private Sub Meld(txt As String)
        lbl_status.Items.Item("status").Text = txt
        ' DoEvents lets the status label repaint while the deletion loop keeps the UI thread busy.
        Application.DoEvents()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        '******************************************************************************
        ' Description:
        'Close EditSaveGames
        '******************************************************************************

        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If

        ' Setting the flag separates this path from btn_exit, which leaves it False as set by
        ' InitControls.
        CancelWasPressed = True
        Close()
    End Sub

    Private Sub btn_exit_Click(sender As Object, e As EventArgs) Handles btn_exit.Click
        '******************************************************************************
        ' Description:
        'Close EditSaveGames
        '******************************************************************************

        If Connect.State = ConnectionState.Open Then
            Connect.Close()
        End If

        Close()
    End Sub

    Private Sub lv_MouseClick(sender As Object, e As MouseEventArgs) Handles lv.MouseClick
        '******************************************************************************
        ' Description:
        'DEActivate Restore button if NOTHING is selected in lv list
        '******************************************************************************
        If lv.SelectedItems.Count = 0 Then ' Kontroleer of er rows in listview gemark is
            ' MouseClick and MouseUp apply the same rule, so the button follows the selection
            ' after either mouse event.
            btn_restore.Enabled = False
            Exit Sub
        Else
            btn_restore.Enabled = True
        End If
    End Sub

    Private Sub lv_MouseUp(sender As Object, e As MouseEventArgs) Handles lv.MouseUp
            '******************************************************************************
            ' Description:
            'DEActivate Restore button if NOTHING is selected in lv list
            '******************************************************************************
            If lv.SelectedItems.Count = 0 Then
                btn_restore.Enabled = False
                Exit Sub
            Else
                btn_restore.Enabled = True
            End If
    End Sub

    Private Sub btn_restore_Click(sender As Object, e As EventArgs) Handles btn_restore.Click
        '******************************************************************************
        ' Description:
        'Remove selected Saved Games from Database
        '******************************************************************************
        Cursor = Cursors.AppStarting
        For Each lvItem As ListViewItem In lv.SelectedItems
            ' The first column holds the game id, and only a value that parses as Long continues.
            ' For example, "12" becomes 12, while "abc" reports a failure and skips to the next
            ' row.
            Dim idText = lvItem.SubItems(0).Text
            Dim gameId As Long
            If Not Long.TryParse(idText, gameId) Then
                Meld("Could not remove Save Game " & idText)
                Continue For
            End If
            Dim mySql As String = "PRAGMA foreign_keys = ON; delete from SaveGames where id =" & gameId.ToString()
            Meld("Removing Save Game " & idText)

            ' A False result replaces the "Removing" status with a failure message, and the loop
            ' still goes on to the next steps.
            If RemoveSaveGame(mySql) = False Then  ' Could Not write to database 
                Meld("Could not remove Save Game " & idText)
            End If

            ' The connection is closed and then reopened, so ExecuteSQL always starts from an open
            ' connection.
            If Connect.State = ConnectionState.Open Then
                Connect.Close()
            End If

            'Open Database Connection
            If Connect.State = ConnectionState.Closed Then
                Connect.Open()
            End If

            ' This second delete removes rows whose gme_id matches the same number, which covers
            ' records tied to the game by that column rather than by id.
            ExecuteSQL("PRAGMA foreign_keys = ON; delete from SaveGames where gme_id =" & gameId.ToString())

            If Connect.State = ConnectionState.Open Then
                Connect.Close()
            End If
        Next

        ' The list is refilled after all deletions, so the removed rows disappear from the view.
        VulEdit_lv()

        ' Any exception from the Vacuum is swallowed, so the status message and cursor reset below
        ' still run.
        Try
            RemoveSaveGame("Vacuum")
        Catch ex As Exception

        End Try

        If lv.Items.Count = 0 Then
            Meld("There are no more Saved Games in the database.")
        ElseIf lv.Items.Count = 1 Then
            Meld("Select Row to Remove Saved game")
        Else
            Meld("Select Row(s) to Remove Saved games")
        End If
        Cursor = Cursors.Default
    End Sub
End Class
End Namespace
