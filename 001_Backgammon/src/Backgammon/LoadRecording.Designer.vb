Namespace Backgammon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadRecording
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lv = New System.Windows.Forms.ListView()
        Me.Game_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimeStamp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Description = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_batch_list = New System.Windows.Forms.Label()
        Me.grp_load = New System.Windows.Forms.GroupBox()
        Me.btn_load = New System.Windows.Forms.Button()
        Me.btn_exit = New System.Windows.Forms.Button()
        Me.txt_description = New System.Windows.Forms.TextBox()
        Me.txt_date = New System.Windows.Forms.TextBox()
        Me.txt_game_id = New System.Windows.Forms.TextBox()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl_status = New System.Windows.Forms.StatusStrip()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grp_load.SuspendLayout
        Me.lbl_status.SuspendLayout
        Me.SuspendLayout
        '
        'lv
        '
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Game_ID, Me.TimeStamp, Me.Description})
        Me.lv.FullRowSelect = true
        Me.lv.Location = New System.Drawing.Point(32, 45)
        Me.lv.MultiSelect = false
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(486, 156)
        Me.lv.TabIndex = 0
        Me.lv.UseCompatibleStateImageBehavior = false
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'Game_ID
        '
        Me.Game_ID.Text = "Game ID"
        '
        'TimeStamp
        '
        Me.TimeStamp.Text = "Time Stamp"
        Me.TimeStamp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TimeStamp.Width = 120
        '
        'Description
        '
        Me.Description.Text = "Description"
        Me.Description.Width = 400
        '
        'lbl_batch_list
        '
        Me.lbl_batch_list.AutoSize = true
        Me.lbl_batch_list.Location = New System.Drawing.Point(29, 29)
        Me.lbl_batch_list.Name = "lbl_batch_list"
        Me.lbl_batch_list.Size = New System.Drawing.Size(180, 13)
        Me.lbl_batch_list.TabIndex = 6
        Me.lbl_batch_list.Text = "Recordings currently in Database:"
        '
        'grp_load
        '
        Me.grp_load.Controls.Add(Me.btn_load)
        Me.grp_load.Controls.Add(Me.btn_exit)
        Me.grp_load.Controls.Add(Me.txt_description)
        Me.grp_load.Controls.Add(Me.txt_date)
        Me.grp_load.Controls.Add(Me.txt_game_id)
        Me.grp_load.Location = New System.Drawing.Point(32, 216)
        Me.grp_load.Name = "grp_load"
        Me.grp_load.Size = New System.Drawing.Size(486, 91)
        Me.grp_load.TabIndex = 7
        Me.grp_load.TabStop = false
        Me.grp_load.Text = "Load Recording:"
        '
        'btn_load
        '
        Me.btn_load.Location = New System.Drawing.Point(6, 54)
        Me.btn_load.Name = "btn_load"
        Me.btn_load.Size = New System.Drawing.Size(161, 27)
        Me.btn_load.TabIndex = 90
        Me.btn_load.Text = "Load Recording"
        Me.btn_load.UseVisualStyleBackColor = true
        '
        'btn_exit
        '
        Me.btn_exit.Location = New System.Drawing.Point(392, 54)
        Me.btn_exit.Name = "btn_exit"
        Me.btn_exit.Size = New System.Drawing.Size(88, 27)
        Me.btn_exit.TabIndex = 89
        Me.btn_exit.Tag = ""
        Me.btn_exit.Text = "Exit"
        Me.btn_exit.UseVisualStyleBackColor = true
        '
        'txt_description
        '
        Me.txt_description.Location = New System.Drawing.Point(198, 28)
        Me.txt_description.Name = "txt_description"
        Me.txt_description.ReadOnly = true
        Me.txt_description.Size = New System.Drawing.Size(282, 20)
        Me.txt_description.TabIndex = 2
        '
        'txt_date
        '
        Me.txt_date.Location = New System.Drawing.Point(80, 28)
        Me.txt_date.Name = "txt_date"
        Me.txt_date.ReadOnly = true
        Me.txt_date.Size = New System.Drawing.Size(113, 20)
        Me.txt_date.TabIndex = 1
        Me.txt_date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_game_id
        '
        Me.txt_game_id.Location = New System.Drawing.Point(6, 28)
        Me.txt_game_id.Name = "txt_game_id"
        Me.txt_game_id.ReadOnly = true
        Me.txt_game_id.Size = New System.Drawing.Size(71, 20)
        Me.txt_game_id.TabIndex = 0
        Me.txt_game_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_cancel
        '
        Me.btn_cancel.Location = New System.Drawing.Point(430, 12)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(88, 27)
        Me.btn_cancel.TabIndex = 88
        Me.btn_cancel.Tag = ""
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = true
        '
        'lbl_status
        '
        Me.lbl_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        Me.lbl_status.Location = New System.Drawing.Point(0, 310)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(547, 22)
        Me.lbl_status.TabIndex = 89
        Me.lbl_status.Text = "StatusStrip1"
        '
        'status
        '
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(0, 17)
        '
        'LoadRecording
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(547, 332)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.grp_load)
        Me.Controls.Add(Me.lbl_batch_list)
        Me.Controls.Add(Me.lv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LoadRecording"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Load recorded Backgammon Game"
        Me.grp_load.ResumeLayout(false)
        Me.grp_load.PerformLayout
        Me.lbl_status.ResumeLayout(false)
        Me.lbl_status.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lv As System.Windows.Forms.ListView
    Friend WithEvents Game_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimeStamp As System.Windows.Forms.ColumnHeader
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl_batch_list As System.Windows.Forms.Label
    Friend WithEvents grp_load As System.Windows.Forms.GroupBox
    Friend WithEvents txt_game_id As System.Windows.Forms.TextBox
    Friend WithEvents txt_date As System.Windows.Forms.TextBox
    Friend WithEvents txt_description As System.Windows.Forms.TextBox
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents btn_exit As System.Windows.Forms.Button
    Friend WithEvents btn_load As System.Windows.Forms.Button
    Friend WithEvents lbl_status As System.Windows.Forms.StatusStrip
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
End Class
End Namespace
