Namespace Backgammon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Possibilities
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Possibilities))
        Me.lv_pos = New System.Windows.Forms.ListView()
        Me.Checker_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Location = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point1A_Inx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point1A_val = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point2A_Inx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point2A_val = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point1B_inx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point1B_val = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point2B_inx = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Point2B_val = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lv_pos
        '
        Me.lv_pos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Checker_ID, Me.Location, Me.Point1A_Inx, Me.Point1A_val, Me.Point2A_Inx, Me.Point2A_val, Me.Point1B_inx, Me.Point1B_val, Me.Point2B_inx, Me.Point2B_val})
        Me.lv_pos.FullRowSelect = True
        Me.lv_pos.Location = New System.Drawing.Point(82, 52)
        Me.lv_pos.MultiSelect = False
        Me.lv_pos.Name = "lv_pos"
        Me.lv_pos.Size = New System.Drawing.Size(636, 230)
        Me.lv_pos.TabIndex = 1
        Me.lv_pos.UseCompatibleStateImageBehavior = False
        Me.lv_pos.View = System.Windows.Forms.View.Details
        '
        'Checker_ID
        '
        Me.Checker_ID.Text = "Checker ID"
        Me.Checker_ID.Width = 81
        '
        'Location
        '
        Me.Location.Text = "Location"
        '
        'Point1A_Inx
        '
        Me.Point1A_Inx.Text = "1A Index"
        '
        'Point1A_val
        '
        Me.Point1A_val.Text = "1A Value"
        '
        'Point2A_Inx
        '
        Me.Point2A_Inx.Text = "2A Index"
        '
        'Point2A_val
        '
        Me.Point2A_val.Text = "2A Value"
        '
        'Point1B_inx
        '
        Me.Point1B_inx.Text = "1B Index"
        '
        'Point1B_val
        '
        Me.Point1B_val.Text = "1B Value"
        '
        'Point2B_inx
        '
        Me.Point2B_inx.Text = "2B  Index"
        '
        'Point2B_val
        '
        Me.Point2B_val.Text = "2B Value"
        '
        'btn_cancel
        '
        Me.btn_cancel.Image = CType(resources.GetObject("btn_cancel.Image"), System.Drawing.Image)
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(630, 299)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(88, 27)
        Me.btn_cancel.TabIndex = 89
        Me.btn_cancel.Tag = ""
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'Possibilities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 353)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.lv_pos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Possibilities"
        Me.Text = "Possibilities"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lv_pos As System.Windows.Forms.ListView
    Friend WithEvents Checker_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents Location As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point1A_Inx As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point1A_val As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point2A_Inx As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point2A_val As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point1B_inx As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point1B_val As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point2B_inx As System.Windows.Forms.ColumnHeader
    Friend WithEvents Point2B_val As System.Windows.Forms.ColumnHeader
    Friend WithEvents btn_cancel As Button
End Class
End Namespace
