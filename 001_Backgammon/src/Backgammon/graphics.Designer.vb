Namespace Backgammon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class graphics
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(graphics))
        Me.pb_red = New System.Windows.Forms.PictureBox()
        Me.pb_black = New System.Windows.Forms.PictureBox()
        Me.lbl_pb_red = New System.Windows.Forms.Label()
        Me.lbl_pb_black = New System.Windows.Forms.Label()
        Me.dice_gif = New System.Windows.Forms.PictureBox()
        Me.lbl_dice_gif = New System.Windows.Forms.Label()
        Me.pb_dice_6 = New System.Windows.Forms.PictureBox()
        Me.pb_dice_5 = New System.Windows.Forms.PictureBox()
        Me.pb_dice_4 = New System.Windows.Forms.PictureBox()
        Me.pb_dice_3 = New System.Windows.Forms.PictureBox()
        Me.pb_dice_2 = New System.Windows.Forms.PictureBox()
        Me.pb_dice_1 = New System.Windows.Forms.PictureBox()
        Me.lbl_dice_numbers = New System.Windows.Forms.Label()
        Me.marble_red = New System.Windows.Forms.PictureBox()
        Me.marble_black = New System.Windows.Forms.PictureBox()
        Me.pb_direction_red = New System.Windows.Forms.PictureBox()
        Me.pb_direction_black = New System.Windows.Forms.PictureBox()
        Me.lbl_direction_red = New System.Windows.Forms.Label()
        Me.lbl_direction_black = New System.Windows.Forms.Label()
        Me.lbl_pb_undo_grey = New System.Windows.Forms.Label()
        Me.pb_undo_grey = New System.Windows.Forms.PictureBox()
        Me.lbl_pb_undo = New System.Windows.Forms.Label()
        Me.pb_undo = New System.Windows.Forms.PictureBox()
        Me.lbl_marble_red = New System.Windows.Forms.Label()
        Me.lbl_marble_black = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.vector_red = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.vector_black = New System.Windows.Forms.PictureBox()
        Me.pb_rec_pause_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_play_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_stop_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_back2start_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_move2end_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_record_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_rec_record_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_pause_live = New System.Windows.Forms.PictureBox()
        Me.pb_rec_play_live = New System.Windows.Forms.PictureBox()
        Me.pb_rec_stop_live = New System.Windows.Forms.PictureBox()
        Me.pb_rec_back2start_live = New System.Windows.Forms.PictureBox()
        Me.pb_rec_move2end_live = New System.Windows.Forms.PictureBox()
        Me.pb_new = New System.Windows.Forms.PictureBox()
        Me.pb_new_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_undo_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_1_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_6_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_5_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_4_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_3_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_2_gotfocus = New System.Windows.Forms.PictureBox()
        Me.pb_dice_1_gotfocus_t_m_6 = New System.Windows.Forms.Label()
        Me.pb_rec_pause_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_play_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_stop_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_back2start_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_move2end_disabled = New System.Windows.Forms.PictureBox()
        Me.pb_rec_record_live = New System.Windows.Forms.PictureBox()
        Me.grp_progression = New System.Windows.Forms.GroupBox()
        Me.lbl_pgr = New System.Windows.Forms.Label()
        Me.pgr_bar = New System.Windows.Forms.ProgressBar()
        CType(Me.pb_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dice_gif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.marble_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.marble_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_direction_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_direction_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_undo_grey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vector_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vector_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_pause_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_play_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_stop_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_back2start_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_move2end_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_record_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_record_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_pause_live, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_play_live, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_stop_live, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_back2start_live, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_move2end_live, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_new, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_new_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_undo_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_1_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_6_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_5_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_4_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_3_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_dice_2_gotfocus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_pause_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_play_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_stop_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_back2start_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_move2end_disabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_record_live, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_progression.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb_red
        '
        Me.pb_red.Image = CType(resources.GetObject("pb_red.Image"), System.Drawing.Image)
        Me.pb_red.Location = New System.Drawing.Point(12, 21)
        Me.pb_red.Name = "pb_red"
        Me.pb_red.Size = New System.Drawing.Size(49, 49)
        Me.pb_red.TabIndex = 0
        Me.pb_red.TabStop = False
        '
        'pb_black
        '
        Me.pb_black.Image = CType(resources.GetObject("pb_black.Image"), System.Drawing.Image)
        Me.pb_black.Location = New System.Drawing.Point(79, 21)
        Me.pb_black.Name = "pb_black"
        Me.pb_black.Size = New System.Drawing.Size(49, 49)
        Me.pb_black.TabIndex = 1
        Me.pb_black.TabStop = False
        '
        'lbl_pb_red
        '
        Me.lbl_pb_red.AutoSize = True
        Me.lbl_pb_red.Location = New System.Drawing.Point(12, 73)
        Me.lbl_pb_red.Name = "lbl_pb_red"
        Me.lbl_pb_red.Size = New System.Drawing.Size(40, 13)
        Me.lbl_pb_red.TabIndex = 2
        Me.lbl_pb_red.Text = "pb_red"
        '
        'lbl_pb_black
        '
        Me.lbl_pb_black.AutoSize = True
        Me.lbl_pb_black.Location = New System.Drawing.Point(79, 73)
        Me.lbl_pb_black.Name = "lbl_pb_black"
        Me.lbl_pb_black.Size = New System.Drawing.Size(51, 13)
        Me.lbl_pb_black.TabIndex = 3
        Me.lbl_pb_black.Text = "pb_black"
        '
        'dice_gif
        '
        Me.dice_gif.Image = CType(resources.GetObject("dice_gif.Image"), System.Drawing.Image)
        Me.dice_gif.Location = New System.Drawing.Point(157, 21)
        Me.dice_gif.Name = "dice_gif"
        Me.dice_gif.Size = New System.Drawing.Size(40, 40)
        Me.dice_gif.TabIndex = 4
        Me.dice_gif.TabStop = False
        '
        'lbl_dice_gif
        '
        Me.lbl_dice_gif.AutoSize = True
        Me.lbl_dice_gif.Location = New System.Drawing.Point(155, 70)
        Me.lbl_dice_gif.Name = "lbl_dice_gif"
        Me.lbl_dice_gif.Size = New System.Drawing.Size(44, 13)
        Me.lbl_dice_gif.TabIndex = 5
        Me.lbl_dice_gif.Text = "dice_gif"
        '
        'pb_dice_6
        '
        Me.pb_dice_6.Image = CType(resources.GetObject("pb_dice_6.Image"), System.Drawing.Image)
        Me.pb_dice_6.Location = New System.Drawing.Point(501, 21)
        Me.pb_dice_6.Name = "pb_dice_6"
        Me.pb_dice_6.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_6.TabIndex = 6
        Me.pb_dice_6.TabStop = False
        '
        'pb_dice_5
        '
        Me.pb_dice_5.Image = CType(resources.GetObject("pb_dice_5.Image"), System.Drawing.Image)
        Me.pb_dice_5.Location = New System.Drawing.Point(445, 21)
        Me.pb_dice_5.Name = "pb_dice_5"
        Me.pb_dice_5.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_5.TabIndex = 7
        Me.pb_dice_5.TabStop = False
        '
        'pb_dice_4
        '
        Me.pb_dice_4.Image = CType(resources.GetObject("pb_dice_4.Image"), System.Drawing.Image)
        Me.pb_dice_4.Location = New System.Drawing.Point(388, 21)
        Me.pb_dice_4.Name = "pb_dice_4"
        Me.pb_dice_4.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_4.TabIndex = 8
        Me.pb_dice_4.TabStop = False
        '
        'pb_dice_3
        '
        Me.pb_dice_3.Image = CType(resources.GetObject("pb_dice_3.Image"), System.Drawing.Image)
        Me.pb_dice_3.Location = New System.Drawing.Point(333, 21)
        Me.pb_dice_3.Name = "pb_dice_3"
        Me.pb_dice_3.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_3.TabIndex = 9
        Me.pb_dice_3.TabStop = False
        '
        'pb_dice_2
        '
        Me.pb_dice_2.Image = CType(resources.GetObject("pb_dice_2.Image"), System.Drawing.Image)
        Me.pb_dice_2.Location = New System.Drawing.Point(276, 21)
        Me.pb_dice_2.Name = "pb_dice_2"
        Me.pb_dice_2.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_2.TabIndex = 10
        Me.pb_dice_2.TabStop = False
        '
        'pb_dice_1
        '
        Me.pb_dice_1.Image = CType(resources.GetObject("pb_dice_1.Image"), System.Drawing.Image)
        Me.pb_dice_1.Location = New System.Drawing.Point(221, 21)
        Me.pb_dice_1.Name = "pb_dice_1"
        Me.pb_dice_1.Size = New System.Drawing.Size(40, 40)
        Me.pb_dice_1.TabIndex = 11
        Me.pb_dice_1.TabStop = False
        '
        'lbl_dice_numbers
        '
        Me.lbl_dice_numbers.AutoSize = True
        Me.lbl_dice_numbers.Location = New System.Drawing.Point(318, 64)
        Me.lbl_dice_numbers.Name = "lbl_dice_numbers"
        Me.lbl_dice_numbers.Size = New System.Drawing.Size(129, 13)
        Me.lbl_dice_numbers.TabIndex = 12
        Me.lbl_dice_numbers.Text = "pb_dice_1 t/m pb_dice_6"
        '
        'marble_red
        '
        Me.marble_red.Image = CType(resources.GetObject("marble_red.Image"), System.Drawing.Image)
        Me.marble_red.Location = New System.Drawing.Point(15, 110)
        Me.marble_red.Name = "marble_red"
        Me.marble_red.Size = New System.Drawing.Size(49, 49)
        Me.marble_red.TabIndex = 14
        Me.marble_red.TabStop = False
        '
        'marble_black
        '
        Me.marble_black.Image = CType(resources.GetObject("marble_black.Image"), System.Drawing.Image)
        Me.marble_black.Location = New System.Drawing.Point(79, 110)
        Me.marble_black.Name = "marble_black"
        Me.marble_black.Size = New System.Drawing.Size(49, 49)
        Me.marble_black.TabIndex = 15
        Me.marble_black.TabStop = False
        '
        'pb_direction_red
        '
        Me.pb_direction_red.Image = CType(resources.GetObject("pb_direction_red.Image"), System.Drawing.Image)
        Me.pb_direction_red.Location = New System.Drawing.Point(244, 177)
        Me.pb_direction_red.Name = "pb_direction_red"
        Me.pb_direction_red.Size = New System.Drawing.Size(40, 31)
        Me.pb_direction_red.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_direction_red.TabIndex = 16
        Me.pb_direction_red.TabStop = False
        '
        'pb_direction_black
        '
        Me.pb_direction_black.Image = CType(resources.GetObject("pb_direction_black.Image"), System.Drawing.Image)
        Me.pb_direction_black.Location = New System.Drawing.Point(333, 177)
        Me.pb_direction_black.Name = "pb_direction_black"
        Me.pb_direction_black.Size = New System.Drawing.Size(40, 31)
        Me.pb_direction_black.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_direction_black.TabIndex = 17
        Me.pb_direction_black.TabStop = False
        '
        'lbl_direction_red
        '
        Me.lbl_direction_red.AutoSize = True
        Me.lbl_direction_red.Location = New System.Drawing.Point(222, 213)
        Me.lbl_direction_red.Name = "lbl_direction_red"
        Me.lbl_direction_red.Size = New System.Drawing.Size(86, 13)
        Me.lbl_direction_red.TabIndex = 18
        Me.lbl_direction_red.Text = "pb_direction_red"
        '
        'lbl_direction_black
        '
        Me.lbl_direction_black.AutoSize = True
        Me.lbl_direction_black.Location = New System.Drawing.Point(318, 213)
        Me.lbl_direction_black.Name = "lbl_direction_black"
        Me.lbl_direction_black.Size = New System.Drawing.Size(97, 13)
        Me.lbl_direction_black.TabIndex = 19
        Me.lbl_direction_black.Text = "pb_direction_black"
        '
        'lbl_pb_undo_grey
        '
        Me.lbl_pb_undo_grey.AutoSize = True
        Me.lbl_pb_undo_grey.Location = New System.Drawing.Point(499, 213)
        Me.lbl_pb_undo_grey.Name = "lbl_pb_undo_grey"
        Me.lbl_pb_undo_grey.Size = New System.Drawing.Size(75, 13)
        Me.lbl_pb_undo_grey.TabIndex = 92
        Me.lbl_pb_undo_grey.Text = "pb_undo_grey"
        '
        'pb_undo_grey
        '
        Me.pb_undo_grey.Image = CType(resources.GetObject("pb_undo_grey.Image"), System.Drawing.Image)
        Me.pb_undo_grey.Location = New System.Drawing.Point(512, 189)
        Me.pb_undo_grey.Name = "pb_undo_grey"
        Me.pb_undo_grey.Size = New System.Drawing.Size(28, 23)
        Me.pb_undo_grey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_undo_grey.TabIndex = 91
        Me.pb_undo_grey.TabStop = False
        '
        'lbl_pb_undo
        '
        Me.lbl_pb_undo.AutoSize = True
        Me.lbl_pb_undo.Location = New System.Drawing.Point(440, 213)
        Me.lbl_pb_undo.Name = "lbl_pb_undo"
        Me.lbl_pb_undo.Size = New System.Drawing.Size(49, 13)
        Me.lbl_pb_undo.TabIndex = 90
        Me.lbl_pb_undo.Text = "pb_undo"
        '
        'pb_undo
        '
        Me.pb_undo.Image = CType(resources.GetObject("pb_undo.Image"), System.Drawing.Image)
        Me.pb_undo.Location = New System.Drawing.Point(453, 189)
        Me.pb_undo.Name = "pb_undo"
        Me.pb_undo.Size = New System.Drawing.Size(28, 23)
        Me.pb_undo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_undo.TabIndex = 89
        Me.pb_undo.TabStop = False
        '
        'lbl_marble_red
        '
        Me.lbl_marble_red.AutoSize = True
        Me.lbl_marble_red.Location = New System.Drawing.Point(15, 162)
        Me.lbl_marble_red.Name = "lbl_marble_red"
        Me.lbl_marble_red.Size = New System.Drawing.Size(59, 13)
        Me.lbl_marble_red.TabIndex = 93
        Me.lbl_marble_red.Text = "marble_red"
        '
        'lbl_marble_black
        '
        Me.lbl_marble_black.AutoSize = True
        Me.lbl_marble_black.Location = New System.Drawing.Point(79, 162)
        Me.lbl_marble_black.Name = "lbl_marble_black"
        Me.lbl_marble_black.Size = New System.Drawing.Size(70, 13)
        Me.lbl_marble_black.TabIndex = 94
        Me.lbl_marble_black.Text = "marble_black"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 262)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "vector_red"
        '
        'vector_red
        '
        Me.vector_red.Image = CType(resources.GetObject("vector_red.Image"), System.Drawing.Image)
        Me.vector_red.Location = New System.Drawing.Point(15, 198)
        Me.vector_red.Name = "vector_red"
        Me.vector_red.Size = New System.Drawing.Size(49, 49)
        Me.vector_red.TabIndex = 95
        Me.vector_red.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(111, 262)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "vector_black"
        '
        'vector_black
        '
        Me.vector_black.Image = CType(resources.GetObject("vector_black.Image"), System.Drawing.Image)
        Me.vector_black.Location = New System.Drawing.Point(114, 198)
        Me.vector_black.Name = "vector_black"
        Me.vector_black.Size = New System.Drawing.Size(49, 49)
        Me.vector_black.TabIndex = 97
        Me.vector_black.TabStop = False
        '
        'pb_rec_pause_gotfocus
        '
        Me.pb_rec_pause_gotfocus.Image = CType(resources.GetObject("pb_rec_pause_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_pause_gotfocus.Location = New System.Drawing.Point(225, 251)
        Me.pb_rec_pause_gotfocus.Name = "pb_rec_pause_gotfocus"
        Me.pb_rec_pause_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_pause_gotfocus.TabIndex = 100
        Me.pb_rec_pause_gotfocus.TabStop = False
        '
        'pb_rec_play_gotfocus
        '
        Me.pb_rec_play_gotfocus.Image = CType(resources.GetObject("pb_rec_play_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_play_gotfocus.Location = New System.Drawing.Point(254, 251)
        Me.pb_rec_play_gotfocus.Name = "pb_rec_play_gotfocus"
        Me.pb_rec_play_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_play_gotfocus.TabIndex = 101
        Me.pb_rec_play_gotfocus.TabStop = False
        '
        'pb_rec_stop_gotfocus
        '
        Me.pb_rec_stop_gotfocus.Image = CType(resources.GetObject("pb_rec_stop_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_stop_gotfocus.Location = New System.Drawing.Point(283, 251)
        Me.pb_rec_stop_gotfocus.Name = "pb_rec_stop_gotfocus"
        Me.pb_rec_stop_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_stop_gotfocus.TabIndex = 102
        Me.pb_rec_stop_gotfocus.TabStop = False
        '
        'pb_rec_back2start_gotfocus
        '
        Me.pb_rec_back2start_gotfocus.Image = CType(resources.GetObject("pb_rec_back2start_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_back2start_gotfocus.Location = New System.Drawing.Point(311, 251)
        Me.pb_rec_back2start_gotfocus.Name = "pb_rec_back2start_gotfocus"
        Me.pb_rec_back2start_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_back2start_gotfocus.TabIndex = 103
        Me.pb_rec_back2start_gotfocus.TabStop = False
        '
        'pb_rec_move2end_gotfocus
        '
        Me.pb_rec_move2end_gotfocus.Image = CType(resources.GetObject("pb_rec_move2end_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_move2end_gotfocus.Location = New System.Drawing.Point(339, 251)
        Me.pb_rec_move2end_gotfocus.Name = "pb_rec_move2end_gotfocus"
        Me.pb_rec_move2end_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_move2end_gotfocus.TabIndex = 104
        Me.pb_rec_move2end_gotfocus.TabStop = False
        '
        'pb_rec_record_gotfocus
        '
        Me.pb_rec_record_gotfocus.Image = CType(resources.GetObject("pb_rec_record_gotfocus.Image"), System.Drawing.Image)
        Me.pb_rec_record_gotfocus.Location = New System.Drawing.Point(367, 251)
        Me.pb_rec_record_gotfocus.Name = "pb_rec_record_gotfocus"
        Me.pb_rec_record_gotfocus.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_record_gotfocus.TabIndex = 105
        Me.pb_rec_record_gotfocus.TabStop = False
        '
        'pb_rec_record_disabled
        '
        Me.pb_rec_record_disabled.Image = CType(resources.GetObject("pb_rec_record_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_record_disabled.Location = New System.Drawing.Point(367, 356)
        Me.pb_rec_record_disabled.Name = "pb_rec_record_disabled"
        Me.pb_rec_record_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_record_disabled.TabIndex = 111
        Me.pb_rec_record_disabled.TabStop = False
        '
        'pb_rec_pause_live
        '
        Me.pb_rec_pause_live.Image = CType(resources.GetObject("pb_rec_pause_live.Image"), System.Drawing.Image)
        Me.pb_rec_pause_live.Location = New System.Drawing.Point(225, 311)
        Me.pb_rec_pause_live.Name = "pb_rec_pause_live"
        Me.pb_rec_pause_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_pause_live.TabIndex = 112
        Me.pb_rec_pause_live.TabStop = False
        '
        'pb_rec_play_live
        '
        Me.pb_rec_play_live.Image = CType(resources.GetObject("pb_rec_play_live.Image"), System.Drawing.Image)
        Me.pb_rec_play_live.Location = New System.Drawing.Point(253, 311)
        Me.pb_rec_play_live.Name = "pb_rec_play_live"
        Me.pb_rec_play_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_play_live.TabIndex = 113
        Me.pb_rec_play_live.TabStop = False
        '
        'pb_rec_stop_live
        '
        Me.pb_rec_stop_live.Image = CType(resources.GetObject("pb_rec_stop_live.Image"), System.Drawing.Image)
        Me.pb_rec_stop_live.Location = New System.Drawing.Point(282, 311)
        Me.pb_rec_stop_live.Name = "pb_rec_stop_live"
        Me.pb_rec_stop_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_stop_live.TabIndex = 114
        Me.pb_rec_stop_live.TabStop = False
        '
        'pb_rec_back2start_live
        '
        Me.pb_rec_back2start_live.Image = CType(resources.GetObject("pb_rec_back2start_live.Image"), System.Drawing.Image)
        Me.pb_rec_back2start_live.Location = New System.Drawing.Point(311, 311)
        Me.pb_rec_back2start_live.Name = "pb_rec_back2start_live"
        Me.pb_rec_back2start_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_back2start_live.TabIndex = 115
        Me.pb_rec_back2start_live.TabStop = False
        '
        'pb_rec_move2end_live
        '
        Me.pb_rec_move2end_live.Image = CType(resources.GetObject("pb_rec_move2end_live.Image"), System.Drawing.Image)
        Me.pb_rec_move2end_live.Location = New System.Drawing.Point(339, 311)
        Me.pb_rec_move2end_live.Name = "pb_rec_move2end_live"
        Me.pb_rec_move2end_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_move2end_live.TabIndex = 116
        Me.pb_rec_move2end_live.TabStop = False
        '
        'pb_new
        '
        Me.pb_new.Image = CType(resources.GetObject("pb_new.Image"), System.Drawing.Image)
        Me.pb_new.Location = New System.Drawing.Point(408, 251)
        Me.pb_new.Name = "pb_new"
        Me.pb_new.Size = New System.Drawing.Size(32, 33)
        Me.pb_new.TabIndex = 117
        Me.pb_new.TabStop = False
        '
        'pb_new_gotfocus
        '
        Me.pb_new_gotfocus.Image = CType(resources.GetObject("pb_new_gotfocus.Image"), System.Drawing.Image)
        Me.pb_new_gotfocus.Location = New System.Drawing.Point(453, 251)
        Me.pb_new_gotfocus.Name = "pb_new_gotfocus"
        Me.pb_new_gotfocus.Size = New System.Drawing.Size(32, 33)
        Me.pb_new_gotfocus.TabIndex = 118
        Me.pb_new_gotfocus.TabStop = False
        '
        'pb_undo_gotfocus
        '
        Me.pb_undo_gotfocus.Image = CType(resources.GetObject("pb_undo_gotfocus.Image"), System.Drawing.Image)
        Me.pb_undo_gotfocus.Location = New System.Drawing.Point(546, 252)
        Me.pb_undo_gotfocus.Name = "pb_undo_gotfocus"
        Me.pb_undo_gotfocus.Size = New System.Drawing.Size(28, 23)
        Me.pb_undo_gotfocus.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_undo_gotfocus.TabIndex = 119
        Me.pb_undo_gotfocus.TabStop = False
        '
        'pb_dice_1_gotfocus
        '
        Me.pb_dice_1_gotfocus.Image = CType(resources.GetObject("pb_dice_1_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_1_gotfocus.Location = New System.Drawing.Point(219, 87)
        Me.pb_dice_1_gotfocus.Name = "pb_dice_1_gotfocus"
        Me.pb_dice_1_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_1_gotfocus.TabIndex = 120
        Me.pb_dice_1_gotfocus.TabStop = False
        '
        'pb_dice_6_gotfocus
        '
        Me.pb_dice_6_gotfocus.Image = CType(resources.GetObject("pb_dice_6_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_6_gotfocus.Location = New System.Drawing.Point(501, 87)
        Me.pb_dice_6_gotfocus.Name = "pb_dice_6_gotfocus"
        Me.pb_dice_6_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_6_gotfocus.TabIndex = 121
        Me.pb_dice_6_gotfocus.TabStop = False
        '
        'pb_dice_5_gotfocus
        '
        Me.pb_dice_5_gotfocus.Image = CType(resources.GetObject("pb_dice_5_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_5_gotfocus.Location = New System.Drawing.Point(443, 87)
        Me.pb_dice_5_gotfocus.Name = "pb_dice_5_gotfocus"
        Me.pb_dice_5_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_5_gotfocus.TabIndex = 122
        Me.pb_dice_5_gotfocus.TabStop = False
        '
        'pb_dice_4_gotfocus
        '
        Me.pb_dice_4_gotfocus.Image = CType(resources.GetObject("pb_dice_4_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_4_gotfocus.Location = New System.Drawing.Point(388, 87)
        Me.pb_dice_4_gotfocus.Name = "pb_dice_4_gotfocus"
        Me.pb_dice_4_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_4_gotfocus.TabIndex = 123
        Me.pb_dice_4_gotfocus.TabStop = False
        '
        'pb_dice_3_gotfocus
        '
        Me.pb_dice_3_gotfocus.Image = CType(resources.GetObject("pb_dice_3_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_3_gotfocus.Location = New System.Drawing.Point(333, 87)
        Me.pb_dice_3_gotfocus.Name = "pb_dice_3_gotfocus"
        Me.pb_dice_3_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_3_gotfocus.TabIndex = 124
        Me.pb_dice_3_gotfocus.TabStop = False
        '
        'pb_dice_2_gotfocus
        '
        Me.pb_dice_2_gotfocus.Image = CType(resources.GetObject("pb_dice_2_gotfocus.Image"), System.Drawing.Image)
        Me.pb_dice_2_gotfocus.Location = New System.Drawing.Point(276, 87)
        Me.pb_dice_2_gotfocus.Name = "pb_dice_2_gotfocus"
        Me.pb_dice_2_gotfocus.Size = New System.Drawing.Size(42, 42)
        Me.pb_dice_2_gotfocus.TabIndex = 125
        Me.pb_dice_2_gotfocus.TabStop = False
        '
        'pb_dice_1_gotfocus_t_m_6
        '
        Me.pb_dice_1_gotfocus_t_m_6.AutoSize = True
        Me.pb_dice_1_gotfocus_t_m_6.Location = New System.Drawing.Point(296, 144)
        Me.pb_dice_1_gotfocus_t_m_6.Name = "pb_dice_1_gotfocus_t_m_6"
        Me.pb_dice_1_gotfocus_t_m_6.Size = New System.Drawing.Size(155, 13)
        Me.pb_dice_1_gotfocus_t_m_6.TabIndex = 126
        Me.pb_dice_1_gotfocus_t_m_6.Text = "lbl_pb_dice_1_gotfocus_t_m_6"
        '
        'pb_rec_pause_disabled
        '
        Me.pb_rec_pause_disabled.Image = CType(resources.GetObject("pb_rec_pause_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_pause_disabled.Location = New System.Drawing.Point(225, 356)
        Me.pb_rec_pause_disabled.Name = "pb_rec_pause_disabled"
        Me.pb_rec_pause_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_pause_disabled.TabIndex = 127
        Me.pb_rec_pause_disabled.TabStop = False
        '
        'pb_rec_play_disabled
        '
        Me.pb_rec_play_disabled.Image = CType(resources.GetObject("pb_rec_play_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_play_disabled.Location = New System.Drawing.Point(254, 356)
        Me.pb_rec_play_disabled.Name = "pb_rec_play_disabled"
        Me.pb_rec_play_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_play_disabled.TabIndex = 128
        Me.pb_rec_play_disabled.TabStop = False
        '
        'pb_rec_stop_disabled
        '
        Me.pb_rec_stop_disabled.Image = CType(resources.GetObject("pb_rec_stop_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_stop_disabled.Location = New System.Drawing.Point(282, 356)
        Me.pb_rec_stop_disabled.Name = "pb_rec_stop_disabled"
        Me.pb_rec_stop_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_stop_disabled.TabIndex = 129
        Me.pb_rec_stop_disabled.TabStop = False
        '
        'pb_rec_back2start_disabled
        '
        Me.pb_rec_back2start_disabled.Image = CType(resources.GetObject("pb_rec_back2start_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_back2start_disabled.Location = New System.Drawing.Point(310, 356)
        Me.pb_rec_back2start_disabled.Name = "pb_rec_back2start_disabled"
        Me.pb_rec_back2start_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_back2start_disabled.TabIndex = 130
        Me.pb_rec_back2start_disabled.TabStop = False
        '
        'pb_rec_move2end_disabled
        '
        Me.pb_rec_move2end_disabled.Image = CType(resources.GetObject("pb_rec_move2end_disabled.Image"), System.Drawing.Image)
        Me.pb_rec_move2end_disabled.Location = New System.Drawing.Point(338, 356)
        Me.pb_rec_move2end_disabled.Name = "pb_rec_move2end_disabled"
        Me.pb_rec_move2end_disabled.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_move2end_disabled.TabIndex = 131
        Me.pb_rec_move2end_disabled.TabStop = False
        '
        'pb_rec_record_live
        '
        Me.pb_rec_record_live.Image = CType(resources.GetObject("pb_rec_record_live.Image"), System.Drawing.Image)
        Me.pb_rec_record_live.Location = New System.Drawing.Point(367, 311)
        Me.pb_rec_record_live.Name = "pb_rec_record_live"
        Me.pb_rec_record_live.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_record_live.TabIndex = 132
        Me.pb_rec_record_live.TabStop = False
        '
        'grp_progression
        '
        Me.grp_progression.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.grp_progression.Controls.Add(Me.lbl_pgr)
        Me.grp_progression.Controls.Add(Me.pgr_bar)
        Me.grp_progression.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grp_progression.Location = New System.Drawing.Point(420, 311)
        Me.grp_progression.Name = "grp_progression"
        Me.grp_progression.Size = New System.Drawing.Size(217, 63)
        Me.grp_progression.TabIndex = 242
        Me.grp_progression.TabStop = False
        Me.grp_progression.Text = "Progression:"
        '
        'lbl_pgr
        '
        Me.lbl_pgr.AutoSize = True
        Me.lbl_pgr.Location = New System.Drawing.Point(11, 45)
        Me.lbl_pgr.Name = "lbl_pgr"
        Me.lbl_pgr.Size = New System.Drawing.Size(38, 13)
        Me.lbl_pgr.TabIndex = 1
        Me.lbl_pgr.Text = "lbl_pgr"
        '
        'pgr_bar
        '
        Me.pgr_bar.Location = New System.Drawing.Point(14, 16)
        Me.pgr_bar.MarqueeAnimationSpeed = 0
        Me.pgr_bar.Name = "pgr_bar"
        Me.pgr_bar.Size = New System.Drawing.Size(190, 19)
        Me.pgr_bar.TabIndex = 0
        '
        'graphics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(695, 401)
        Me.Controls.Add(Me.grp_progression)
        Me.Controls.Add(Me.pb_rec_record_live)
        Me.Controls.Add(Me.pb_rec_move2end_disabled)
        Me.Controls.Add(Me.pb_rec_back2start_disabled)
        Me.Controls.Add(Me.pb_rec_stop_disabled)
        Me.Controls.Add(Me.pb_rec_play_disabled)
        Me.Controls.Add(Me.pb_rec_pause_disabled)
        Me.Controls.Add(Me.pb_dice_1_gotfocus_t_m_6)
        Me.Controls.Add(Me.pb_dice_2_gotfocus)
        Me.Controls.Add(Me.pb_dice_3_gotfocus)
        Me.Controls.Add(Me.pb_dice_4_gotfocus)
        Me.Controls.Add(Me.pb_dice_5_gotfocus)
        Me.Controls.Add(Me.pb_dice_6_gotfocus)
        Me.Controls.Add(Me.pb_dice_1_gotfocus)
        Me.Controls.Add(Me.pb_undo_gotfocus)
        Me.Controls.Add(Me.pb_new_gotfocus)
        Me.Controls.Add(Me.pb_new)
        Me.Controls.Add(Me.pb_rec_move2end_live)
        Me.Controls.Add(Me.pb_rec_back2start_live)
        Me.Controls.Add(Me.pb_rec_stop_live)
        Me.Controls.Add(Me.pb_rec_play_live)
        Me.Controls.Add(Me.pb_rec_pause_live)
        Me.Controls.Add(Me.pb_rec_record_disabled)
        Me.Controls.Add(Me.pb_rec_record_gotfocus)
        Me.Controls.Add(Me.pb_rec_move2end_gotfocus)
        Me.Controls.Add(Me.pb_rec_back2start_gotfocus)
        Me.Controls.Add(Me.pb_rec_stop_gotfocus)
        Me.Controls.Add(Me.pb_rec_play_gotfocus)
        Me.Controls.Add(Me.pb_rec_pause_gotfocus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.vector_black)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.vector_red)
        Me.Controls.Add(Me.lbl_marble_black)
        Me.Controls.Add(Me.lbl_marble_red)
        Me.Controls.Add(Me.lbl_pb_undo_grey)
        Me.Controls.Add(Me.pb_undo_grey)
        Me.Controls.Add(Me.lbl_pb_undo)
        Me.Controls.Add(Me.pb_undo)
        Me.Controls.Add(Me.lbl_direction_black)
        Me.Controls.Add(Me.lbl_direction_red)
        Me.Controls.Add(Me.pb_direction_black)
        Me.Controls.Add(Me.pb_direction_red)
        Me.Controls.Add(Me.marble_black)
        Me.Controls.Add(Me.marble_red)
        Me.Controls.Add(Me.lbl_dice_numbers)
        Me.Controls.Add(Me.pb_dice_1)
        Me.Controls.Add(Me.pb_dice_2)
        Me.Controls.Add(Me.pb_dice_3)
        Me.Controls.Add(Me.pb_dice_4)
        Me.Controls.Add(Me.pb_dice_5)
        Me.Controls.Add(Me.pb_dice_6)
        Me.Controls.Add(Me.lbl_dice_gif)
        Me.Controls.Add(Me.dice_gif)
        Me.Controls.Add(Me.lbl_pb_black)
        Me.Controls.Add(Me.lbl_pb_red)
        Me.Controls.Add(Me.pb_black)
        Me.Controls.Add(Me.pb_red)
        Me.Name = "graphics"
        Me.Text = "graphics"
        CType(Me.pb_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dice_gif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.marble_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.marble_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_direction_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_direction_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_undo_grey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vector_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vector_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_pause_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_play_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_stop_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_back2start_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_move2end_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_record_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_record_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_pause_live, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_play_live, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_stop_live, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_back2start_live, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_move2end_live, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_new, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_new_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_undo_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_1_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_6_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_5_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_4_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_3_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_dice_2_gotfocus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_pause_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_play_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_stop_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_back2start_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_move2end_disabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_record_live, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_progression.ResumeLayout(False)
        Me.grp_progression.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pb_red As PictureBox
    Friend WithEvents pb_black As PictureBox
    Friend WithEvents lbl_pb_red As Label
    Friend WithEvents lbl_pb_black As Label
    Friend WithEvents dice_gif As PictureBox
    Friend WithEvents lbl_dice_gif As Label
    Friend WithEvents pb_dice_6 As PictureBox
    Friend WithEvents pb_dice_5 As PictureBox
    Friend WithEvents pb_dice_4 As PictureBox
    Friend WithEvents pb_dice_3 As PictureBox
    Friend WithEvents pb_dice_2 As PictureBox
    Friend WithEvents pb_dice_1 As PictureBox
    Friend WithEvents lbl_dice_numbers As Label
    Friend WithEvents marble_red As PictureBox
    Friend WithEvents marble_black As PictureBox
    Friend WithEvents pb_direction_red As PictureBox
    Friend WithEvents pb_direction_black As PictureBox
    Friend WithEvents lbl_direction_red As Label
    Friend WithEvents lbl_direction_black As Label
    Friend WithEvents lbl_pb_undo_grey As Label
    Friend WithEvents pb_undo_grey As PictureBox
    Friend WithEvents lbl_pb_undo As Label
    Friend WithEvents pb_undo As PictureBox
    Friend WithEvents lbl_marble_red As Label
    Friend WithEvents lbl_marble_black As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents vector_red As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents vector_black As PictureBox
    Friend WithEvents pb_rec_pause_gotfocus As PictureBox
    Friend WithEvents pb_rec_play_gotfocus As PictureBox
    Friend WithEvents pb_rec_stop_gotfocus As PictureBox
    Friend WithEvents pb_rec_back2start_gotfocus As PictureBox
    Friend WithEvents pb_rec_move2end_gotfocus As PictureBox
    Friend WithEvents pb_rec_record_gotfocus As PictureBox
    Friend WithEvents pb_rec_record_disabled As PictureBox
    Friend WithEvents pb_rec_pause_live As PictureBox
    Friend WithEvents pb_rec_play_live As PictureBox
    Friend WithEvents pb_rec_stop_live As PictureBox
    Friend WithEvents pb_rec_back2start_live As PictureBox
    Friend WithEvents pb_rec_move2end_live As PictureBox
    Friend WithEvents pb_new As PictureBox
    Friend WithEvents pb_new_gotfocus As PictureBox
    Friend WithEvents pb_undo_gotfocus As PictureBox
    Friend WithEvents pb_dice_1_gotfocus As PictureBox
    Friend WithEvents pb_dice_6_gotfocus As PictureBox
    Friend WithEvents pb_dice_5_gotfocus As PictureBox
    Friend WithEvents pb_dice_4_gotfocus As PictureBox
    Friend WithEvents pb_dice_3_gotfocus As PictureBox
    Friend WithEvents pb_dice_2_gotfocus As PictureBox
    Friend WithEvents pb_dice_1_gotfocus_t_m_6 As Label
    Friend WithEvents pb_rec_pause_disabled As PictureBox
    Friend WithEvents pb_rec_play_disabled As PictureBox
    Friend WithEvents pb_rec_stop_disabled As PictureBox
    Friend WithEvents pb_rec_back2start_disabled As PictureBox
    Friend WithEvents pb_rec_move2end_disabled As PictureBox
    Friend WithEvents pb_rec_record_live As PictureBox
    Friend WithEvents grp_progression As GroupBox
    Friend WithEvents lbl_pgr As Label
    Friend WithEvents pgr_bar As ProgressBar
End Class
End Namespace
