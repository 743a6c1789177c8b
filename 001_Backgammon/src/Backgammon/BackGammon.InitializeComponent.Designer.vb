Namespace Backgammon
Partial Class BackGammon
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BackGammon))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutBackgammonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Point00_01 = New System.Windows.Forms.PictureBox()
        Me.Point00_05 = New System.Windows.Forms.PictureBox()
        Me.Point00_04 = New System.Windows.Forms.PictureBox()
        Me.Point00_03 = New System.Windows.Forms.PictureBox()
        Me.Point00_02 = New System.Windows.Forms.PictureBox()
        Me.Point23_04 = New System.Windows.Forms.PictureBox()
        Me.Point23_03 = New System.Windows.Forms.PictureBox()
        Me.Point23_02 = New System.Windows.Forms.PictureBox()
        Me.Point23_01 = New System.Windows.Forms.PictureBox()
        Me.Point23_05 = New System.Windows.Forms.PictureBox()
        Me.Point01_02 = New System.Windows.Forms.PictureBox()
        Me.Point01_03 = New System.Windows.Forms.PictureBox()
        Me.Point01_04 = New System.Windows.Forms.PictureBox()
        Me.Point01_05 = New System.Windows.Forms.PictureBox()
        Me.Point01_01 = New System.Windows.Forms.PictureBox()
        Me.Point02_02 = New System.Windows.Forms.PictureBox()
        Me.Point02_03 = New System.Windows.Forms.PictureBox()
        Me.Point02_04 = New System.Windows.Forms.PictureBox()
        Me.Point02_05 = New System.Windows.Forms.PictureBox()
        Me.Point02_01 = New System.Windows.Forms.PictureBox()
        Me.Point03_02 = New System.Windows.Forms.PictureBox()
        Me.Point03_03 = New System.Windows.Forms.PictureBox()
        Me.Point03_04 = New System.Windows.Forms.PictureBox()
        Me.Point03_05 = New System.Windows.Forms.PictureBox()
        Me.Point03_01 = New System.Windows.Forms.PictureBox()
        Me.Point04_02 = New System.Windows.Forms.PictureBox()
        Me.Point04_03 = New System.Windows.Forms.PictureBox()
        Me.Point04_04 = New System.Windows.Forms.PictureBox()
        Me.Point04_05 = New System.Windows.Forms.PictureBox()
        Me.Point04_01 = New System.Windows.Forms.PictureBox()
        Me.Point05_02 = New System.Windows.Forms.PictureBox()
        Me.Point05_03 = New System.Windows.Forms.PictureBox()
        Me.Point05_04 = New System.Windows.Forms.PictureBox()
        Me.Point05_05 = New System.Windows.Forms.PictureBox()
        Me.Point05_01 = New System.Windows.Forms.PictureBox()
        Me.Point11_02 = New System.Windows.Forms.PictureBox()
        Me.Point11_03 = New System.Windows.Forms.PictureBox()
        Me.Point11_04 = New System.Windows.Forms.PictureBox()
        Me.Point11_05 = New System.Windows.Forms.PictureBox()
        Me.Point11_01 = New System.Windows.Forms.PictureBox()
        Me.Point10_02 = New System.Windows.Forms.PictureBox()
        Me.Point10_03 = New System.Windows.Forms.PictureBox()
        Me.Point10_04 = New System.Windows.Forms.PictureBox()
        Me.Point10_05 = New System.Windows.Forms.PictureBox()
        Me.Point10_01 = New System.Windows.Forms.PictureBox()
        Me.Point09_02 = New System.Windows.Forms.PictureBox()
        Me.Point09_03 = New System.Windows.Forms.PictureBox()
        Me.Point09_04 = New System.Windows.Forms.PictureBox()
        Me.Point09_05 = New System.Windows.Forms.PictureBox()
        Me.Point09_01 = New System.Windows.Forms.PictureBox()
        Me.Point08_02 = New System.Windows.Forms.PictureBox()
        Me.Point08_03 = New System.Windows.Forms.PictureBox()
        Me.Point08_04 = New System.Windows.Forms.PictureBox()
        Me.Point08_05 = New System.Windows.Forms.PictureBox()
        Me.Point08_01 = New System.Windows.Forms.PictureBox()
        Me.Point07_02 = New System.Windows.Forms.PictureBox()
        Me.Point07_03 = New System.Windows.Forms.PictureBox()
        Me.Point07_04 = New System.Windows.Forms.PictureBox()
        Me.Point07_05 = New System.Windows.Forms.PictureBox()
        Me.Point07_01 = New System.Windows.Forms.PictureBox()
        Me.Point06_02 = New System.Windows.Forms.PictureBox()
        Me.Point06_03 = New System.Windows.Forms.PictureBox()
        Me.Point06_04 = New System.Windows.Forms.PictureBox()
        Me.Point06_05 = New System.Windows.Forms.PictureBox()
        Me.Point06_01 = New System.Windows.Forms.PictureBox()
        Me.Point12_04 = New System.Windows.Forms.PictureBox()
        Me.Point12_03 = New System.Windows.Forms.PictureBox()
        Me.Point12_02 = New System.Windows.Forms.PictureBox()
        Me.Point12_01 = New System.Windows.Forms.PictureBox()
        Me.Point12_05 = New System.Windows.Forms.PictureBox()
        Me.Point13_04 = New System.Windows.Forms.PictureBox()
        Me.Point13_03 = New System.Windows.Forms.PictureBox()
        Me.Point13_02 = New System.Windows.Forms.PictureBox()
        Me.Point13_01 = New System.Windows.Forms.PictureBox()
        Me.Point13_05 = New System.Windows.Forms.PictureBox()
        Me.Point14_04 = New System.Windows.Forms.PictureBox()
        Me.Point14_03 = New System.Windows.Forms.PictureBox()
        Me.Point14_02 = New System.Windows.Forms.PictureBox()
        Me.Point14_01 = New System.Windows.Forms.PictureBox()
        Me.Point14_05 = New System.Windows.Forms.PictureBox()
        Me.Point15_04 = New System.Windows.Forms.PictureBox()
        Me.Point15_03 = New System.Windows.Forms.PictureBox()
        Me.Point15_02 = New System.Windows.Forms.PictureBox()
        Me.Point15_01 = New System.Windows.Forms.PictureBox()
        Me.Point15_05 = New System.Windows.Forms.PictureBox()
        Me.Point16_04 = New System.Windows.Forms.PictureBox()
        Me.Point16_03 = New System.Windows.Forms.PictureBox()
        Me.Point16_02 = New System.Windows.Forms.PictureBox()
        Me.Point16_01 = New System.Windows.Forms.PictureBox()
        Me.Point16_05 = New System.Windows.Forms.PictureBox()
        Me.Point17_04 = New System.Windows.Forms.PictureBox()
        Me.Point17_03 = New System.Windows.Forms.PictureBox()
        Me.Point17_02 = New System.Windows.Forms.PictureBox()
        Me.Point17_01 = New System.Windows.Forms.PictureBox()
        Me.Point17_05 = New System.Windows.Forms.PictureBox()
        Me.Point18_04 = New System.Windows.Forms.PictureBox()
        Me.Point18_03 = New System.Windows.Forms.PictureBox()
        Me.Point18_02 = New System.Windows.Forms.PictureBox()
        Me.Point18_01 = New System.Windows.Forms.PictureBox()
        Me.Point18_05 = New System.Windows.Forms.PictureBox()
        Me.Point19_04 = New System.Windows.Forms.PictureBox()
        Me.Point19_03 = New System.Windows.Forms.PictureBox()
        Me.Point19_02 = New System.Windows.Forms.PictureBox()
        Me.Point19_01 = New System.Windows.Forms.PictureBox()
        Me.Point19_05 = New System.Windows.Forms.PictureBox()
        Me.Point20_04 = New System.Windows.Forms.PictureBox()
        Me.Point20_03 = New System.Windows.Forms.PictureBox()
        Me.Point20_02 = New System.Windows.Forms.PictureBox()
        Me.Point20_01 = New System.Windows.Forms.PictureBox()
        Me.Point20_05 = New System.Windows.Forms.PictureBox()
        Me.Point21_04 = New System.Windows.Forms.PictureBox()
        Me.Point21_03 = New System.Windows.Forms.PictureBox()
        Me.Point21_02 = New System.Windows.Forms.PictureBox()
        Me.Point21_01 = New System.Windows.Forms.PictureBox()
        Me.Point21_05 = New System.Windows.Forms.PictureBox()
        Me.Point22_04 = New System.Windows.Forms.PictureBox()
        Me.Point22_03 = New System.Windows.Forms.PictureBox()
        Me.Point22_02 = New System.Windows.Forms.PictureBox()
        Me.Point22_01 = New System.Windows.Forms.PictureBox()
        Me.Point22_05 = New System.Windows.Forms.PictureBox()
        Me.Red1 = New System.Windows.Forms.PictureBox()
        Me.Red15 = New System.Windows.Forms.PictureBox()
        Me.Red14 = New System.Windows.Forms.PictureBox()
        Me.Red13 = New System.Windows.Forms.PictureBox()
        Me.Red12 = New System.Windows.Forms.PictureBox()
        Me.Red11 = New System.Windows.Forms.PictureBox()
        Me.Red10 = New System.Windows.Forms.PictureBox()
        Me.Red9 = New System.Windows.Forms.PictureBox()
        Me.Red8 = New System.Windows.Forms.PictureBox()
        Me.Red7 = New System.Windows.Forms.PictureBox()
        Me.Red6 = New System.Windows.Forms.PictureBox()
        Me.Red5 = New System.Windows.Forms.PictureBox()
        Me.Red4 = New System.Windows.Forms.PictureBox()
        Me.Red3 = New System.Windows.Forms.PictureBox()
        Me.Red2 = New System.Windows.Forms.PictureBox()
        Me.Black1 = New System.Windows.Forms.PictureBox()
        Me.Black15 = New System.Windows.Forms.PictureBox()
        Me.Black14 = New System.Windows.Forms.PictureBox()
        Me.Black13 = New System.Windows.Forms.PictureBox()
        Me.Black12 = New System.Windows.Forms.PictureBox()
        Me.Black11 = New System.Windows.Forms.PictureBox()
        Me.Black10 = New System.Windows.Forms.PictureBox()
        Me.Black9 = New System.Windows.Forms.PictureBox()
        Me.Black8 = New System.Windows.Forms.PictureBox()
        Me.Black7 = New System.Windows.Forms.PictureBox()
        Me.Black6 = New System.Windows.Forms.PictureBox()
        Me.Black5 = New System.Windows.Forms.PictureBox()
        Me.Black4 = New System.Windows.Forms.PictureBox()
        Me.Black3 = New System.Windows.Forms.PictureBox()
        Me.Black2 = New System.Windows.Forms.PictureBox()
        Me.grp_directions = New System.Windows.Forms.GroupBox()
        Me.pb_crown = New System.Windows.Forms.PictureBox()
        Me.txt_info = New System.Windows.Forms.TextBox()
        Me.pctCurrKleur = New System.Windows.Forms.PictureBox()
        Me.Die1 = New System.Windows.Forms.PictureBox()
        Me.Die2 = New System.Windows.Forms.PictureBox()
        Me.grp_opponent = New System.Windows.Forms.GroupBox()
        Me.pb_red = New System.Windows.Forms.PictureBox()
        Me.pb_black = New System.Windows.Forms.PictureBox()
        Me.rb_vs_computer = New System.Windows.Forms.RadioButton()
        Me.rb_man_to_man = New System.Windows.Forms.RadioButton()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.lbl_8 = New System.Windows.Forms.Label()
        Me.lbl_7 = New System.Windows.Forms.Label()
        Me.lbl_6 = New System.Windows.Forms.Label()
        Me.lbl_5 = New System.Windows.Forms.Label()
        Me.lbl_4 = New System.Windows.Forms.Label()
        Me.lbl_3 = New System.Windows.Forms.Label()
        Me.lbl_2 = New System.Windows.Forms.Label()
        Me.lbl_10 = New System.Windows.Forms.Label()
        Me.lbl_9 = New System.Windows.Forms.Label()
        Me.lbl_23 = New System.Windows.Forms.Label()
        Me.lbl_22 = New System.Windows.Forms.Label()
        Me.lbl_21 = New System.Windows.Forms.Label()
        Me.lbl_20 = New System.Windows.Forms.Label()
        Me.lbl_19 = New System.Windows.Forms.Label()
        Me.lbl_18 = New System.Windows.Forms.Label()
        Me.lbl_17 = New System.Windows.Forms.Label()
        Me.lbl_16 = New System.Windows.Forms.Label()
        Me.lbl_15 = New System.Windows.Forms.Label()
        Me.lbl_14 = New System.Windows.Forms.Label()
        Me.lbl_13 = New System.Windows.Forms.Label()
        Me.lbl_12 = New System.Windows.Forms.Label()
        Me.lbl_11 = New System.Windows.Forms.Label()
        Me.lbl_24 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pb_direction_red = New System.Windows.Forms.PictureBox()
        Me.pb_direction_black = New System.Windows.Forms.PictureBox()
        Me.lst_history = New System.Windows.Forms.ListBox()
        Me.btn_clear = New System.Windows.Forms.Button()
        Me.pb_blackbox = New System.Windows.Forms.PictureBox()
        Me.pb_redbox = New System.Windows.Forms.PictureBox()
        Me.pb_red_bear = New System.Windows.Forms.PictureBox()
        Me.pb_black_bear = New System.Windows.Forms.PictureBox()
        Me.pb_undo = New System.Windows.Forms.PictureBox()
        Me.pb_new_game = New System.Windows.Forms.PictureBox()
        Me.pb_rec_record = New System.Windows.Forms.PictureBox()
        Me.pb_rec_stop = New System.Windows.Forms.PictureBox()
        Me.pb_rec_play = New System.Windows.Forms.PictureBox()
        Me.pb_rec_pause = New System.Windows.Forms.PictureBox()
        Me.pb_rec_back2start = New System.Windows.Forms.PictureBox()
        Me.pb_rec_move2end = New System.Windows.Forms.PictureBox()
        Me.cmb_play_speed = New System.Windows.Forms.ComboBox()
        Me.lbl_redbox_count = New System.Windows.Forms.Label()
        Me.lbl_blackbox_count = New System.Windows.Forms.Label()
        Me.pb_blotbox_red = New System.Windows.Forms.PictureBox()
        Me.pb_blotbox_black = New System.Windows.Forms.PictureBox()
        Me.lbl_blotbox_red = New System.Windows.Forms.Label()
        Me.lbl_blotbox_black = New System.Windows.Forms.Label()
        Me.status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_status = New System.Windows.Forms.StatusStrip()
        Me.PlayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Stop_timer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pb_groene_vink = New System.Windows.Forms.PictureBox()
        Me.pb_park_vink = New System.Windows.Forms.PictureBox()
        Me.focuskader = New System.Windows.Forms.PictureBox()
        Me.lbl_plus2 = New System.Windows.Forms.Label()
        Me.lbl_plus3 = New System.Windows.Forms.Label()
        Me.lbl_plus1 = New System.Windows.Forms.Label()
        Me.grp_progression = New System.Windows.Forms.GroupBox()
        Me.lbl_pgr = New System.Windows.Forms.Label()
        Me.pgr_bar = New System.Windows.Forms.ProgressBar()
        Me.pb_red_cross = New System.Windows.Forms.PictureBox()
        Me.Pause_stop_timer = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.Point00_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point00_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point00_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point00_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point00_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point23_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point23_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point23_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point23_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point23_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point01_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point01_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point01_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point01_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point01_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point02_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point02_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point02_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point02_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point02_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point03_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point03_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point03_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point03_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point03_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point04_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point04_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point04_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point04_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point04_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point05_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point05_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point05_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point05_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point05_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point11_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point11_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point11_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point11_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point11_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point10_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point10_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point10_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point10_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point10_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point09_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point09_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point09_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point09_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point09_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point08_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point08_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point08_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point08_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point08_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point07_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point07_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point07_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point07_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point07_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point06_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point06_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point06_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point06_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point06_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point12_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point12_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point12_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point12_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point12_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point13_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point13_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point13_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point13_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point13_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point14_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point14_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point14_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point14_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point14_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point15_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point15_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point15_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point15_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point15_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point16_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point16_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point16_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point16_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point16_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point17_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point17_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point17_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point17_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point17_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point18_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point18_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point18_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point18_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point18_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point19_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point19_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point19_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point19_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point19_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point20_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point20_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point20_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point20_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point20_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point21_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point21_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point21_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point21_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point21_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point22_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point22_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point22_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point22_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Point22_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Black2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_directions.SuspendLayout()
        CType(Me.pb_crown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctCurrKleur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Die1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Die2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_opponent.SuspendLayout()
        CType(Me.pb_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_direction_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_direction_black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_blackbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_redbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_red_bear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_black_bear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_new_game, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_record, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_stop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_play, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_pause, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_back2start, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_rec_move2end, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_blotbox_red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_blotbox_black, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lbl_status.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pb_groene_vink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_park_vink, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.focuskader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_progression.SuspendLayout()
        CType(Me.pb_red_cross, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'MenuStrip1
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(899, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        'FileToolStripMenuItem
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem5, Me.ToolStripMenuItem4, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        'ToolStripMenuItem1
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(252, 22)
        Me.ToolStripMenuItem1.Text = "Save Game Log"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(249, 6)
        'ToolStripMenuItem2
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(252, 22)
        Me.ToolStripMenuItem2.Text = "Save Current Game"
        'ToolStripMenuItem3
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(252, 22)
        Me.ToolStripMenuItem3.Text = "Load Previous Game"
        'ToolStripMenuItem5
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(252, 22)
        Me.ToolStripMenuItem5.Text = "Load Recorded Game"
        'ToolStripMenuItem4
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(252, 22)
        Me.ToolStripMenuItem4.Text = "Remove Saved or Recorded Game"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(249, 6)
        'ExitToolStripMenuItem
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(252, 22)
        Me.ExitToolStripMenuItem.Text = "&Exit"
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem, Me.ToolStripSeparator3, Me.AboutBackgammonToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        'ViewHelpToolStripMenuItem
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ViewHelpToolStripMenuItem.Text = "View &Help"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(181, 6)
        'AboutBackgammonToolStripMenuItem
        Me.AboutBackgammonToolStripMenuItem.Name = "AboutBackgammonToolStripMenuItem"
        Me.AboutBackgammonToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.AboutBackgammonToolStripMenuItem.Text = "&About Backgammon"
        'Point00_01
        Me.Point00_01.BackColor = System.Drawing.Color.Transparent
        Me.Point00_01.Location = New System.Drawing.Point(615, 514)
        Me.Point00_01.Name = "Point00_01"
        Me.Point00_01.Size = New System.Drawing.Size(49, 49)
        Me.Point00_01.TabIndex = 85
        Me.Point00_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point00_01, "Black Home Board")
        'Point00_05
        Me.Point00_05.BackColor = System.Drawing.Color.Transparent
        Me.Point00_05.Location = New System.Drawing.Point(615, 318)
        Me.Point00_05.Name = "Point00_05"
        Me.Point00_05.Size = New System.Drawing.Size(49, 49)
        Me.Point00_05.TabIndex = 86
        Me.Point00_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point00_05, "Black Home Board")
        'Point00_04
        Me.Point00_04.BackColor = System.Drawing.Color.Transparent
        Me.Point00_04.Location = New System.Drawing.Point(615, 367)
        Me.Point00_04.Name = "Point00_04"
        Me.Point00_04.Size = New System.Drawing.Size(49, 49)
        Me.Point00_04.TabIndex = 87
        Me.Point00_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point00_04, "Black Home Board")
        'Point00_03
        Me.Point00_03.BackColor = System.Drawing.Color.Transparent
        Me.Point00_03.Location = New System.Drawing.Point(615, 416)
        Me.Point00_03.Name = "Point00_03"
        Me.Point00_03.Size = New System.Drawing.Size(49, 49)
        Me.Point00_03.TabIndex = 88
        Me.Point00_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point00_03, "Black Home Board")
        'Point00_02
        Me.Point00_02.BackColor = System.Drawing.Color.Transparent
        Me.Point00_02.Location = New System.Drawing.Point(615, 465)
        Me.Point00_02.Name = "Point00_02"
        Me.Point00_02.Size = New System.Drawing.Size(49, 49)
        Me.Point00_02.TabIndex = 89
        Me.Point00_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point00_02, "Black Home Board")
        'Point23_04
        Me.Point23_04.BackColor = System.Drawing.Color.Transparent
        Me.Point23_04.Location = New System.Drawing.Point(615, 193)
        Me.Point23_04.Name = "Point23_04"
        Me.Point23_04.Size = New System.Drawing.Size(49, 49)
        Me.Point23_04.TabIndex = 94
        Me.Point23_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point23_04, "Red Home Board")
        'Point23_03
        Me.Point23_03.BackColor = System.Drawing.Color.Transparent
        Me.Point23_03.Location = New System.Drawing.Point(615, 144)
        Me.Point23_03.Name = "Point23_03"
        Me.Point23_03.Size = New System.Drawing.Size(49, 49)
        Me.Point23_03.TabIndex = 93
        Me.Point23_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point23_03, "Red Home Board")
        'Point23_02
        Me.Point23_02.BackColor = System.Drawing.Color.Transparent
        Me.Point23_02.Location = New System.Drawing.Point(615, 95)
        Me.Point23_02.Name = "Point23_02"
        Me.Point23_02.Size = New System.Drawing.Size(49, 49)
        Me.Point23_02.TabIndex = 92
        Me.Point23_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point23_02, "Red Home Board")
        'Point23_01
        Me.Point23_01.BackColor = System.Drawing.Color.Transparent
        Me.Point23_01.Location = New System.Drawing.Point(615, 46)
        Me.Point23_01.Name = "Point23_01"
        Me.Point23_01.Size = New System.Drawing.Size(49, 49)
        Me.Point23_01.TabIndex = 91
        Me.Point23_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point23_01, "Red Home Board")
        'Point23_05
        Me.Point23_05.BackColor = System.Drawing.Color.Transparent
        Me.Point23_05.Location = New System.Drawing.Point(615, 242)
        Me.Point23_05.Name = "Point23_05"
        Me.Point23_05.Size = New System.Drawing.Size(49, 49)
        Me.Point23_05.TabIndex = 90
        Me.Point23_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point23_05, "Red Home Board")
        'Point01_02
        Me.Point01_02.BackColor = System.Drawing.Color.Transparent
        Me.Point01_02.Location = New System.Drawing.Point(565, 465)
        Me.Point01_02.Name = "Point01_02"
        Me.Point01_02.Size = New System.Drawing.Size(49, 49)
        Me.Point01_02.TabIndex = 99
        Me.Point01_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point01_02, "Black Home Board")
        'Point01_03
        Me.Point01_03.BackColor = System.Drawing.Color.Transparent
        Me.Point01_03.Location = New System.Drawing.Point(565, 416)
        Me.Point01_03.Name = "Point01_03"
        Me.Point01_03.Size = New System.Drawing.Size(49, 49)
        Me.Point01_03.TabIndex = 98
        Me.Point01_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point01_03, "Black Home Board")
        'Point01_04
        Me.Point01_04.BackColor = System.Drawing.Color.Transparent
        Me.Point01_04.Location = New System.Drawing.Point(565, 367)
        Me.Point01_04.Name = "Point01_04"
        Me.Point01_04.Size = New System.Drawing.Size(49, 49)
        Me.Point01_04.TabIndex = 97
        Me.Point01_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point01_04, "Black Home Board")
        'Point01_05
        Me.Point01_05.BackColor = System.Drawing.Color.Transparent
        Me.Point01_05.Location = New System.Drawing.Point(565, 318)
        Me.Point01_05.Name = "Point01_05"
        Me.Point01_05.Size = New System.Drawing.Size(49, 49)
        Me.Point01_05.TabIndex = 96
        Me.Point01_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point01_05, "Black Home Board")
        'Point01_01
        Me.Point01_01.BackColor = System.Drawing.Color.Transparent
        Me.Point01_01.Location = New System.Drawing.Point(565, 514)
        Me.Point01_01.Name = "Point01_01"
        Me.Point01_01.Size = New System.Drawing.Size(49, 49)
        Me.Point01_01.TabIndex = 95
        Me.Point01_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point01_01, "Black Home Board")
        'Point02_02
        Me.Point02_02.BackColor = System.Drawing.Color.Transparent
        Me.Point02_02.Location = New System.Drawing.Point(515, 465)
        Me.Point02_02.Name = "Point02_02"
        Me.Point02_02.Size = New System.Drawing.Size(49, 49)
        Me.Point02_02.TabIndex = 104
        Me.Point02_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point02_02, "Black Home Board")
        'Point02_03
        Me.Point02_03.BackColor = System.Drawing.Color.Transparent
        Me.Point02_03.Location = New System.Drawing.Point(515, 416)
        Me.Point02_03.Name = "Point02_03"
        Me.Point02_03.Size = New System.Drawing.Size(49, 49)
        Me.Point02_03.TabIndex = 103
        Me.Point02_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point02_03, "Black Home Board")
        'Point02_04
        Me.Point02_04.BackColor = System.Drawing.Color.Transparent
        Me.Point02_04.Location = New System.Drawing.Point(515, 367)
        Me.Point02_04.Name = "Point02_04"
        Me.Point02_04.Size = New System.Drawing.Size(49, 49)
        Me.Point02_04.TabIndex = 102
        Me.Point02_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point02_04, "Black Home Board")
        'Point02_05
        Me.Point02_05.BackColor = System.Drawing.Color.Transparent
        Me.Point02_05.Location = New System.Drawing.Point(515, 318)
        Me.Point02_05.Name = "Point02_05"
        Me.Point02_05.Size = New System.Drawing.Size(49, 49)
        Me.Point02_05.TabIndex = 101
        Me.Point02_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point02_05, "Black Home Board")
        'Point02_01
        Me.Point02_01.BackColor = System.Drawing.Color.Transparent
        Me.Point02_01.Location = New System.Drawing.Point(515, 514)
        Me.Point02_01.Name = "Point02_01"
        Me.Point02_01.Size = New System.Drawing.Size(49, 49)
        Me.Point02_01.TabIndex = 100
        Me.Point02_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point02_01, "Black Home Board")
        'Point03_02
        Me.Point03_02.BackColor = System.Drawing.Color.Transparent
        Me.Point03_02.Location = New System.Drawing.Point(465, 465)
        Me.Point03_02.Name = "Point03_02"
        Me.Point03_02.Size = New System.Drawing.Size(49, 49)
        Me.Point03_02.TabIndex = 109
        Me.Point03_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point03_02, "Black Home Board")
        'Point03_03
        Me.Point03_03.BackColor = System.Drawing.Color.Transparent
        Me.Point03_03.Location = New System.Drawing.Point(465, 416)
        Me.Point03_03.Name = "Point03_03"
        Me.Point03_03.Size = New System.Drawing.Size(49, 49)
        Me.Point03_03.TabIndex = 108
        Me.Point03_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point03_03, "Black Home Board")
        'Point03_04
        Me.Point03_04.BackColor = System.Drawing.Color.Transparent
        Me.Point03_04.Location = New System.Drawing.Point(465, 367)
        Me.Point03_04.Name = "Point03_04"
        Me.Point03_04.Size = New System.Drawing.Size(49, 49)
        Me.Point03_04.TabIndex = 107
        Me.Point03_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point03_04, "Black Home Board")
        'Point03_05
        Me.Point03_05.BackColor = System.Drawing.Color.Transparent
        Me.Point03_05.Location = New System.Drawing.Point(465, 318)
        Me.Point03_05.Name = "Point03_05"
        Me.Point03_05.Size = New System.Drawing.Size(49, 49)
        Me.Point03_05.TabIndex = 106
        Me.Point03_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point03_05, "Black Home Board")
        'Point03_01
        Me.Point03_01.BackColor = System.Drawing.Color.Transparent
        Me.Point03_01.Location = New System.Drawing.Point(465, 514)
        Me.Point03_01.Name = "Point03_01"
        Me.Point03_01.Size = New System.Drawing.Size(49, 49)
        Me.Point03_01.TabIndex = 105
        Me.Point03_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point03_01, "Black Home Board")
        'Point04_02
        Me.Point04_02.BackColor = System.Drawing.Color.Transparent
        Me.Point04_02.Location = New System.Drawing.Point(415, 465)
        Me.Point04_02.Name = "Point04_02"
        Me.Point04_02.Size = New System.Drawing.Size(49, 49)
        Me.Point04_02.TabIndex = 114
        Me.Point04_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point04_02, "Black Home Board")
        'Point04_03
        Me.Point04_03.BackColor = System.Drawing.Color.Transparent
        Me.Point04_03.Location = New System.Drawing.Point(415, 416)
        Me.Point04_03.Name = "Point04_03"
        Me.Point04_03.Size = New System.Drawing.Size(49, 49)
        Me.Point04_03.TabIndex = 113
        Me.Point04_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point04_03, "Black Home Board")
        'Point04_04
        Me.Point04_04.BackColor = System.Drawing.Color.Transparent
        Me.Point04_04.Location = New System.Drawing.Point(415, 367)
        Me.Point04_04.Name = "Point04_04"
        Me.Point04_04.Size = New System.Drawing.Size(49, 49)
        Me.Point04_04.TabIndex = 112
        Me.Point04_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point04_04, "Black Home Board")
        'Point04_05
        Me.Point04_05.BackColor = System.Drawing.Color.Transparent
        Me.Point04_05.Location = New System.Drawing.Point(415, 318)
        Me.Point04_05.Name = "Point04_05"
        Me.Point04_05.Size = New System.Drawing.Size(49, 49)
        Me.Point04_05.TabIndex = 111
        Me.Point04_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point04_05, "Black Home Board")
        'Point04_01
        Me.Point04_01.BackColor = System.Drawing.Color.Transparent
        Me.Point04_01.Location = New System.Drawing.Point(415, 514)
        Me.Point04_01.Name = "Point04_01"
        Me.Point04_01.Size = New System.Drawing.Size(49, 49)
        Me.Point04_01.TabIndex = 110
        Me.Point04_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point04_01, "Black Home Board")
        'Point05_02
        Me.Point05_02.BackColor = System.Drawing.Color.Transparent
        Me.Point05_02.Location = New System.Drawing.Point(365, 465)
        Me.Point05_02.Name = "Point05_02"
        Me.Point05_02.Size = New System.Drawing.Size(49, 49)
        Me.Point05_02.TabIndex = 119
        Me.Point05_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point05_02, "Black Home Board")
        'Point05_03
        Me.Point05_03.BackColor = System.Drawing.Color.Transparent
        Me.Point05_03.Location = New System.Drawing.Point(365, 416)
        Me.Point05_03.Name = "Point05_03"
        Me.Point05_03.Size = New System.Drawing.Size(49, 49)
        Me.Point05_03.TabIndex = 118
        Me.Point05_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point05_03, "Black Home Board")
        'Point05_04
        Me.Point05_04.BackColor = System.Drawing.Color.Transparent
        Me.Point05_04.Location = New System.Drawing.Point(365, 367)
        Me.Point05_04.Name = "Point05_04"
        Me.Point05_04.Size = New System.Drawing.Size(49, 49)
        Me.Point05_04.TabIndex = 117
        Me.Point05_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point05_04, "Black Home Board")
        'Point05_05
        Me.Point05_05.BackColor = System.Drawing.Color.Transparent
        Me.Point05_05.Location = New System.Drawing.Point(365, 318)
        Me.Point05_05.Name = "Point05_05"
        Me.Point05_05.Size = New System.Drawing.Size(49, 49)
        Me.Point05_05.TabIndex = 116
        Me.Point05_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point05_05, "Black Home Board")
        'Point05_01
        Me.Point05_01.BackColor = System.Drawing.Color.Transparent
        Me.Point05_01.Location = New System.Drawing.Point(365, 514)
        Me.Point05_01.Name = "Point05_01"
        Me.Point05_01.Size = New System.Drawing.Size(49, 49)
        Me.Point05_01.TabIndex = 115
        Me.Point05_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point05_01, "Black Home Board")
        'Point11_02
        Me.Point11_02.BackColor = System.Drawing.Color.Transparent
        Me.Point11_02.Location = New System.Drawing.Point(8, 465)
        Me.Point11_02.Name = "Point11_02"
        Me.Point11_02.Size = New System.Drawing.Size(49, 49)
        Me.Point11_02.TabIndex = 149
        Me.Point11_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point11_02, "Black Outer Board")
        'Point11_03
        Me.Point11_03.BackColor = System.Drawing.Color.Transparent
        Me.Point11_03.Location = New System.Drawing.Point(8, 416)
        Me.Point11_03.Name = "Point11_03"
        Me.Point11_03.Size = New System.Drawing.Size(49, 49)
        Me.Point11_03.TabIndex = 148
        Me.Point11_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point11_03, "Black Outer Board")
        'Point11_04
        Me.Point11_04.BackColor = System.Drawing.Color.Transparent
        Me.Point11_04.Location = New System.Drawing.Point(8, 367)
        Me.Point11_04.Name = "Point11_04"
        Me.Point11_04.Size = New System.Drawing.Size(49, 49)
        Me.Point11_04.TabIndex = 147
        Me.Point11_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point11_04, "Black Outer Board")
        'Point11_05
        Me.Point11_05.BackColor = System.Drawing.Color.Transparent
        Me.Point11_05.Location = New System.Drawing.Point(8, 318)
        Me.Point11_05.Name = "Point11_05"
        Me.Point11_05.Size = New System.Drawing.Size(49, 49)
        Me.Point11_05.TabIndex = 146
        Me.Point11_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point11_05, "Black Outer Board")
        'Point11_01
        Me.Point11_01.BackColor = System.Drawing.Color.Transparent
        Me.Point11_01.Location = New System.Drawing.Point(8, 514)
        Me.Point11_01.Name = "Point11_01"
        Me.Point11_01.Size = New System.Drawing.Size(49, 49)
        Me.Point11_01.TabIndex = 145
        Me.Point11_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point11_01, "Black Outer Board")
        'Point10_02
        Me.Point10_02.BackColor = System.Drawing.Color.Transparent
        Me.Point10_02.Location = New System.Drawing.Point(58, 465)
        Me.Point10_02.Name = "Point10_02"
        Me.Point10_02.Size = New System.Drawing.Size(49, 49)
        Me.Point10_02.TabIndex = 144
        Me.Point10_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point10_02, "Black Outer Board")
        'Point10_03
        Me.Point10_03.BackColor = System.Drawing.Color.Transparent
        Me.Point10_03.Location = New System.Drawing.Point(58, 416)
        Me.Point10_03.Name = "Point10_03"
        Me.Point10_03.Size = New System.Drawing.Size(49, 49)
        Me.Point10_03.TabIndex = 143
        Me.Point10_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point10_03, "Black Outer Board")
        'Point10_04
        Me.Point10_04.BackColor = System.Drawing.Color.Transparent
        Me.Point10_04.Location = New System.Drawing.Point(58, 367)
        Me.Point10_04.Name = "Point10_04"
        Me.Point10_04.Size = New System.Drawing.Size(49, 49)
        Me.Point10_04.TabIndex = 142
        Me.Point10_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point10_04, "Black Outer Board")
        'Point10_05
        Me.Point10_05.BackColor = System.Drawing.Color.Transparent
        Me.Point10_05.Location = New System.Drawing.Point(58, 318)
        Me.Point10_05.Name = "Point10_05"
        Me.Point10_05.Size = New System.Drawing.Size(49, 49)
        Me.Point10_05.TabIndex = 141
        Me.Point10_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point10_05, "Black Outer Board")
        'Point10_01
        Me.Point10_01.BackColor = System.Drawing.Color.Transparent
        Me.Point10_01.Location = New System.Drawing.Point(58, 514)
        Me.Point10_01.Name = "Point10_01"
        Me.Point10_01.Size = New System.Drawing.Size(49, 49)
        Me.Point10_01.TabIndex = 140
        Me.Point10_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point10_01, "Black Outer Board")
        'Point09_02
        Me.Point09_02.BackColor = System.Drawing.Color.Transparent
        Me.Point09_02.Location = New System.Drawing.Point(108, 465)
        Me.Point09_02.Name = "Point09_02"
        Me.Point09_02.Size = New System.Drawing.Size(49, 49)
        Me.Point09_02.TabIndex = 139
        Me.Point09_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point09_02, "Black Outer Board")
        'Point09_03
        Me.Point09_03.BackColor = System.Drawing.Color.Transparent
        Me.Point09_03.Location = New System.Drawing.Point(108, 416)
        Me.Point09_03.Name = "Point09_03"
        Me.Point09_03.Size = New System.Drawing.Size(49, 49)
        Me.Point09_03.TabIndex = 138
        Me.Point09_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point09_03, "Black Outer Board")
        'Point09_04
        Me.Point09_04.BackColor = System.Drawing.Color.Transparent
        Me.Point09_04.Location = New System.Drawing.Point(108, 367)
        Me.Point09_04.Name = "Point09_04"
        Me.Point09_04.Size = New System.Drawing.Size(49, 49)
        Me.Point09_04.TabIndex = 137
        Me.Point09_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point09_04, "Black Outer Board")
        'Point09_05
        Me.Point09_05.BackColor = System.Drawing.Color.Transparent
        Me.Point09_05.Location = New System.Drawing.Point(108, 318)
        Me.Point09_05.Name = "Point09_05"
        Me.Point09_05.Size = New System.Drawing.Size(49, 49)
        Me.Point09_05.TabIndex = 136
        Me.Point09_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point09_05, "Black Outer Board")
        'Point09_01
        Me.Point09_01.BackColor = System.Drawing.Color.Transparent
        Me.Point09_01.Location = New System.Drawing.Point(108, 514)
        Me.Point09_01.Name = "Point09_01"
        Me.Point09_01.Size = New System.Drawing.Size(49, 49)
        Me.Point09_01.TabIndex = 135
        Me.Point09_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point09_01, "Black Outer Board")
        'Point08_02
        Me.Point08_02.BackColor = System.Drawing.Color.Transparent
        Me.Point08_02.Location = New System.Drawing.Point(158, 465)
        Me.Point08_02.Name = "Point08_02"
        Me.Point08_02.Size = New System.Drawing.Size(49, 49)
        Me.Point08_02.TabIndex = 134
        Me.Point08_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point08_02, "Black Outer Board")
        'Point08_03
        Me.Point08_03.BackColor = System.Drawing.Color.Transparent
        Me.Point08_03.Location = New System.Drawing.Point(158, 416)
        Me.Point08_03.Name = "Point08_03"
        Me.Point08_03.Size = New System.Drawing.Size(49, 49)
        Me.Point08_03.TabIndex = 133
        Me.Point08_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point08_03, "Black Outer Board")
        'Point08_04
        Me.Point08_04.BackColor = System.Drawing.Color.Transparent
        Me.Point08_04.Location = New System.Drawing.Point(158, 367)
        Me.Point08_04.Name = "Point08_04"
        Me.Point08_04.Size = New System.Drawing.Size(49, 49)
        Me.Point08_04.TabIndex = 132
        Me.Point08_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point08_04, "Black Outer Board")
        'Point08_05
        Me.Point08_05.BackColor = System.Drawing.Color.Transparent
        Me.Point08_05.Location = New System.Drawing.Point(158, 318)
        Me.Point08_05.Name = "Point08_05"
        Me.Point08_05.Size = New System.Drawing.Size(49, 49)
        Me.Point08_05.TabIndex = 131
        Me.Point08_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point08_05, "Black Outer Board")
        'Point08_01
        Me.Point08_01.BackColor = System.Drawing.Color.Transparent
        Me.Point08_01.Location = New System.Drawing.Point(158, 514)
        Me.Point08_01.Name = "Point08_01"
        Me.Point08_01.Size = New System.Drawing.Size(49, 49)
        Me.Point08_01.TabIndex = 130
        Me.Point08_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point08_01, "Black Outer Board")
        'Point07_02
        Me.Point07_02.BackColor = System.Drawing.Color.Transparent
        Me.Point07_02.Location = New System.Drawing.Point(208, 465)
        Me.Point07_02.Name = "Point07_02"
        Me.Point07_02.Size = New System.Drawing.Size(49, 49)
        Me.Point07_02.TabIndex = 129
        Me.Point07_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point07_02, "Black Outer Board")
        'Point07_03
        Me.Point07_03.BackColor = System.Drawing.Color.Transparent
        Me.Point07_03.Location = New System.Drawing.Point(208, 416)
        Me.Point07_03.Name = "Point07_03"
        Me.Point07_03.Size = New System.Drawing.Size(49, 49)
        Me.Point07_03.TabIndex = 128
        Me.Point07_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point07_03, "Black Outer Board")
        'Point07_04
        Me.Point07_04.BackColor = System.Drawing.Color.Transparent
        Me.Point07_04.Location = New System.Drawing.Point(208, 367)
        Me.Point07_04.Name = "Point07_04"
        Me.Point07_04.Size = New System.Drawing.Size(49, 49)
        Me.Point07_04.TabIndex = 127
        Me.Point07_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point07_04, "Black Outer Board")
        'Point07_05
        Me.Point07_05.BackColor = System.Drawing.Color.Transparent
        Me.Point07_05.Location = New System.Drawing.Point(208, 318)
        Me.Point07_05.Name = "Point07_05"
        Me.Point07_05.Size = New System.Drawing.Size(49, 49)
        Me.Point07_05.TabIndex = 126
        Me.Point07_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point07_05, "Black Outer Board")
        'Point07_01
        Me.Point07_01.BackColor = System.Drawing.Color.Transparent
        Me.Point07_01.Location = New System.Drawing.Point(208, 514)
        Me.Point07_01.Name = "Point07_01"
        Me.Point07_01.Size = New System.Drawing.Size(49, 49)
        Me.Point07_01.TabIndex = 125
        Me.Point07_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point07_01, "Black Outer Board")
        'Point06_02
        Me.Point06_02.BackColor = System.Drawing.Color.Transparent
        Me.Point06_02.Location = New System.Drawing.Point(258, 465)
        Me.Point06_02.Name = "Point06_02"
        Me.Point06_02.Size = New System.Drawing.Size(49, 49)
        Me.Point06_02.TabIndex = 124
        Me.Point06_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point06_02, "Black Outer Board")
        'Point06_03
        Me.Point06_03.BackColor = System.Drawing.Color.Transparent
        Me.Point06_03.Location = New System.Drawing.Point(258, 416)
        Me.Point06_03.Name = "Point06_03"
        Me.Point06_03.Size = New System.Drawing.Size(49, 49)
        Me.Point06_03.TabIndex = 123
        Me.Point06_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point06_03, "Black Outer Board")
        'Point06_04
        Me.Point06_04.BackColor = System.Drawing.Color.Transparent
        Me.Point06_04.Location = New System.Drawing.Point(258, 367)
        Me.Point06_04.Name = "Point06_04"
        Me.Point06_04.Size = New System.Drawing.Size(49, 49)
        Me.Point06_04.TabIndex = 122
        Me.Point06_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point06_04, "Black Outer Board")
        'Point06_05
        Me.Point06_05.BackColor = System.Drawing.Color.Transparent
        Me.Point06_05.Location = New System.Drawing.Point(258, 318)
        Me.Point06_05.Name = "Point06_05"
        Me.Point06_05.Size = New System.Drawing.Size(49, 49)
        Me.Point06_05.TabIndex = 121
        Me.Point06_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point06_05, "Black Outer Board")
        'Point06_01
        Me.Point06_01.BackColor = System.Drawing.Color.Transparent
        Me.Point06_01.Location = New System.Drawing.Point(258, 514)
        Me.Point06_01.Name = "Point06_01"
        Me.Point06_01.Size = New System.Drawing.Size(49, 49)
        Me.Point06_01.TabIndex = 120
        Me.Point06_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point06_01, "Black Outer Board")
        'Point12_04
        Me.Point12_04.BackColor = System.Drawing.Color.Transparent
        Me.Point12_04.Location = New System.Drawing.Point(8, 193)
        Me.Point12_04.Name = "Point12_04"
        Me.Point12_04.Size = New System.Drawing.Size(49, 49)
        Me.Point12_04.TabIndex = 154
        Me.Point12_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point12_04, "Red Outer Board")
        'Point12_03
        Me.Point12_03.BackColor = System.Drawing.Color.Transparent
        Me.Point12_03.Location = New System.Drawing.Point(8, 144)
        Me.Point12_03.Name = "Point12_03"
        Me.Point12_03.Size = New System.Drawing.Size(49, 49)
        Me.Point12_03.TabIndex = 153
        Me.Point12_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point12_03, "Red Outer Board")
        'Point12_02
        Me.Point12_02.BackColor = System.Drawing.Color.Transparent
        Me.Point12_02.Location = New System.Drawing.Point(8, 95)
        Me.Point12_02.Name = "Point12_02"
        Me.Point12_02.Size = New System.Drawing.Size(49, 49)
        Me.Point12_02.TabIndex = 152
        Me.Point12_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point12_02, "Red Outer Board")
        'Point12_01
        Me.Point12_01.BackColor = System.Drawing.Color.Transparent
        Me.Point12_01.Location = New System.Drawing.Point(8, 46)
        Me.Point12_01.Name = "Point12_01"
        Me.Point12_01.Size = New System.Drawing.Size(49, 49)
        Me.Point12_01.TabIndex = 151
        Me.Point12_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point12_01, "Red Outer Board")
        'Point12_05
        Me.Point12_05.BackColor = System.Drawing.Color.Transparent
        Me.Point12_05.Location = New System.Drawing.Point(8, 242)
        Me.Point12_05.Name = "Point12_05"
        Me.Point12_05.Size = New System.Drawing.Size(49, 49)
        Me.Point12_05.TabIndex = 150
        Me.Point12_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point12_05, "Red Outer Board")
        'Point13_04
        Me.Point13_04.BackColor = System.Drawing.Color.Transparent
        Me.Point13_04.Location = New System.Drawing.Point(58, 193)
        Me.Point13_04.Name = "Point13_04"
        Me.Point13_04.Size = New System.Drawing.Size(49, 49)
        Me.Point13_04.TabIndex = 159
        Me.Point13_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point13_04, "Red Outer Board")
        'Point13_03
        Me.Point13_03.BackColor = System.Drawing.Color.Transparent
        Me.Point13_03.Location = New System.Drawing.Point(58, 144)
        Me.Point13_03.Name = "Point13_03"
        Me.Point13_03.Size = New System.Drawing.Size(49, 49)
        Me.Point13_03.TabIndex = 158
        Me.Point13_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point13_03, "Red Outer Board")
        'Point13_02
        Me.Point13_02.BackColor = System.Drawing.Color.Transparent
        Me.Point13_02.Location = New System.Drawing.Point(58, 95)
        Me.Point13_02.Name = "Point13_02"
        Me.Point13_02.Size = New System.Drawing.Size(49, 49)
        Me.Point13_02.TabIndex = 157
        Me.Point13_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point13_02, "Red Outer Board")
        'Point13_01
        Me.Point13_01.BackColor = System.Drawing.Color.Transparent
        Me.Point13_01.Location = New System.Drawing.Point(58, 46)
        Me.Point13_01.Name = "Point13_01"
        Me.Point13_01.Size = New System.Drawing.Size(49, 49)
        Me.Point13_01.TabIndex = 156
        Me.Point13_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point13_01, "Red Outer Board")
        'Point13_05
        Me.Point13_05.BackColor = System.Drawing.Color.Transparent
        Me.Point13_05.Location = New System.Drawing.Point(58, 242)
        Me.Point13_05.Name = "Point13_05"
        Me.Point13_05.Size = New System.Drawing.Size(49, 49)
        Me.Point13_05.TabIndex = 155
        Me.Point13_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point13_05, "Red Outer Board")
        'Point14_04
        Me.Point14_04.BackColor = System.Drawing.Color.Transparent
        Me.Point14_04.Location = New System.Drawing.Point(108, 193)
        Me.Point14_04.Name = "Point14_04"
        Me.Point14_04.Size = New System.Drawing.Size(49, 49)
        Me.Point14_04.TabIndex = 164
        Me.Point14_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point14_04, "Red Outer Board")
        'Point14_03
        Me.Point14_03.BackColor = System.Drawing.Color.Transparent
        Me.Point14_03.Location = New System.Drawing.Point(108, 144)
        Me.Point14_03.Name = "Point14_03"
        Me.Point14_03.Size = New System.Drawing.Size(49, 49)
        Me.Point14_03.TabIndex = 163
        Me.Point14_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point14_03, "Red Outer Board")
        'Point14_02
        Me.Point14_02.BackColor = System.Drawing.Color.Transparent
        Me.Point14_02.Location = New System.Drawing.Point(108, 95)
        Me.Point14_02.Name = "Point14_02"
        Me.Point14_02.Size = New System.Drawing.Size(49, 49)
        Me.Point14_02.TabIndex = 162
        Me.Point14_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point14_02, "Red Outer Board")
        'Point14_01
        Me.Point14_01.BackColor = System.Drawing.Color.Transparent
        Me.Point14_01.Location = New System.Drawing.Point(108, 46)
        Me.Point14_01.Name = "Point14_01"
        Me.Point14_01.Size = New System.Drawing.Size(49, 49)
        Me.Point14_01.TabIndex = 161
        Me.Point14_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point14_01, "Red Outer Board")
        'Point14_05
        Me.Point14_05.BackColor = System.Drawing.Color.Transparent
        Me.Point14_05.Location = New System.Drawing.Point(108, 242)
        Me.Point14_05.Name = "Point14_05"
        Me.Point14_05.Size = New System.Drawing.Size(49, 49)
        Me.Point14_05.TabIndex = 160
        Me.Point14_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point14_05, "Red Outer Board")
        'Point15_04
        Me.Point15_04.BackColor = System.Drawing.Color.Transparent
        Me.Point15_04.Location = New System.Drawing.Point(158, 193)
        Me.Point15_04.Name = "Point15_04"
        Me.Point15_04.Size = New System.Drawing.Size(49, 49)
        Me.Point15_04.TabIndex = 169
        Me.Point15_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point15_04, "Red Outer Board")
        'Point15_03
        Me.Point15_03.BackColor = System.Drawing.Color.Transparent
        Me.Point15_03.Location = New System.Drawing.Point(158, 144)
        Me.Point15_03.Name = "Point15_03"
        Me.Point15_03.Size = New System.Drawing.Size(49, 49)
        Me.Point15_03.TabIndex = 168
        Me.Point15_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point15_03, "Red Outer Board")
        'Point15_02
        Me.Point15_02.BackColor = System.Drawing.Color.Transparent
        Me.Point15_02.Location = New System.Drawing.Point(158, 95)
        Me.Point15_02.Name = "Point15_02"
        Me.Point15_02.Size = New System.Drawing.Size(49, 49)
        Me.Point15_02.TabIndex = 167
        Me.Point15_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point15_02, "Red Outer Board")
        'Point15_01
        Me.Point15_01.BackColor = System.Drawing.Color.Transparent
        Me.Point15_01.Location = New System.Drawing.Point(158, 46)
        Me.Point15_01.Name = "Point15_01"
        Me.Point15_01.Size = New System.Drawing.Size(49, 49)
        Me.Point15_01.TabIndex = 166
        Me.Point15_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point15_01, "Red Outer Board")
        'Point15_05
        Me.Point15_05.BackColor = System.Drawing.Color.Transparent
        Me.Point15_05.Location = New System.Drawing.Point(158, 242)
        Me.Point15_05.Name = "Point15_05"
        Me.Point15_05.Size = New System.Drawing.Size(49, 49)
        Me.Point15_05.TabIndex = 165
        Me.Point15_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point15_05, "Red Outer Board")
        'Point16_04
        Me.Point16_04.BackColor = System.Drawing.Color.Transparent
        Me.Point16_04.Location = New System.Drawing.Point(208, 193)
        Me.Point16_04.Name = "Point16_04"
        Me.Point16_04.Size = New System.Drawing.Size(49, 49)
        Me.Point16_04.TabIndex = 174
        Me.Point16_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point16_04, "Red Outer Board")
        'Point16_03
        Me.Point16_03.BackColor = System.Drawing.Color.Transparent
        Me.Point16_03.Location = New System.Drawing.Point(208, 144)
        Me.Point16_03.Name = "Point16_03"
        Me.Point16_03.Size = New System.Drawing.Size(49, 49)
        Me.Point16_03.TabIndex = 173
        Me.Point16_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point16_03, "Red Outer Board")
        'Point16_02
        Me.Point16_02.BackColor = System.Drawing.Color.Transparent
        Me.Point16_02.Location = New System.Drawing.Point(208, 95)
        Me.Point16_02.Name = "Point16_02"
        Me.Point16_02.Size = New System.Drawing.Size(49, 49)
        Me.Point16_02.TabIndex = 172
        Me.Point16_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point16_02, "Red Outer Board")
        'Point16_01
        Me.Point16_01.BackColor = System.Drawing.Color.Transparent
        Me.Point16_01.Location = New System.Drawing.Point(208, 46)
        Me.Point16_01.Name = "Point16_01"
        Me.Point16_01.Size = New System.Drawing.Size(49, 49)
        Me.Point16_01.TabIndex = 171
        Me.Point16_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point16_01, "Red Outer Board")
        'Point16_05
        Me.Point16_05.BackColor = System.Drawing.Color.Transparent
        Me.Point16_05.Location = New System.Drawing.Point(208, 242)
        Me.Point16_05.Name = "Point16_05"
        Me.Point16_05.Size = New System.Drawing.Size(49, 49)
        Me.Point16_05.TabIndex = 170
        Me.Point16_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point16_05, "Red Outer Board")
        'Point17_04
        Me.Point17_04.BackColor = System.Drawing.Color.Transparent
        Me.Point17_04.Location = New System.Drawing.Point(258, 193)
        Me.Point17_04.Name = "Point17_04"
        Me.Point17_04.Size = New System.Drawing.Size(49, 49)
        Me.Point17_04.TabIndex = 179
        Me.Point17_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point17_04, "Red Outer Board")
        'Point17_03
        Me.Point17_03.BackColor = System.Drawing.Color.Transparent
        Me.Point17_03.Location = New System.Drawing.Point(258, 144)
        Me.Point17_03.Name = "Point17_03"
        Me.Point17_03.Size = New System.Drawing.Size(49, 49)
        Me.Point17_03.TabIndex = 178
        Me.Point17_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point17_03, "Red Outer Board")
        'Point17_02
        Me.Point17_02.BackColor = System.Drawing.Color.Transparent
        Me.Point17_02.Location = New System.Drawing.Point(258, 95)
        Me.Point17_02.Name = "Point17_02"
        Me.Point17_02.Size = New System.Drawing.Size(49, 49)
        Me.Point17_02.TabIndex = 177
        Me.Point17_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point17_02, "Red Outer Board")
        'Point17_01
        Me.Point17_01.BackColor = System.Drawing.Color.Transparent
        Me.Point17_01.Location = New System.Drawing.Point(258, 46)
        Me.Point17_01.Name = "Point17_01"
        Me.Point17_01.Size = New System.Drawing.Size(49, 49)
        Me.Point17_01.TabIndex = 176
        Me.Point17_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point17_01, "Red Outer Board")
        'Point17_05
        Me.Point17_05.BackColor = System.Drawing.Color.Transparent
        Me.Point17_05.Location = New System.Drawing.Point(258, 242)
        Me.Point17_05.Name = "Point17_05"
        Me.Point17_05.Size = New System.Drawing.Size(49, 49)
        Me.Point17_05.TabIndex = 175
        Me.Point17_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point17_05, "Red Outer Board")
        'Point18_04
        Me.Point18_04.BackColor = System.Drawing.Color.Transparent
        Me.Point18_04.Location = New System.Drawing.Point(365, 193)
        Me.Point18_04.Name = "Point18_04"
        Me.Point18_04.Size = New System.Drawing.Size(49, 49)
        Me.Point18_04.TabIndex = 184
        Me.Point18_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point18_04, "Red Home Board")
        'Point18_03
        Me.Point18_03.BackColor = System.Drawing.Color.Transparent
        Me.Point18_03.Location = New System.Drawing.Point(365, 144)
        Me.Point18_03.Name = "Point18_03"
        Me.Point18_03.Size = New System.Drawing.Size(49, 49)
        Me.Point18_03.TabIndex = 183
        Me.Point18_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point18_03, "Red Home Board")
        'Point18_02
        Me.Point18_02.BackColor = System.Drawing.Color.Transparent
        Me.Point18_02.Location = New System.Drawing.Point(365, 95)
        Me.Point18_02.Name = "Point18_02"
        Me.Point18_02.Size = New System.Drawing.Size(49, 49)
        Me.Point18_02.TabIndex = 182
        Me.Point18_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point18_02, "Red Home Board")
        'Point18_01
        Me.Point18_01.BackColor = System.Drawing.Color.Transparent
        Me.Point18_01.Location = New System.Drawing.Point(365, 46)
        Me.Point18_01.Name = "Point18_01"
        Me.Point18_01.Size = New System.Drawing.Size(49, 49)
        Me.Point18_01.TabIndex = 181
        Me.Point18_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point18_01, "Red Home Board")
        'Point18_05
        Me.Point18_05.BackColor = System.Drawing.Color.Transparent
        Me.Point18_05.Location = New System.Drawing.Point(365, 242)
        Me.Point18_05.Name = "Point18_05"
        Me.Point18_05.Size = New System.Drawing.Size(49, 49)
        Me.Point18_05.TabIndex = 180
        Me.Point18_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point18_05, "Red Home Board")
        'Point19_04
        Me.Point19_04.BackColor = System.Drawing.Color.Transparent
        Me.Point19_04.Location = New System.Drawing.Point(415, 193)
        Me.Point19_04.Name = "Point19_04"
        Me.Point19_04.Size = New System.Drawing.Size(49, 49)
        Me.Point19_04.TabIndex = 189
        Me.Point19_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point19_04, "Red Home Board")
        'Point19_03
        Me.Point19_03.BackColor = System.Drawing.Color.Transparent
        Me.Point19_03.Location = New System.Drawing.Point(415, 144)
        Me.Point19_03.Name = "Point19_03"
        Me.Point19_03.Size = New System.Drawing.Size(49, 49)
        Me.Point19_03.TabIndex = 188
        Me.Point19_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point19_03, "Red Home Board")
        'Point19_02
        Me.Point19_02.BackColor = System.Drawing.Color.Transparent
        Me.Point19_02.Location = New System.Drawing.Point(415, 95)
        Me.Point19_02.Name = "Point19_02"
        Me.Point19_02.Size = New System.Drawing.Size(49, 49)
        Me.Point19_02.TabIndex = 187
        Me.Point19_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point19_02, "Red Home Board")
        'Point19_01
        Me.Point19_01.BackColor = System.Drawing.Color.Transparent
        Me.Point19_01.Location = New System.Drawing.Point(415, 46)
        Me.Point19_01.Name = "Point19_01"
        Me.Point19_01.Size = New System.Drawing.Size(49, 49)
        Me.Point19_01.TabIndex = 186
        Me.Point19_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point19_01, "Red Home Board")
        'Point19_05
        Me.Point19_05.BackColor = System.Drawing.Color.Transparent
        Me.Point19_05.Location = New System.Drawing.Point(415, 242)
        Me.Point19_05.Name = "Point19_05"
        Me.Point19_05.Size = New System.Drawing.Size(49, 49)
        Me.Point19_05.TabIndex = 185
        Me.Point19_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point19_05, "Red Home Board")
        'Point20_04
        Me.Point20_04.BackColor = System.Drawing.Color.Transparent
        Me.Point20_04.Location = New System.Drawing.Point(465, 193)
        Me.Point20_04.Name = "Point20_04"
        Me.Point20_04.Size = New System.Drawing.Size(49, 49)
        Me.Point20_04.TabIndex = 194
        Me.Point20_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point20_04, "Red Home Board")
        'Point20_03
        Me.Point20_03.BackColor = System.Drawing.Color.Transparent
        Me.Point20_03.Location = New System.Drawing.Point(465, 144)
        Me.Point20_03.Name = "Point20_03"
        Me.Point20_03.Size = New System.Drawing.Size(49, 49)
        Me.Point20_03.TabIndex = 193
        Me.Point20_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point20_03, "Red Home Board")
        'Point20_02
        Me.Point20_02.BackColor = System.Drawing.Color.Transparent
        Me.Point20_02.Location = New System.Drawing.Point(465, 95)
        Me.Point20_02.Name = "Point20_02"
        Me.Point20_02.Size = New System.Drawing.Size(49, 49)
        Me.Point20_02.TabIndex = 192
        Me.Point20_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point20_02, "Red Home Board")
        'Point20_01
        Me.Point20_01.BackColor = System.Drawing.Color.Transparent
        Me.Point20_01.Location = New System.Drawing.Point(465, 46)
        Me.Point20_01.Name = "Point20_01"
        Me.Point20_01.Size = New System.Drawing.Size(49, 49)
        Me.Point20_01.TabIndex = 191
        Me.Point20_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point20_01, "Red Home Board")
        'Point20_05
        Me.Point20_05.BackColor = System.Drawing.Color.Transparent
        Me.Point20_05.Location = New System.Drawing.Point(465, 242)
        Me.Point20_05.Name = "Point20_05"
        Me.Point20_05.Size = New System.Drawing.Size(49, 49)
        Me.Point20_05.TabIndex = 190
        Me.Point20_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point20_05, "Red Home Board")
        'Point21_04
        Me.Point21_04.BackColor = System.Drawing.Color.Transparent
        Me.Point21_04.Location = New System.Drawing.Point(515, 193)
        Me.Point21_04.Name = "Point21_04"
        Me.Point21_04.Size = New System.Drawing.Size(49, 49)
        Me.Point21_04.TabIndex = 199
        Me.Point21_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point21_04, "Red Home Board")
        'Point21_03
        Me.Point21_03.BackColor = System.Drawing.Color.Transparent
        Me.Point21_03.Location = New System.Drawing.Point(515, 144)
        Me.Point21_03.Name = "Point21_03"
        Me.Point21_03.Size = New System.Drawing.Size(49, 49)
        Me.Point21_03.TabIndex = 198
        Me.Point21_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point21_03, "Red Home Board")
        'Point21_02
        Me.Point21_02.BackColor = System.Drawing.Color.Transparent
        Me.Point21_02.Location = New System.Drawing.Point(515, 95)
        Me.Point21_02.Name = "Point21_02"
        Me.Point21_02.Size = New System.Drawing.Size(49, 49)
        Me.Point21_02.TabIndex = 197
        Me.Point21_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point21_02, "Red Home Board")
        'Point21_01
        Me.Point21_01.BackColor = System.Drawing.Color.Transparent
        Me.Point21_01.Location = New System.Drawing.Point(515, 46)
        Me.Point21_01.Name = "Point21_01"
        Me.Point21_01.Size = New System.Drawing.Size(49, 49)
        Me.Point21_01.TabIndex = 196
        Me.Point21_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point21_01, "Red Home Board")
        'Point21_05
        Me.Point21_05.BackColor = System.Drawing.Color.Transparent
        Me.Point21_05.Location = New System.Drawing.Point(515, 242)
        Me.Point21_05.Name = "Point21_05"
        Me.Point21_05.Size = New System.Drawing.Size(49, 49)
        Me.Point21_05.TabIndex = 195
        Me.Point21_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point21_05, "Red Home Board")
        'Point22_04
        Me.Point22_04.BackColor = System.Drawing.Color.Transparent
        Me.Point22_04.Location = New System.Drawing.Point(565, 193)
        Me.Point22_04.Name = "Point22_04"
        Me.Point22_04.Size = New System.Drawing.Size(49, 49)
        Me.Point22_04.TabIndex = 204
        Me.Point22_04.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point22_04, "Red Home Board")
        'Point22_03
        Me.Point22_03.BackColor = System.Drawing.Color.Transparent
        Me.Point22_03.Location = New System.Drawing.Point(565, 144)
        Me.Point22_03.Name = "Point22_03"
        Me.Point22_03.Size = New System.Drawing.Size(49, 49)
        Me.Point22_03.TabIndex = 203
        Me.Point22_03.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point22_03, "Red Home Board")
        'Point22_02
        Me.Point22_02.BackColor = System.Drawing.Color.Transparent
        Me.Point22_02.Location = New System.Drawing.Point(565, 95)
        Me.Point22_02.Name = "Point22_02"
        Me.Point22_02.Size = New System.Drawing.Size(49, 49)
        Me.Point22_02.TabIndex = 202
        Me.Point22_02.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point22_02, "Red Home Board")
        'Point22_01
        Me.Point22_01.BackColor = System.Drawing.Color.Transparent
        Me.Point22_01.Location = New System.Drawing.Point(565, 46)
        Me.Point22_01.Name = "Point22_01"
        Me.Point22_01.Size = New System.Drawing.Size(49, 49)
        Me.Point22_01.TabIndex = 201
        Me.Point22_01.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point22_01, "Red Home Board")
        'Point22_05
        Me.Point22_05.BackColor = System.Drawing.Color.Transparent
        Me.Point22_05.Location = New System.Drawing.Point(565, 242)
        Me.Point22_05.Name = "Point22_05"
        Me.Point22_05.Size = New System.Drawing.Size(49, 49)
        Me.Point22_05.TabIndex = 200
        Me.Point22_05.TabStop = False
        Me.ToolTip.SetToolTip(Me.Point22_05, "Red Home Board")
        'Red1
        Me.Red1.BackColor = System.Drawing.Color.Transparent
        Me.Red1.Location = New System.Drawing.Point(757, 148)
        Me.Red1.Name = "Red1"
        Me.Red1.Size = New System.Drawing.Size(49, 49)
        Me.Red1.TabIndex = 205
        Me.Red1.TabStop = False
        Me.Red1.Visible = False
        'Red15
        Me.Red15.BackColor = System.Drawing.Color.Transparent
        Me.Red15.Location = New System.Drawing.Point(757, 148)
        Me.Red15.Name = "Red15"
        Me.Red15.Size = New System.Drawing.Size(49, 49)
        Me.Red15.TabIndex = 206
        Me.Red15.TabStop = False
        Me.Red15.Visible = False
        'Red14
        Me.Red14.BackColor = System.Drawing.Color.Transparent
        Me.Red14.Location = New System.Drawing.Point(757, 148)
        Me.Red14.Name = "Red14"
        Me.Red14.Size = New System.Drawing.Size(49, 49)
        Me.Red14.TabIndex = 207
        Me.Red14.TabStop = False
        Me.Red14.Visible = False
        'Red13
        Me.Red13.BackColor = System.Drawing.Color.Transparent
        Me.Red13.Location = New System.Drawing.Point(757, 148)
        Me.Red13.Name = "Red13"
        Me.Red13.Size = New System.Drawing.Size(49, 49)
        Me.Red13.TabIndex = 208
        Me.Red13.TabStop = False
        Me.Red13.Visible = False
        'Red12
        Me.Red12.BackColor = System.Drawing.Color.Transparent
        Me.Red12.Location = New System.Drawing.Point(757, 148)
        Me.Red12.Name = "Red12"
        Me.Red12.Size = New System.Drawing.Size(49, 49)
        Me.Red12.TabIndex = 209
        Me.Red12.TabStop = False
        Me.Red12.Visible = False
        'Red11
        Me.Red11.BackColor = System.Drawing.Color.Transparent
        Me.Red11.Location = New System.Drawing.Point(757, 148)
        Me.Red11.Name = "Red11"
        Me.Red11.Size = New System.Drawing.Size(49, 49)
        Me.Red11.TabIndex = 210
        Me.Red11.TabStop = False
        Me.Red11.Visible = False
        'Red10
        Me.Red10.BackColor = System.Drawing.Color.Transparent
        Me.Red10.Location = New System.Drawing.Point(757, 148)
        Me.Red10.Name = "Red10"
        Me.Red10.Size = New System.Drawing.Size(49, 49)
        Me.Red10.TabIndex = 211
        Me.Red10.TabStop = False
        Me.Red10.Visible = False
        'Red9
        Me.Red9.BackColor = System.Drawing.Color.Transparent
        Me.Red9.Location = New System.Drawing.Point(757, 148)
        Me.Red9.Name = "Red9"
        Me.Red9.Size = New System.Drawing.Size(49, 49)
        Me.Red9.TabIndex = 212
        Me.Red9.TabStop = False
        Me.Red9.Visible = False
        'Red8
        Me.Red8.BackColor = System.Drawing.Color.Transparent
        Me.Red8.Location = New System.Drawing.Point(757, 148)
        Me.Red8.Name = "Red8"
        Me.Red8.Size = New System.Drawing.Size(49, 49)
        Me.Red8.TabIndex = 213
        Me.Red8.TabStop = False
        Me.Red8.Visible = False
        'Red7
        Me.Red7.BackColor = System.Drawing.Color.Transparent
        Me.Red7.Location = New System.Drawing.Point(757, 148)
        Me.Red7.Name = "Red7"
        Me.Red7.Size = New System.Drawing.Size(49, 49)
        Me.Red7.TabIndex = 214
        Me.Red7.TabStop = False
        Me.Red7.Visible = False
        'Red6
        Me.Red6.BackColor = System.Drawing.Color.Transparent
        Me.Red6.Location = New System.Drawing.Point(757, 148)
        Me.Red6.Name = "Red6"
        Me.Red6.Size = New System.Drawing.Size(49, 49)
        Me.Red6.TabIndex = 215
        Me.Red6.TabStop = False
        Me.Red6.Visible = False
        'Red5
        Me.Red5.BackColor = System.Drawing.Color.Transparent
        Me.Red5.Location = New System.Drawing.Point(757, 148)
        Me.Red5.Name = "Red5"
        Me.Red5.Size = New System.Drawing.Size(49, 49)
        Me.Red5.TabIndex = 216
        Me.Red5.TabStop = False
        Me.Red5.Visible = False
        'Red4
        Me.Red4.BackColor = System.Drawing.Color.Transparent
        Me.Red4.Location = New System.Drawing.Point(757, 148)
        Me.Red4.Name = "Red4"
        Me.Red4.Size = New System.Drawing.Size(49, 49)
        Me.Red4.TabIndex = 217
        Me.Red4.TabStop = False
        Me.Red4.Visible = False
        'Red3
        Me.Red3.BackColor = System.Drawing.Color.Transparent
        Me.Red3.Location = New System.Drawing.Point(757, 148)
        Me.Red3.Name = "Red3"
        Me.Red3.Size = New System.Drawing.Size(49, 49)
        Me.Red3.TabIndex = 218
        Me.Red3.TabStop = False
        Me.Red3.Visible = False
        'Red2
        Me.Red2.BackColor = System.Drawing.Color.Transparent
        Me.Red2.Location = New System.Drawing.Point(756, 148)
        Me.Red2.Name = "Red2"
        Me.Red2.Size = New System.Drawing.Size(49, 49)
        Me.Red2.TabIndex = 219
        Me.Red2.TabStop = False
        Me.Red2.Visible = False
        'Black1
        Me.Black1.BackColor = System.Drawing.Color.Transparent
        Me.Black1.Location = New System.Drawing.Point(754, 365)
        Me.Black1.Name = "Black1"
        Me.Black1.Size = New System.Drawing.Size(49, 49)
        Me.Black1.TabIndex = 220
        Me.Black1.TabStop = False
        Me.Black1.Visible = False
        'Black15
        Me.Black15.BackColor = System.Drawing.Color.Transparent
        Me.Black15.Location = New System.Drawing.Point(754, 365)
        Me.Black15.Name = "Black15"
        Me.Black15.Size = New System.Drawing.Size(49, 49)
        Me.Black15.TabIndex = 221
        Me.Black15.TabStop = False
        Me.Black15.Visible = False
        'Black14
        Me.Black14.BackColor = System.Drawing.Color.Transparent
        Me.Black14.Location = New System.Drawing.Point(754, 365)
        Me.Black14.Name = "Black14"
        Me.Black14.Size = New System.Drawing.Size(49, 49)
        Me.Black14.TabIndex = 222
        Me.Black14.TabStop = False
        Me.Black14.Visible = False
        'Black13
        Me.Black13.BackColor = System.Drawing.Color.Transparent
        Me.Black13.Location = New System.Drawing.Point(754, 365)
        Me.Black13.Name = "Black13"
        Me.Black13.Size = New System.Drawing.Size(49, 49)
        Me.Black13.TabIndex = 223
        Me.Black13.TabStop = False
        Me.Black13.Visible = False
        'Black12
        Me.Black12.BackColor = System.Drawing.Color.Transparent
        Me.Black12.Location = New System.Drawing.Point(754, 365)
        Me.Black12.Name = "Black12"
        Me.Black12.Size = New System.Drawing.Size(49, 49)
        Me.Black12.TabIndex = 224
        Me.Black12.TabStop = False
        Me.Black12.Visible = False
        'Black11
        Me.Black11.BackColor = System.Drawing.Color.Transparent
        Me.Black11.Location = New System.Drawing.Point(754, 365)
        Me.Black11.Name = "Black11"
        Me.Black11.Size = New System.Drawing.Size(49, 49)
        Me.Black11.TabIndex = 225
        Me.Black11.TabStop = False
        Me.Black11.Visible = False
        'Black10
        Me.Black10.BackColor = System.Drawing.Color.Transparent
        Me.Black10.Location = New System.Drawing.Point(754, 365)
        Me.Black10.Name = "Black10"
        Me.Black10.Size = New System.Drawing.Size(49, 49)
        Me.Black10.TabIndex = 226
        Me.Black10.TabStop = False
        Me.Black10.Visible = False
        'Black9
        Me.Black9.BackColor = System.Drawing.Color.Transparent
        Me.Black9.Location = New System.Drawing.Point(754, 365)
        Me.Black9.Name = "Black9"
        Me.Black9.Size = New System.Drawing.Size(49, 49)
        Me.Black9.TabIndex = 227
        Me.Black9.TabStop = False
        Me.Black9.Visible = False
        'Black8
        Me.Black8.BackColor = System.Drawing.Color.Transparent
        Me.Black8.Location = New System.Drawing.Point(754, 365)
        Me.Black8.Name = "Black8"
        Me.Black8.Size = New System.Drawing.Size(49, 49)
        Me.Black8.TabIndex = 228
        Me.Black8.TabStop = False
        Me.Black8.Visible = False
        'Black7
        Me.Black7.BackColor = System.Drawing.Color.Transparent
        Me.Black7.Location = New System.Drawing.Point(754, 365)
        Me.Black7.Name = "Black7"
        Me.Black7.Size = New System.Drawing.Size(49, 49)
        Me.Black7.TabIndex = 229
        Me.Black7.TabStop = False
        Me.Black7.Visible = False
        'Black6
        Me.Black6.BackColor = System.Drawing.Color.Transparent
        Me.Black6.Location = New System.Drawing.Point(754, 365)
        Me.Black6.Name = "Black6"
        Me.Black6.Size = New System.Drawing.Size(49, 49)
        Me.Black6.TabIndex = 230
        Me.Black6.TabStop = False
        Me.Black6.Visible = False
        'Black5
        Me.Black5.BackColor = System.Drawing.Color.Transparent
        Me.Black5.Location = New System.Drawing.Point(754, 365)
        Me.Black5.Name = "Black5"
        Me.Black5.Size = New System.Drawing.Size(49, 49)
        Me.Black5.TabIndex = 231
        Me.Black5.TabStop = False
        Me.Black5.Visible = False
        'Black4
        Me.Black4.BackColor = System.Drawing.Color.Transparent
        Me.Black4.Location = New System.Drawing.Point(754, 365)
        Me.Black4.Name = "Black4"
        Me.Black4.Size = New System.Drawing.Size(49, 49)
        Me.Black4.TabIndex = 232
        Me.Black4.TabStop = False
        Me.Black4.Visible = False
        'Black3
        Me.Black3.BackColor = System.Drawing.Color.Transparent
        Me.Black3.Location = New System.Drawing.Point(762, 367)
        Me.Black3.Name = "Black3"
        Me.Black3.Size = New System.Drawing.Size(49, 49)
        Me.Black3.TabIndex = 233
        Me.Black3.TabStop = False
        Me.Black3.Visible = False
        'Black2
        Me.Black2.BackColor = System.Drawing.Color.Transparent
        Me.Black2.Location = New System.Drawing.Point(752, 363)
        Me.Black2.Name = "Black2"
        Me.Black2.Size = New System.Drawing.Size(49, 49)
        Me.Black2.TabIndex = 234
        Me.Black2.TabStop = False
        Me.Black2.Visible = False
        'grp_directions
        Me.grp_directions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.grp_directions.Controls.Add(Me.pb_crown)
        Me.grp_directions.Controls.Add(Me.txt_info)
        Me.grp_directions.Controls.Add(Me.pctCurrKleur)
        Me.grp_directions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grp_directions.Location = New System.Drawing.Point(672, 445)
        Me.grp_directions.Name = "grp_directions"
        Me.grp_directions.Size = New System.Drawing.Size(217, 83)
        Me.grp_directions.TabIndex = 236
        Me.grp_directions.TabStop = False
        Me.ToolTip.SetToolTip(Me.grp_directions, "Game Directions")
        'pb_crown
        Me.pb_crown.Image = CType(resources.GetObject("pb_crown.Image"), System.Drawing.Image)
        Me.pb_crown.Location = New System.Drawing.Point(151, 40)
        Me.pb_crown.Name = "pb_crown"
        Me.pb_crown.Size = New System.Drawing.Size(55, 32)
        Me.pb_crown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_crown.TabIndex = 285
        Me.pb_crown.TabStop = False
        Me.pb_crown.Visible = False
        'txt_info
        Me.txt_info.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.txt_info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_info.Location = New System.Drawing.Point(62, 19)
        Me.txt_info.Multiline = True
        Me.txt_info.Name = "txt_info"
        Me.txt_info.ReadOnly = True
        Me.txt_info.Size = New System.Drawing.Size(149, 57)
        Me.txt_info.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.txt_info, "Game Directions")
        'pctCurrKleur
        Me.pctCurrKleur.Image = CType(resources.GetObject("pctCurrKleur.Image"), System.Drawing.Image)
        Me.pctCurrKleur.Location = New System.Drawing.Point(6, 18)
        Me.pctCurrKleur.Name = "pctCurrKleur"
        Me.pctCurrKleur.Size = New System.Drawing.Size(49, 49)
        Me.pctCurrKleur.TabIndex = 0
        Me.pctCurrKleur.TabStop = False
        Me.ToolTip.SetToolTip(Me.pctCurrKleur, "Current Player")
        'Die1
        Me.Die1.BackColor = System.Drawing.Color.Transparent
        Me.Die1.Image = CType(resources.GetObject("Die1.Image"), System.Drawing.Image)
        Me.Die1.Location = New System.Drawing.Point(731, 534)
        Me.Die1.Name = "Die1"
        Me.Die1.Size = New System.Drawing.Size(40, 40)
        Me.Die1.TabIndex = 237
        Me.Die1.TabStop = False
        Me.Die1.Tag = "4"
        'Die2
        Me.Die2.BackColor = System.Drawing.Color.Transparent
        Me.Die2.Image = CType(resources.GetObject("Die2.Image"), System.Drawing.Image)
        Me.Die2.Location = New System.Drawing.Point(789, 534)
        Me.Die2.Name = "Die2"
        Me.Die2.Size = New System.Drawing.Size(40, 40)
        Me.Die2.TabIndex = 238
        Me.Die2.TabStop = False
        Me.Die2.Tag = "3"
        Me.Die2.Visible = False
        'grp_opponent
        Me.grp_opponent.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.grp_opponent.Controls.Add(Me.pb_red)
        Me.grp_opponent.Controls.Add(Me.pb_black)
        Me.grp_opponent.Controls.Add(Me.rb_vs_computer)
        Me.grp_opponent.Controls.Add(Me.rb_man_to_man)
        Me.grp_opponent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grp_opponent.Location = New System.Drawing.Point(672, 69)
        Me.grp_opponent.Name = "grp_opponent"
        Me.grp_opponent.Size = New System.Drawing.Size(217, 63)
        Me.grp_opponent.TabIndex = 241
        Me.grp_opponent.TabStop = False
        Me.grp_opponent.Text = "Play Against:"
        'pb_red
        Me.pb_red.Image = CType(resources.GetObject("pb_red.Image"), System.Drawing.Image)
        Me.pb_red.Location = New System.Drawing.Point(116, 15)
        Me.pb_red.Name = "pb_red"
        Me.pb_red.Size = New System.Drawing.Size(18, 18)
        Me.pb_red.TabIndex = 237
        Me.pb_red.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_red, "Checker Colour for Human Player")
        Me.pb_red.Visible = False
        'pb_black
        Me.pb_black.Image = CType(resources.GetObject("pb_black.Image"), System.Drawing.Image)
        Me.pb_black.Location = New System.Drawing.Point(79, 37)
        Me.pb_black.Name = "pb_black"
        Me.pb_black.Size = New System.Drawing.Size(18, 18)
        Me.pb_black.TabIndex = 236
        Me.pb_black.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_black, "Checker Colour for Computer Opponent")
        Me.pb_black.Visible = False
        'rb_vs_computer
        Me.rb_vs_computer.AutoSize = True
        Me.rb_vs_computer.Location = New System.Drawing.Point(10, 38)
        Me.rb_vs_computer.Name = "rb_vs_computer"
        Me.rb_vs_computer.Size = New System.Drawing.Size(70, 17)
        Me.rb_vs_computer.TabIndex = 2
        Me.rb_vs_computer.Text = "Computer"
        Me.rb_vs_computer.UseVisualStyleBackColor = True
        'rb_man_to_man
        Me.rb_man_to_man.AutoSize = True
        Me.rb_man_to_man.Location = New System.Drawing.Point(10, 16)
        Me.rb_man_to_man.Name = "rb_man_to_man"
        Me.rb_man_to_man.Size = New System.Drawing.Size(106, 17)
        Me.rb_man_to_man.TabIndex = 0
        Me.rb_man_to_man.Text = "Person to Person"
        Me.rb_man_to_man.UseVisualStyleBackColor = True
        'Timer
        Me.Timer.Interval = 1000
        'lbl_1
        Me.lbl_1.AutoSize = True
        Me.lbl_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_1.ForeColor = System.Drawing.Color.White
        Me.lbl_1.Location = New System.Drawing.Point(632, 568)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(13, 13)
        Me.lbl_1.TabIndex = 242
        Me.lbl_1.Text = "1"
        'lbl_8
        Me.lbl_8.AutoSize = True
        Me.lbl_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_8.ForeColor = System.Drawing.Color.White
        Me.lbl_8.Location = New System.Drawing.Point(227, 568)
        Me.lbl_8.Name = "lbl_8"
        Me.lbl_8.Size = New System.Drawing.Size(13, 13)
        Me.lbl_8.TabIndex = 243
        Me.lbl_8.Text = "8"
        'lbl_7
        Me.lbl_7.AutoSize = True
        Me.lbl_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_7.ForeColor = System.Drawing.Color.White
        Me.lbl_7.Location = New System.Drawing.Point(273, 568)
        Me.lbl_7.Name = "lbl_7"
        Me.lbl_7.Size = New System.Drawing.Size(13, 13)
        Me.lbl_7.TabIndex = 244
        Me.lbl_7.Text = "7"
        'lbl_6
        Me.lbl_6.AutoSize = True
        Me.lbl_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_6.ForeColor = System.Drawing.Color.White
        Me.lbl_6.Location = New System.Drawing.Point(383, 568)
        Me.lbl_6.Name = "lbl_6"
        Me.lbl_6.Size = New System.Drawing.Size(13, 13)
        Me.lbl_6.TabIndex = 245
        Me.lbl_6.Text = "6"
        'lbl_5
        Me.lbl_5.AutoSize = True
        Me.lbl_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_5.ForeColor = System.Drawing.Color.White
        Me.lbl_5.Location = New System.Drawing.Point(433, 568)
        Me.lbl_5.Name = "lbl_5"
        Me.lbl_5.Size = New System.Drawing.Size(13, 13)
        Me.lbl_5.TabIndex = 246
        Me.lbl_5.Text = "5"
        'lbl_4
        Me.lbl_4.AutoSize = True
        Me.lbl_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_4.ForeColor = System.Drawing.Color.White
        Me.lbl_4.Location = New System.Drawing.Point(483, 568)
        Me.lbl_4.Name = "lbl_4"
        Me.lbl_4.Size = New System.Drawing.Size(13, 13)
        Me.lbl_4.TabIndex = 247
        Me.lbl_4.Text = "4"
        'lbl_3
        Me.lbl_3.AutoSize = True
        Me.lbl_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_3.ForeColor = System.Drawing.Color.White
        Me.lbl_3.Location = New System.Drawing.Point(533, 568)
        Me.lbl_3.Name = "lbl_3"
        Me.lbl_3.Size = New System.Drawing.Size(13, 13)
        Me.lbl_3.TabIndex = 248
        Me.lbl_3.Text = "3"
        'lbl_2
        Me.lbl_2.AutoSize = True
        Me.lbl_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_2.ForeColor = System.Drawing.Color.White
        Me.lbl_2.Location = New System.Drawing.Point(583, 568)
        Me.lbl_2.Name = "lbl_2"
        Me.lbl_2.Size = New System.Drawing.Size(13, 13)
        Me.lbl_2.TabIndex = 249
        Me.lbl_2.Text = "2"
        'lbl_10
        Me.lbl_10.AutoSize = True
        Me.lbl_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_10.ForeColor = System.Drawing.Color.White
        Me.lbl_10.Location = New System.Drawing.Point(124, 568)
        Me.lbl_10.Name = "lbl_10"
        Me.lbl_10.Size = New System.Drawing.Size(19, 13)
        Me.lbl_10.TabIndex = 250
        Me.lbl_10.Text = "10"
        'lbl_9
        Me.lbl_9.AutoSize = True
        Me.lbl_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_9.ForeColor = System.Drawing.Color.White
        Me.lbl_9.Location = New System.Drawing.Point(177, 568)
        Me.lbl_9.Name = "lbl_9"
        Me.lbl_9.Size = New System.Drawing.Size(13, 13)
        Me.lbl_9.TabIndex = 251
        Me.lbl_9.Text = "9"
        'lbl_23
        Me.lbl_23.AutoSize = True
        Me.lbl_23.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_23.ForeColor = System.Drawing.Color.White
        Me.lbl_23.Location = New System.Drawing.Point(579, 29)
        Me.lbl_23.Name = "lbl_23"
        Me.lbl_23.Size = New System.Drawing.Size(19, 13)
        Me.lbl_23.TabIndex = 252
        Me.lbl_23.Text = "23"
        'lbl_22
        Me.lbl_22.AutoSize = True
        Me.lbl_22.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_22.ForeColor = System.Drawing.Color.White
        Me.lbl_22.Location = New System.Drawing.Point(527, 29)
        Me.lbl_22.Name = "lbl_22"
        Me.lbl_22.Size = New System.Drawing.Size(19, 13)
        Me.lbl_22.TabIndex = 253
        Me.lbl_22.Text = "22"
        'lbl_21
        Me.lbl_21.AutoSize = True
        Me.lbl_21.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_21.ForeColor = System.Drawing.Color.White
        Me.lbl_21.Location = New System.Drawing.Point(477, 29)
        Me.lbl_21.Name = "lbl_21"
        Me.lbl_21.Size = New System.Drawing.Size(19, 13)
        Me.lbl_21.TabIndex = 254
        Me.lbl_21.Text = "21"
        'lbl_20
        Me.lbl_20.AutoSize = True
        Me.lbl_20.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_20.ForeColor = System.Drawing.Color.White
        Me.lbl_20.Location = New System.Drawing.Point(427, 29)
        Me.lbl_20.Name = "lbl_20"
        Me.lbl_20.Size = New System.Drawing.Size(19, 13)
        Me.lbl_20.TabIndex = 255
        Me.lbl_20.Text = "20"
        'lbl_19
        Me.lbl_19.AutoSize = True
        Me.lbl_19.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_19.ForeColor = System.Drawing.Color.White
        Me.lbl_19.Location = New System.Drawing.Point(377, 29)
        Me.lbl_19.Name = "lbl_19"
        Me.lbl_19.Size = New System.Drawing.Size(19, 13)
        Me.lbl_19.TabIndex = 256
        Me.lbl_19.Text = "19"
        'lbl_18
        Me.lbl_18.AutoSize = True
        Me.lbl_18.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_18.ForeColor = System.Drawing.Color.White
        Me.lbl_18.Location = New System.Drawing.Point(270, 29)
        Me.lbl_18.Name = "lbl_18"
        Me.lbl_18.Size = New System.Drawing.Size(19, 13)
        Me.lbl_18.TabIndex = 257
        Me.lbl_18.Text = "18"
        Me.ToolTip.SetToolTip(Me.lbl_18, "Red Outer Board")
        'lbl_17
        Me.lbl_17.AutoSize = True
        Me.lbl_17.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_17.ForeColor = System.Drawing.Color.White
        Me.lbl_17.Location = New System.Drawing.Point(221, 29)
        Me.lbl_17.Name = "lbl_17"
        Me.lbl_17.Size = New System.Drawing.Size(19, 13)
        Me.lbl_17.TabIndex = 258
        Me.lbl_17.Text = "17"
        Me.ToolTip.SetToolTip(Me.lbl_17, "Red Outer Board")
        'lbl_16
        Me.lbl_16.AutoSize = True
        Me.lbl_16.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_16.ForeColor = System.Drawing.Color.White
        Me.lbl_16.Location = New System.Drawing.Point(171, 29)
        Me.lbl_16.Name = "lbl_16"
        Me.lbl_16.Size = New System.Drawing.Size(19, 13)
        Me.lbl_16.TabIndex = 259
        Me.lbl_16.Text = "16"
        Me.ToolTip.SetToolTip(Me.lbl_16, "Red Outer Board")
        'lbl_15
        Me.lbl_15.AutoSize = True
        Me.lbl_15.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_15.ForeColor = System.Drawing.Color.White
        Me.lbl_15.Location = New System.Drawing.Point(124, 29)
        Me.lbl_15.Name = "lbl_15"
        Me.lbl_15.Size = New System.Drawing.Size(19, 13)
        Me.lbl_15.TabIndex = 260
        Me.lbl_15.Text = "15"
        Me.ToolTip.SetToolTip(Me.lbl_15, "Red Outer Board")
        'lbl_14
        Me.lbl_14.AutoSize = True
        Me.lbl_14.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_14.ForeColor = System.Drawing.Color.White
        Me.lbl_14.Location = New System.Drawing.Point(72, 29)
        Me.lbl_14.Name = "lbl_14"
        Me.lbl_14.Size = New System.Drawing.Size(19, 13)
        Me.lbl_14.TabIndex = 261
        Me.lbl_14.Text = "14"
        Me.ToolTip.SetToolTip(Me.lbl_14, "Red Outer Board")
        'lbl_13
        Me.lbl_13.AutoSize = True
        Me.lbl_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_13.ForeColor = System.Drawing.Color.White
        Me.lbl_13.Location = New System.Drawing.Point(21, 30)
        Me.lbl_13.Name = "lbl_13"
        Me.lbl_13.Size = New System.Drawing.Size(19, 13)
        Me.lbl_13.TabIndex = 262
        Me.lbl_13.Text = "13"
        Me.ToolTip.SetToolTip(Me.lbl_13, "Red Outer Board")
        'lbl_12
        Me.lbl_12.AutoSize = True
        Me.lbl_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_12.ForeColor = System.Drawing.Color.White
        Me.lbl_12.Location = New System.Drawing.Point(24, 568)
        Me.lbl_12.Name = "lbl_12"
        Me.lbl_12.Size = New System.Drawing.Size(19, 13)
        Me.lbl_12.TabIndex = 263
        Me.lbl_12.Text = "12"
        'lbl_11
        Me.lbl_11.AutoSize = True
        Me.lbl_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_11.ForeColor = System.Drawing.Color.White
        Me.lbl_11.Location = New System.Drawing.Point(72, 568)
        Me.lbl_11.Name = "lbl_11"
        Me.lbl_11.Size = New System.Drawing.Size(19, 13)
        Me.lbl_11.TabIndex = 264
        Me.lbl_11.Text = "11"
        'lbl_24
        Me.lbl_24.AutoSize = True
        Me.lbl_24.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_24.ForeColor = System.Drawing.Color.White
        Me.lbl_24.Location = New System.Drawing.Point(629, 29)
        Me.lbl_24.Name = "lbl_24"
        Me.lbl_24.Size = New System.Drawing.Size(19, 13)
        Me.lbl_24.TabIndex = 265
        Me.lbl_24.Text = "24"
        'pb_direction_red
        Me.pb_direction_red.Image = CType(resources.GetObject("pb_direction_red.Image"), System.Drawing.Image)
        Me.pb_direction_red.Location = New System.Drawing.Point(678, 163)
        Me.pb_direction_red.Name = "pb_direction_red"
        Me.pb_direction_red.Size = New System.Drawing.Size(40, 31)
        Me.pb_direction_red.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_direction_red.TabIndex = 281
        Me.pb_direction_red.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_direction_red, "Checker route for Red")
        'pb_direction_black
        Me.pb_direction_black.Image = CType(resources.GetObject("pb_direction_black.Image"), System.Drawing.Image)
        Me.pb_direction_black.Location = New System.Drawing.Point(678, 388)
        Me.pb_direction_black.Name = "pb_direction_black"
        Me.pb_direction_black.Size = New System.Drawing.Size(40, 31)
        Me.pb_direction_black.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_direction_black.TabIndex = 282
        Me.pb_direction_black.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_direction_black, "Checker route for Black")
        'lst_history
        Me.lst_history.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lst_history.FormattingEnabled = True
        Me.lst_history.HorizontalScrollbar = True
        Me.lst_history.Location = New System.Drawing.Point(672, 223)
        Me.lst_history.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.lst_history.Name = "lst_history"
        Me.lst_history.Size = New System.Drawing.Size(217, 134)
        Me.lst_history.TabIndex = 283
        Me.ToolTip.SetToolTip(Me.lst_history, "Game log Action list")
        'btn_clear
        Me.btn_clear.Location = New System.Drawing.Point(863, 212)
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Size = New System.Drawing.Size(24, 9)
        Me.btn_clear.TabIndex = 284
        Me.ToolTip.SetToolTip(Me.btn_clear, "Clear log action list")
        Me.btn_clear.UseVisualStyleBackColor = True
        'pb_blackbox
        Me.pb_blackbox.Image = CType(resources.GetObject("pb_blackbox.Image"), System.Drawing.Image)
        Me.pb_blackbox.Location = New System.Drawing.Point(728, 364)
        Me.pb_blackbox.Name = "pb_blackbox"
        Me.pb_blackbox.Size = New System.Drawing.Size(92, 82)
        Me.pb_blackbox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_blackbox.TabIndex = 272
        Me.pb_blackbox.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_blackbox, "Black Checker Box")
        'pb_redbox
        Me.pb_redbox.Image = CType(resources.GetObject("pb_redbox.Image"), System.Drawing.Image)
        Me.pb_redbox.Location = New System.Drawing.Point(728, 136)
        Me.pb_redbox.Name = "pb_redbox"
        Me.pb_redbox.Size = New System.Drawing.Size(92, 82)
        Me.pb_redbox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_redbox.TabIndex = 273
        Me.pb_redbox.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_redbox, "Red Checker Box")
        'pb_red_bear
        Me.pb_red_bear.Image = CType(resources.GetObject("pb_red_bear.Image"), System.Drawing.Image)
        Me.pb_red_bear.Location = New System.Drawing.Point(827, 158)
        Me.pb_red_bear.Name = "pb_red_bear"
        Me.pb_red_bear.Size = New System.Drawing.Size(60, 39)
        Me.pb_red_bear.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_red_bear.TabIndex = 285
        Me.pb_red_bear.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_red_bear, "Red can ""Bear Off"" Checkers")
        Me.pb_red_bear.Visible = False
        'pb_black_bear
        Me.pb_black_bear.Image = CType(resources.GetObject("pb_black_bear.Image"), System.Drawing.Image)
        Me.pb_black_bear.Location = New System.Drawing.Point(829, 384)
        Me.pb_black_bear.Name = "pb_black_bear"
        Me.pb_black_bear.Size = New System.Drawing.Size(60, 39)
        Me.pb_black_bear.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_black_bear.TabIndex = 286
        Me.pb_black_bear.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_black_bear, "Black can ""Bear Off"" Checkers")
        Me.pb_black_bear.Visible = False
        'pb_undo
        Me.pb_undo.Image = CType(resources.GetObject("pb_undo.Image"), System.Drawing.Image)
        Me.pb_undo.Location = New System.Drawing.Point(856, 551)
        Me.pb_undo.Name = "pb_undo"
        Me.pb_undo.Size = New System.Drawing.Size(28, 23)
        Me.pb_undo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_undo.TabIndex = 287
        Me.pb_undo.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_undo, "Take back Move")
        'pb_new_game
        Me.pb_new_game.Image = CType(resources.GetObject("pb_new_game.Image"), System.Drawing.Image)
        Me.pb_new_game.Location = New System.Drawing.Point(856, 31)
        Me.pb_new_game.Name = "pb_new_game"
        Me.pb_new_game.Size = New System.Drawing.Size(32, 33)
        Me.pb_new_game.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_new_game.TabIndex = 288
        Me.pb_new_game.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_new_game, "New game")
        'pb_rec_record
        Me.pb_rec_record.Enabled = False
        Me.pb_rec_record.Image = CType(resources.GetObject("pb_rec_record.Image"), System.Drawing.Image)
        Me.pb_rec_record.Location = New System.Drawing.Point(2, 4)
        Me.pb_rec_record.Name = "pb_rec_record"
        Me.pb_rec_record.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_record.TabIndex = 294
        Me.pb_rec_record.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_record, "Record current Game")
        'pb_rec_stop
        Me.pb_rec_stop.Enabled = False
        Me.pb_rec_stop.Image = CType(resources.GetObject("pb_rec_stop.Image"), System.Drawing.Image)
        Me.pb_rec_stop.Location = New System.Drawing.Point(24, 4)
        Me.pb_rec_stop.Name = "pb_rec_stop"
        Me.pb_rec_stop.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_stop.TabIndex = 291
        Me.pb_rec_stop.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_stop, "Stop recording Game")
        'pb_rec_play
        Me.pb_rec_play.Enabled = False
        Me.pb_rec_play.Image = CType(resources.GetObject("pb_rec_play.Image"), System.Drawing.Image)
        Me.pb_rec_play.Location = New System.Drawing.Point(46, 4)
        Me.pb_rec_play.Name = "pb_rec_play"
        Me.pb_rec_play.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_play.TabIndex = 289
        Me.pb_rec_play.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_play, "Continue recorded moves")
        'pb_rec_pause
        Me.pb_rec_pause.Enabled = False
        Me.pb_rec_pause.Image = CType(resources.GetObject("pb_rec_pause.Image"), System.Drawing.Image)
        Me.pb_rec_pause.Location = New System.Drawing.Point(68, 4)
        Me.pb_rec_pause.Name = "pb_rec_pause"
        Me.pb_rec_pause.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_pause.TabIndex = 290
        Me.pb_rec_pause.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_pause, "Pause recorded moves")
        'pb_rec_back2start
        Me.pb_rec_back2start.Enabled = False
        Me.pb_rec_back2start.Image = CType(resources.GetObject("pb_rec_back2start.Image"), System.Drawing.Image)
        Me.pb_rec_back2start.Location = New System.Drawing.Point(90, 4)
        Me.pb_rec_back2start.Name = "pb_rec_back2start"
        Me.pb_rec_back2start.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_back2start.TabIndex = 292
        Me.pb_rec_back2start.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_back2start, "Back to beginning of recorded Game")
        'pb_rec_move2end
        Me.pb_rec_move2end.Enabled = False
        Me.pb_rec_move2end.Image = CType(resources.GetObject("pb_rec_move2end.Image"), System.Drawing.Image)
        Me.pb_rec_move2end.Location = New System.Drawing.Point(112, 4)
        Me.pb_rec_move2end.Name = "pb_rec_move2end"
        Me.pb_rec_move2end.Size = New System.Drawing.Size(22, 24)
        Me.pb_rec_move2end.TabIndex = 293
        Me.pb_rec_move2end.TabStop = False
        Me.ToolTip.SetToolTip(Me.pb_rec_move2end, "Move to end of recorded game")
        'cmb_play_speed
        Me.cmb_play_speed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_play_speed.Enabled = False
        Me.cmb_play_speed.FormattingEnabled = True
        Me.cmb_play_speed.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.cmb_play_speed.Location = New System.Drawing.Point(136, 5)
        Me.cmb_play_speed.Name = "cmb_play_speed"
        Me.cmb_play_speed.Size = New System.Drawing.Size(32, 21)
        Me.cmb_play_speed.TabIndex = 296
        Me.ToolTip.SetToolTip(Me.cmb_play_speed, "Playspeed in Seconds (0=Step by Step)")
        'lbl_redbox_count
        Me.lbl_redbox_count.AutoSize = True
        Me.lbl_redbox_count.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_redbox_count.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_redbox_count.ForeColor = System.Drawing.Color.White
        Me.lbl_redbox_count.Location = New System.Drawing.Point(764, 195)
        Me.lbl_redbox_count.Name = "lbl_redbox_count"
        Me.lbl_redbox_count.Size = New System.Drawing.Size(19, 13)
        Me.lbl_redbox_count.TabIndex = 274
        Me.lbl_redbox_count.Text = "15"
        'lbl_blackbox_count
        Me.lbl_blackbox_count.AutoSize = True
        Me.lbl_blackbox_count.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_blackbox_count.ForeColor = System.Drawing.Color.White
        Me.lbl_blackbox_count.Location = New System.Drawing.Point(765, 423)
        Me.lbl_blackbox_count.Name = "lbl_blackbox_count"
        Me.lbl_blackbox_count.Size = New System.Drawing.Size(19, 13)
        Me.lbl_blackbox_count.TabIndex = 275
        Me.lbl_blackbox_count.Text = "15"
        'pb_blotbox_red
        Me.pb_blotbox_red.BackColor = System.Drawing.Color.Transparent
        Me.pb_blotbox_red.Location = New System.Drawing.Point(311, 242)
        Me.pb_blotbox_red.Name = "pb_blotbox_red"
        Me.pb_blotbox_red.Size = New System.Drawing.Size(49, 49)
        Me.pb_blotbox_red.TabIndex = 277
        Me.pb_blotbox_red.TabStop = False
        'pb_blotbox_black
        Me.pb_blotbox_black.BackColor = System.Drawing.Color.Transparent
        Me.pb_blotbox_black.Location = New System.Drawing.Point(312, 318)
        Me.pb_blotbox_black.Name = "pb_blotbox_black"
        Me.pb_blotbox_black.Size = New System.Drawing.Size(49, 49)
        Me.pb_blotbox_black.TabIndex = 278
        Me.pb_blotbox_black.TabStop = False
        'lbl_blotbox_red
        Me.lbl_blotbox_red.AutoSize = True
        Me.lbl_blotbox_red.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_blotbox_red.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_blotbox_red.ForeColor = System.Drawing.Color.White
        Me.lbl_blotbox_red.Location = New System.Drawing.Point(324, 294)
        Me.lbl_blotbox_red.Name = "lbl_blotbox_red"
        Me.lbl_blotbox_red.Size = New System.Drawing.Size(19, 13)
        Me.lbl_blotbox_red.TabIndex = 279
        Me.lbl_blotbox_red.Text = "00"
        Me.lbl_blotbox_red.Visible = False
        'lbl_blotbox_black
        Me.lbl_blotbox_black.AutoSize = True
        Me.lbl_blotbox_black.BackColor = System.Drawing.Color.FromArgb(CType(CType(73, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.lbl_blotbox_black.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lbl_blotbox_black.ForeColor = System.Drawing.Color.White
        Me.lbl_blotbox_black.Location = New System.Drawing.Point(324, 370)
        Me.lbl_blotbox_black.Name = "lbl_blotbox_black"
        Me.lbl_blotbox_black.Size = New System.Drawing.Size(19, 13)
        Me.lbl_blotbox_black.TabIndex = 280
        Me.lbl_blotbox_black.Text = "00"
        Me.lbl_blotbox_black.Visible = False
        'status
        Me.status.Name = "status"
        Me.status.Size = New System.Drawing.Size(0, 17)
        'lbl_status
        Me.lbl_status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.status})
        Me.lbl_status.Location = New System.Drawing.Point(0, 586)
        Me.lbl_status.Name = "lbl_status"
        Me.lbl_status.Size = New System.Drawing.Size(899, 22)
        Me.lbl_status.TabIndex = 81
        Me.lbl_status.Text = "StatusStrip1"
        'PlayTimer
        Me.PlayTimer.Interval = 3000
        'Panel1
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.cmb_play_speed)
        Me.Panel1.Controls.Add(Me.pb_rec_record)
        Me.Panel1.Controls.Add(Me.pb_rec_stop)
        Me.Panel1.Controls.Add(Me.pb_rec_play)
        Me.Panel1.Controls.Add(Me.pb_rec_pause)
        Me.Panel1.Controls.Add(Me.pb_rec_back2start)
        Me.Panel1.Controls.Add(Me.pb_rec_move2end)
        Me.Panel1.Location = New System.Drawing.Point(678, 31)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 32)
        Me.Panel1.TabIndex = 297
        'pb_groene_vink
        Me.pb_groene_vink.Image = CType(resources.GetObject("pb_groene_vink.Image"), System.Drawing.Image)
        Me.pb_groene_vink.Location = New System.Drawing.Point(838, 252)
        Me.pb_groene_vink.Name = "pb_groene_vink"
        Me.pb_groene_vink.Size = New System.Drawing.Size(35, 35)
        Me.pb_groene_vink.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_groene_vink.TabIndex = 300
        Me.pb_groene_vink.TabStop = False
        Me.pb_groene_vink.Visible = False
        'pb_park_vink
        Me.pb_park_vink.Image = CType(resources.GetObject("pb_park_vink.Image"), System.Drawing.Image)
        Me.pb_park_vink.Location = New System.Drawing.Point(838, 252)
        Me.pb_park_vink.Name = "pb_park_vink"
        Me.pb_park_vink.Size = New System.Drawing.Size(35, 35)
        Me.pb_park_vink.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_park_vink.TabIndex = 299
        Me.pb_park_vink.TabStop = False
        Me.pb_park_vink.Visible = False
        'focuskader
        Me.focuskader.ErrorImage = Nothing
        Me.focuskader.Image = CType(resources.GetObject("focuskader.Image"), System.Drawing.Image)
        Me.focuskader.Location = New System.Drawing.Point(756, 252)
        Me.focuskader.Name = "focuskader"
        Me.focuskader.Size = New System.Drawing.Size(39, 39)
        Me.focuskader.TabIndex = 298
        Me.focuskader.TabStop = False
        Me.focuskader.Visible = False
        'lbl_plus2
        Me.lbl_plus2.AutoSize = True
        Me.lbl_plus2.Location = New System.Drawing.Point(801, 264)
        Me.lbl_plus2.Name = "lbl_plus2"
        Me.lbl_plus2.Size = New System.Drawing.Size(25, 13)
        Me.lbl_plus2.TabIndex = 302
        Me.lbl_plus2.Text = "5+2"
        'lbl_plus3
        Me.lbl_plus3.AutoSize = True
        Me.lbl_plus3.Location = New System.Drawing.Point(801, 256)
        Me.lbl_plus3.Name = "lbl_plus3"
        Me.lbl_plus3.Size = New System.Drawing.Size(25, 13)
        Me.lbl_plus3.TabIndex = 303
        Me.lbl_plus3.Text = "5+2"
        'lbl_plus1
        Me.lbl_plus1.AutoSize = True
        Me.lbl_plus1.Location = New System.Drawing.Point(801, 251)
        Me.lbl_plus1.Name = "lbl_plus1"
        Me.lbl_plus1.Size = New System.Drawing.Size(25, 13)
        Me.lbl_plus1.TabIndex = 301
        Me.lbl_plus1.Text = "5+2"
        'grp_progression
        Me.grp_progression.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.grp_progression.Controls.Add(Me.lbl_pgr)
        Me.grp_progression.Controls.Add(Me.pgr_bar)
        Me.grp_progression.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grp_progression.Location = New System.Drawing.Point(678, 258)
        Me.grp_progression.Name = "grp_progression"
        Me.grp_progression.Size = New System.Drawing.Size(217, 63)
        Me.grp_progression.TabIndex = 305
        Me.grp_progression.TabStop = False
        Me.grp_progression.Text = "Progression:"
        Me.grp_progression.Visible = False
        'lbl_pgr
        Me.lbl_pgr.AutoSize = True
        Me.lbl_pgr.Location = New System.Drawing.Point(11, 45)
        Me.lbl_pgr.Name = "lbl_pgr"
        Me.lbl_pgr.Size = New System.Drawing.Size(38, 13)
        Me.lbl_pgr.TabIndex = 1
        Me.lbl_pgr.Text = "lbl_pgr"
        'pgr_bar
        Me.pgr_bar.Location = New System.Drawing.Point(14, 16)
        Me.pgr_bar.MarqueeAnimationSpeed = 0
        Me.pgr_bar.Name = "pgr_bar"
        Me.pgr_bar.Size = New System.Drawing.Size(190, 19)
        Me.pgr_bar.TabIndex = 0
        'pb_red_cross
        Me.pb_red_cross.BackColor = System.Drawing.Color.Transparent
        Me.pb_red_cross.Image = CType(resources.GetObject("pb_red_cross.Image"), System.Drawing.Image)
        Me.pb_red_cross.Location = New System.Drawing.Point(720, 252)
        Me.pb_red_cross.Name = "pb_red_cross"
        Me.pb_red_cross.Size = New System.Drawing.Size(40, 40)
        Me.pb_red_cross.TabIndex = 304
        Me.pb_red_cross.TabStop = False
        Me.pb_red_cross.Visible = False
        'BackGammon
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(899, 608)
        Me.Controls.Add(Me.lst_history)
        Me.Controls.Add(Me.pb_undo)
        Me.Controls.Add(Me.pb_new_game)
        Me.Controls.Add(Me.lbl_blackbox_count)
        Me.Controls.Add(Me.pb_black_bear)
        Me.Controls.Add(Me.pb_red_bear)
        Me.Controls.Add(Me.btn_clear)
        Me.Controls.Add(Me.pb_direction_black)
        Me.Controls.Add(Me.pb_direction_red)
        Me.Controls.Add(Me.lbl_blotbox_black)
        Me.Controls.Add(Me.lbl_blotbox_red)
        Me.Controls.Add(Me.pb_blotbox_black)
        Me.Controls.Add(Me.pb_blotbox_red)
        Me.Controls.Add(Me.lbl_redbox_count)
        Me.Controls.Add(Me.pb_redbox)
        Me.Controls.Add(Me.grp_opponent)
        Me.Controls.Add(Me.lbl_24)
        Me.Controls.Add(Me.lbl_11)
        Me.Controls.Add(Me.lbl_12)
        Me.Controls.Add(Me.lbl_13)
        Me.Controls.Add(Me.lbl_14)
        Me.Controls.Add(Me.lbl_15)
        Me.Controls.Add(Me.lbl_16)
        Me.Controls.Add(Me.lbl_17)
        Me.Controls.Add(Me.lbl_18)
        Me.Controls.Add(Me.lbl_19)
        Me.Controls.Add(Me.lbl_20)
        Me.Controls.Add(Me.lbl_21)
        Me.Controls.Add(Me.lbl_22)
        Me.Controls.Add(Me.lbl_23)
        Me.Controls.Add(Me.lbl_9)
        Me.Controls.Add(Me.lbl_10)
        Me.Controls.Add(Me.lbl_2)
        Me.Controls.Add(Me.lbl_3)
        Me.Controls.Add(Me.lbl_4)
        Me.Controls.Add(Me.lbl_5)
        Me.Controls.Add(Me.lbl_6)
        Me.Controls.Add(Me.lbl_7)
        Me.Controls.Add(Me.lbl_8)
        Me.Controls.Add(Me.lbl_1)
        Me.Controls.Add(Me.Die2)
        Me.Controls.Add(Me.Die1)
        Me.Controls.Add(Me.grp_directions)
        Me.Controls.Add(Me.Red2)
        Me.Controls.Add(Me.Red3)
        Me.Controls.Add(Me.Red4)
        Me.Controls.Add(Me.Red5)
        Me.Controls.Add(Me.Red6)
        Me.Controls.Add(Me.Red7)
        Me.Controls.Add(Me.Red8)
        Me.Controls.Add(Me.Red9)
        Me.Controls.Add(Me.Red10)
        Me.Controls.Add(Me.Red11)
        Me.Controls.Add(Me.Red12)
        Me.Controls.Add(Me.Red13)
        Me.Controls.Add(Me.Red14)
        Me.Controls.Add(Me.Red15)
        Me.Controls.Add(Me.Red1)
        Me.Controls.Add(Me.Point22_04)
        Me.Controls.Add(Me.Point22_03)
        Me.Controls.Add(Me.Point22_02)
        Me.Controls.Add(Me.Point22_01)
        Me.Controls.Add(Me.Point22_05)
        Me.Controls.Add(Me.Point21_04)
        Me.Controls.Add(Me.Point21_03)
        Me.Controls.Add(Me.Point21_02)
        Me.Controls.Add(Me.Point21_01)
        Me.Controls.Add(Me.Point21_05)
        Me.Controls.Add(Me.Point20_04)
        Me.Controls.Add(Me.Point20_03)
        Me.Controls.Add(Me.Point20_02)
        Me.Controls.Add(Me.Point20_01)
        Me.Controls.Add(Me.Point20_05)
        Me.Controls.Add(Me.Point19_04)
        Me.Controls.Add(Me.Point19_03)
        Me.Controls.Add(Me.Point19_02)
        Me.Controls.Add(Me.Point19_01)
        Me.Controls.Add(Me.Point19_05)
        Me.Controls.Add(Me.Point18_04)
        Me.Controls.Add(Me.Point18_03)
        Me.Controls.Add(Me.Point18_02)
        Me.Controls.Add(Me.Point18_01)
        Me.Controls.Add(Me.Point18_05)
        Me.Controls.Add(Me.Point17_04)
        Me.Controls.Add(Me.Point17_03)
        Me.Controls.Add(Me.Point17_02)
        Me.Controls.Add(Me.Point17_01)
        Me.Controls.Add(Me.Point17_05)
        Me.Controls.Add(Me.Point16_04)
        Me.Controls.Add(Me.Point16_03)
        Me.Controls.Add(Me.Point16_02)
        Me.Controls.Add(Me.Point16_01)
        Me.Controls.Add(Me.Point16_05)
        Me.Controls.Add(Me.Point15_04)
        Me.Controls.Add(Me.Point15_03)
        Me.Controls.Add(Me.Point15_02)
        Me.Controls.Add(Me.Point15_01)
        Me.Controls.Add(Me.Point15_05)
        Me.Controls.Add(Me.Point14_04)
        Me.Controls.Add(Me.Point14_03)
        Me.Controls.Add(Me.Point14_02)
        Me.Controls.Add(Me.Point14_01)
        Me.Controls.Add(Me.Point14_05)
        Me.Controls.Add(Me.Point13_04)
        Me.Controls.Add(Me.Point13_03)
        Me.Controls.Add(Me.Point13_02)
        Me.Controls.Add(Me.Point13_01)
        Me.Controls.Add(Me.Point13_05)
        Me.Controls.Add(Me.Point12_04)
        Me.Controls.Add(Me.Point12_03)
        Me.Controls.Add(Me.Point12_02)
        Me.Controls.Add(Me.Point12_01)
        Me.Controls.Add(Me.Point12_05)
        Me.Controls.Add(Me.Point11_02)
        Me.Controls.Add(Me.Point11_03)
        Me.Controls.Add(Me.Point11_04)
        Me.Controls.Add(Me.Point11_05)
        Me.Controls.Add(Me.Point11_01)
        Me.Controls.Add(Me.Point10_02)
        Me.Controls.Add(Me.Point10_03)
        Me.Controls.Add(Me.Point10_04)
        Me.Controls.Add(Me.Point10_05)
        Me.Controls.Add(Me.Point10_01)
        Me.Controls.Add(Me.Point09_02)
        Me.Controls.Add(Me.Point09_03)
        Me.Controls.Add(Me.Point09_04)
        Me.Controls.Add(Me.Point09_05)
        Me.Controls.Add(Me.Point09_01)
        Me.Controls.Add(Me.Point08_02)
        Me.Controls.Add(Me.Point08_03)
        Me.Controls.Add(Me.Point08_04)
        Me.Controls.Add(Me.Point08_05)
        Me.Controls.Add(Me.Point08_01)
        Me.Controls.Add(Me.Point07_02)
        Me.Controls.Add(Me.Point07_03)
        Me.Controls.Add(Me.Point07_04)
        Me.Controls.Add(Me.Point07_05)
        Me.Controls.Add(Me.Point07_01)
        Me.Controls.Add(Me.Point06_02)
        Me.Controls.Add(Me.Point06_03)
        Me.Controls.Add(Me.Point06_04)
        Me.Controls.Add(Me.Point06_05)
        Me.Controls.Add(Me.Point06_01)
        Me.Controls.Add(Me.Point05_02)
        Me.Controls.Add(Me.Point05_03)
        Me.Controls.Add(Me.Point05_04)
        Me.Controls.Add(Me.Point05_05)
        Me.Controls.Add(Me.Point05_01)
        Me.Controls.Add(Me.Point04_02)
        Me.Controls.Add(Me.Point04_03)
        Me.Controls.Add(Me.Point04_04)
        Me.Controls.Add(Me.Point04_05)
        Me.Controls.Add(Me.Point04_01)
        Me.Controls.Add(Me.Point03_02)
        Me.Controls.Add(Me.Point03_03)
        Me.Controls.Add(Me.Point03_04)
        Me.Controls.Add(Me.Point03_05)
        Me.Controls.Add(Me.Point03_01)
        Me.Controls.Add(Me.Point02_02)
        Me.Controls.Add(Me.Point02_03)
        Me.Controls.Add(Me.Point02_04)
        Me.Controls.Add(Me.Point02_05)
        Me.Controls.Add(Me.Point02_01)
        Me.Controls.Add(Me.Point01_02)
        Me.Controls.Add(Me.Point01_03)
        Me.Controls.Add(Me.Point01_04)
        Me.Controls.Add(Me.Point01_05)
        Me.Controls.Add(Me.Point01_01)
        Me.Controls.Add(Me.Point23_04)
        Me.Controls.Add(Me.Point23_03)
        Me.Controls.Add(Me.Point23_02)
        Me.Controls.Add(Me.Point23_01)
        Me.Controls.Add(Me.Point23_05)
        Me.Controls.Add(Me.Point00_02)
        Me.Controls.Add(Me.Point00_03)
        Me.Controls.Add(Me.Point00_04)
        Me.Controls.Add(Me.Point00_05)
        Me.Controls.Add(Me.Point00_01)
        Me.Controls.Add(Me.lbl_status)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.pb_blackbox)
        Me.Controls.Add(Me.Black2)
        Me.Controls.Add(Me.Black3)
        Me.Controls.Add(Me.Black4)
        Me.Controls.Add(Me.Black5)
        Me.Controls.Add(Me.Black6)
        Me.Controls.Add(Me.Black7)
        Me.Controls.Add(Me.Black8)
        Me.Controls.Add(Me.Black9)
        Me.Controls.Add(Me.Black10)
        Me.Controls.Add(Me.Black11)
        Me.Controls.Add(Me.Black12)
        Me.Controls.Add(Me.Black13)
        Me.Controls.Add(Me.Black14)
        Me.Controls.Add(Me.Black15)
        Me.Controls.Add(Me.Black1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pb_groene_vink)
        Me.Controls.Add(Me.pb_park_vink)
        Me.Controls.Add(Me.focuskader)
        Me.Controls.Add(Me.lbl_plus2)
        Me.Controls.Add(Me.lbl_plus3)
        Me.Controls.Add(Me.lbl_plus1)
        Me.Controls.Add(Me.grp_progression)
        Me.Controls.Add(Me.pb_red_cross)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "BackGammon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BackGammon"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.Point00_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point00_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point00_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point00_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point00_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point23_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point23_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point23_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point23_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point23_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point01_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point01_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point01_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point01_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point01_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point02_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point02_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point02_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point02_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point02_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point03_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point03_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point03_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point03_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point03_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point04_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point04_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point04_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point04_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point04_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point05_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point05_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point05_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point05_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point05_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point11_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point11_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point11_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point11_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point11_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point10_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point10_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point10_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point10_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point10_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point09_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point09_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point09_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point09_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point09_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point08_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point08_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point08_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point08_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point08_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point07_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point07_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point07_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point07_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point07_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point06_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point06_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point06_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point06_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point06_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point12_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point12_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point12_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point12_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point12_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point13_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point13_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point13_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point13_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point13_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point14_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point14_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point14_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point14_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point14_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point15_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point15_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point15_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point15_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point15_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point16_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point16_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point16_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point16_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point16_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point17_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point17_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point17_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point17_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point17_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point18_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point18_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point18_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point18_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point18_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point19_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point19_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point19_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point19_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point19_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point20_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point20_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point20_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point20_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point20_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point21_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point21_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point21_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point21_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point21_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point22_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point22_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point22_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point22_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Point22_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Black2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_directions.ResumeLayout(False)
        Me.grp_directions.PerformLayout()
        CType(Me.pb_crown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctCurrKleur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Die1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Die2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_opponent.ResumeLayout(False)
        Me.grp_opponent.PerformLayout()
        CType(Me.pb_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_direction_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_direction_black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_blackbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_redbox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_red_bear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_black_bear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_new_game, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_record, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_stop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_play, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_pause, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_back2start, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_rec_move2end, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_blotbox_red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_blotbox_black, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lbl_status.ResumeLayout(False)
        Me.lbl_status.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pb_groene_vink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_park_vink, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.focuskader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_progression.ResumeLayout(False)
        Me.grp_progression.PerformLayout()
        CType(Me.pb_red_cross, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
