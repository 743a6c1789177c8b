Namespace Backgammon
Public Class Possibilities


    ''' <summary>
    ''' Hides the form and then closes it, with no changes made to any data.
    ''' </summary>
    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Hide()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the list view from scratch, one row per MinMax entry: pawn ID, its current point,
    ''' then point and value pairs for level 1A, 2A, 1B and 2B.
    ''' </summary>
    Private Sub Vul_possibilities()
        Dim On_pawn As ListViewItem
        With lv_pos
            .Items.Clear()
            For Each entry In MinMax
                On_pawn = New ListViewItem ' new entry point for list
                On_pawn.Text = entry.PawnID
                With On_pawn
                    ' MyPointIndex is shown plus one, so index 0 displays as "Point 1".
                    .SubItems.Add("Point " & Pawns(entry.PawnID).MyPointIndex + 1)
                    .SubItems.Add(entry.Level1APointInx)
                    .SubItems.Add(entry.Level1AValue)
                    .SubItems.Add(entry.Level2APointInx)
                    .SubItems.Add(entry.Level2AValue)
                    .SubItems.Add(entry.Level1BPointInx)
                    .SubItems.Add(entry.Level1BValue)
                    .SubItems.Add(entry.Level2BPointInx)
                    .SubItems.Add(entry.Level2BValue)
                End With
                .Items.Add(On_pawn)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The list is filled only on load, so it shows MinMax as it was when the form opened.
    ''' </summary>
    Private Sub Possibilities_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Vul_possibilities()
    End Sub

End Class
End Namespace
