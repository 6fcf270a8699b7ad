Namespace Alquerque
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainFrm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Me.pb_B04 = New System.Windows.Forms.PictureBox()
        Me.pb_D04 = New System.Windows.Forms.PictureBox()
        Me.pb_C05 = New System.Windows.Forms.PictureBox()
        Me.pb_C04 = New System.Windows.Forms.PictureBox()
        Me.pb_E05 = New System.Windows.Forms.PictureBox()
        Me.pb_E04 = New System.Windows.Forms.PictureBox()
        Me.pb_E03 = New System.Windows.Forms.PictureBox()
        Me.pb_E02 = New System.Windows.Forms.PictureBox()
        Me.pb_E01 = New System.Windows.Forms.PictureBox()
        Me.pb_D05 = New System.Windows.Forms.PictureBox()
        Me.pb_D03 = New System.Windows.Forms.PictureBox()
        Me.pb_D02 = New System.Windows.Forms.PictureBox()
        Me.pb_D01 = New System.Windows.Forms.PictureBox()
        Me.pb_C02 = New System.Windows.Forms.PictureBox()
        Me.pb_C01 = New System.Windows.Forms.PictureBox()
        Me.pb_B01 = New System.Windows.Forms.PictureBox()
        Me.pb_B02 = New System.Windows.Forms.PictureBox()
        Me.pb_B03 = New System.Windows.Forms.PictureBox()
        Me.pb_B05 = New System.Windows.Forms.PictureBox()
        Me.pb_A05 = New System.Windows.Forms.PictureBox()
        Me.pb_A04 = New System.Windows.Forms.PictureBox()
        Me.pb_A03 = New System.Windows.Forms.PictureBox()
        Me.pb_A02 = New System.Windows.Forms.PictureBox()
        Me.pb_A01 = New System.Windows.Forms.PictureBox()
        Me.pb_C03 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopGame = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveCurrentGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadPreviousGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveSavedGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GameRulesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutProfessorFinkelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfessorFinkelsAgonGameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutAgonTheQueensGuardsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pb_ghost = New System.Windows.Forms.PictureBox()
        Me.lbl_current_player = New System.Windows.Forms.Label()
        Me.pctCurrPlayer = New System.Windows.Forms.PictureBox()
        Me.txt_info = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pb_draw_button = New System.Windows.Forms.PictureBox()
        Me.pb_yield_button = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pb_yield = New System.Windows.Forms.PictureBox()
        Me.pb_new_game = New System.Windows.Forms.PictureBox()
        Me.focus_kader2 = New System.Windows.Forms.PictureBox()
        Me.focus_kader1 = New System.Windows.Forms.PictureBox()
        Me.pb_park = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pb_undo = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.red_moves = New System.Windows.Forms.TextBox()
        Me.yellow_moves = New System.Windows.Forms.TextBox()
        Me.pb_crown = New System.Windows.Forms.PictureBox()
        Me.WasteBin = New System.Windows.Forms.PictureBox()
        Me.pb_temp = New System.Windows.Forms.PictureBox()
        Me.forgo_move = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pb_B04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_D04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_C05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_C04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_E05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_E04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_E03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_E02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_E01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_D05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_D03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_D02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_D01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_C02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_C01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_B01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_B02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_B03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_B05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_A05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_A04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_A03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_A02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_A01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_C03, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        CType(Me.pb_ghost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctCurrPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pb_draw_button, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_yield_button, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_yield, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_new_game, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.focus_kader2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.focus_kader1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_park, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_crown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WasteBin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_temp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.forgo_move, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb_B04
        '
        Me.pb_B04.BackColor = System.Drawing.Color.Transparent
        Me.pb_B04.Image = CType(resources.GetObject("pb_B04.Image"), System.Drawing.Image)
        Me.pb_B04.Location = New System.Drawing.Point(389, 177)
        Me.pb_B04.Name = "pb_B04"
        Me.pb_B04.Size = New System.Drawing.Size(50, 50)
        Me.pb_B04.TabIndex = 0
        Me.pb_B04.TabStop = False
        '
        'pb_D04
        '
        Me.pb_D04.BackColor = System.Drawing.Color.Transparent
        Me.pb_D04.Image = CType(resources.GetObject("pb_D04.Image"), System.Drawing.Image)
        Me.pb_D04.Location = New System.Drawing.Point(390, 404)
        Me.pb_D04.Name = "pb_D04"
        Me.pb_D04.Size = New System.Drawing.Size(50, 50)
        Me.pb_D04.TabIndex = 1
        Me.pb_D04.TabStop = False
        '
        'pb_C05
        '
        Me.pb_C05.BackColor = System.Drawing.Color.Transparent
        Me.pb_C05.Image = CType(resources.GetObject("pb_C05.Image"), System.Drawing.Image)
        Me.pb_C05.Location = New System.Drawing.Point(503, 290)
        Me.pb_C05.Name = "pb_C05"
        Me.pb_C05.Size = New System.Drawing.Size(50, 50)
        Me.pb_C05.TabIndex = 2
        Me.pb_C05.TabStop = False
        '
        'pb_C04
        '
        Me.pb_C04.BackColor = System.Drawing.Color.Transparent
        Me.pb_C04.Image = CType(resources.GetObject("pb_C04.Image"), System.Drawing.Image)
        Me.pb_C04.Location = New System.Drawing.Point(389, 290)
        Me.pb_C04.Name = "pb_C04"
        Me.pb_C04.Size = New System.Drawing.Size(50, 50)
        Me.pb_C04.TabIndex = 3
        Me.pb_C04.TabStop = False
        '
        'pb_E05
        '
        Me.pb_E05.BackColor = System.Drawing.Color.Transparent
        Me.pb_E05.Image = CType(resources.GetObject("pb_E05.Image"), System.Drawing.Image)
        Me.pb_E05.Location = New System.Drawing.Point(503, 516)
        Me.pb_E05.Name = "pb_E05"
        Me.pb_E05.Size = New System.Drawing.Size(50, 50)
        Me.pb_E05.TabIndex = 4
        Me.pb_E05.TabStop = False
        '
        'pb_E04
        '
        Me.pb_E04.BackColor = System.Drawing.Color.Transparent
        Me.pb_E04.Image = CType(resources.GetObject("pb_E04.Image"), System.Drawing.Image)
        Me.pb_E04.Location = New System.Drawing.Point(390, 516)
        Me.pb_E04.Name = "pb_E04"
        Me.pb_E04.Size = New System.Drawing.Size(50, 50)
        Me.pb_E04.TabIndex = 5
        Me.pb_E04.TabStop = False
        '
        'pb_E03
        '
        Me.pb_E03.BackColor = System.Drawing.Color.Transparent
        Me.pb_E03.Image = CType(resources.GetObject("pb_E03.Image"), System.Drawing.Image)
        Me.pb_E03.Location = New System.Drawing.Point(277, 516)
        Me.pb_E03.Name = "pb_E03"
        Me.pb_E03.Size = New System.Drawing.Size(50, 50)
        Me.pb_E03.TabIndex = 6
        Me.pb_E03.TabStop = False
        '
        'pb_E02
        '
        Me.pb_E02.BackColor = System.Drawing.Color.Transparent
        Me.pb_E02.Image = CType(resources.GetObject("pb_E02.Image"), System.Drawing.Image)
        Me.pb_E02.Location = New System.Drawing.Point(164, 516)
        Me.pb_E02.Name = "pb_E02"
        Me.pb_E02.Size = New System.Drawing.Size(50, 50)
        Me.pb_E02.TabIndex = 7
        Me.pb_E02.TabStop = False
        '
        'pb_E01
        '
        Me.pb_E01.BackColor = System.Drawing.Color.Transparent
        Me.pb_E01.Image = CType(resources.GetObject("pb_E01.Image"), System.Drawing.Image)
        Me.pb_E01.Location = New System.Drawing.Point(51, 516)
        Me.pb_E01.Name = "pb_E01"
        Me.pb_E01.Size = New System.Drawing.Size(50, 50)
        Me.pb_E01.TabIndex = 8
        Me.pb_E01.TabStop = False
        '
        'pb_D05
        '
        Me.pb_D05.BackColor = System.Drawing.Color.Transparent
        Me.pb_D05.Image = CType(resources.GetObject("pb_D05.Image"), System.Drawing.Image)
        Me.pb_D05.Location = New System.Drawing.Point(503, 403)
        Me.pb_D05.Name = "pb_D05"
        Me.pb_D05.Size = New System.Drawing.Size(50, 50)
        Me.pb_D05.TabIndex = 9
        Me.pb_D05.TabStop = False
        '
        'pb_D03
        '
        Me.pb_D03.BackColor = System.Drawing.Color.Transparent
        Me.pb_D03.Image = CType(resources.GetObject("pb_D03.Image"), System.Drawing.Image)
        Me.pb_D03.Location = New System.Drawing.Point(277, 403)
        Me.pb_D03.Name = "pb_D03"
        Me.pb_D03.Size = New System.Drawing.Size(50, 50)
        Me.pb_D03.TabIndex = 10
        Me.pb_D03.TabStop = False
        '
        'pb_D02
        '
        Me.pb_D02.BackColor = System.Drawing.Color.Transparent
        Me.pb_D02.Image = CType(resources.GetObject("pb_D02.Image"), System.Drawing.Image)
        Me.pb_D02.Location = New System.Drawing.Point(164, 403)
        Me.pb_D02.Name = "pb_D02"
        Me.pb_D02.Size = New System.Drawing.Size(50, 50)
        Me.pb_D02.TabIndex = 11
        Me.pb_D02.TabStop = False
        '
        'pb_D01
        '
        Me.pb_D01.BackColor = System.Drawing.Color.Transparent
        Me.pb_D01.Image = CType(resources.GetObject("pb_D01.Image"), System.Drawing.Image)
        Me.pb_D01.Location = New System.Drawing.Point(51, 403)
        Me.pb_D01.Name = "pb_D01"
        Me.pb_D01.Size = New System.Drawing.Size(50, 50)
        Me.pb_D01.TabIndex = 12
        Me.pb_D01.TabStop = False
        '
        'pb_C02
        '
        Me.pb_C02.BackColor = System.Drawing.Color.Transparent
        Me.pb_C02.Image = CType(resources.GetObject("pb_C02.Image"), System.Drawing.Image)
        Me.pb_C02.Location = New System.Drawing.Point(164, 290)
        Me.pb_C02.Name = "pb_C02"
        Me.pb_C02.Size = New System.Drawing.Size(50, 50)
        Me.pb_C02.TabIndex = 13
        Me.pb_C02.TabStop = False
        '
        'pb_C01
        '
        Me.pb_C01.BackColor = System.Drawing.Color.Transparent
        Me.pb_C01.Image = CType(resources.GetObject("pb_C01.Image"), System.Drawing.Image)
        Me.pb_C01.Location = New System.Drawing.Point(51, 290)
        Me.pb_C01.Name = "pb_C01"
        Me.pb_C01.Size = New System.Drawing.Size(50, 50)
        Me.pb_C01.TabIndex = 14
        Me.pb_C01.TabStop = False
        '
        'pb_B01
        '
        Me.pb_B01.BackColor = System.Drawing.Color.Transparent
        Me.pb_B01.Image = CType(resources.GetObject("pb_B01.Image"), System.Drawing.Image)
        Me.pb_B01.Location = New System.Drawing.Point(51, 177)
        Me.pb_B01.Name = "pb_B01"
        Me.pb_B01.Size = New System.Drawing.Size(50, 50)
        Me.pb_B01.TabIndex = 15
        Me.pb_B01.TabStop = False
        '
        'pb_B02
        '
        Me.pb_B02.BackColor = System.Drawing.Color.Transparent
        Me.pb_B02.Image = CType(resources.GetObject("pb_B02.Image"), System.Drawing.Image)
        Me.pb_B02.Location = New System.Drawing.Point(164, 178)
        Me.pb_B02.Name = "pb_B02"
        Me.pb_B02.Size = New System.Drawing.Size(50, 50)
        Me.pb_B02.TabIndex = 16
        Me.pb_B02.TabStop = False
        '
        'pb_B03
        '
        Me.pb_B03.BackColor = System.Drawing.Color.Transparent
        Me.pb_B03.Image = CType(resources.GetObject("pb_B03.Image"), System.Drawing.Image)
        Me.pb_B03.Location = New System.Drawing.Point(277, 177)
        Me.pb_B03.Name = "pb_B03"
        Me.pb_B03.Size = New System.Drawing.Size(50, 50)
        Me.pb_B03.TabIndex = 17
        Me.pb_B03.TabStop = False
        '
        'pb_B05
        '
        Me.pb_B05.BackColor = System.Drawing.Color.Transparent
        Me.pb_B05.Image = CType(resources.GetObject("pb_B05.Image"), System.Drawing.Image)
        Me.pb_B05.Location = New System.Drawing.Point(503, 177)
        Me.pb_B05.Name = "pb_B05"
        Me.pb_B05.Size = New System.Drawing.Size(50, 50)
        Me.pb_B05.TabIndex = 18
        Me.pb_B05.TabStop = False
        '
        'pb_A05
        '
        Me.pb_A05.BackColor = System.Drawing.Color.Transparent
        Me.pb_A05.Image = CType(resources.GetObject("pb_A05.Image"), System.Drawing.Image)
        Me.pb_A05.Location = New System.Drawing.Point(503, 64)
        Me.pb_A05.Name = "pb_A05"
        Me.pb_A05.Size = New System.Drawing.Size(50, 50)
        Me.pb_A05.TabIndex = 19
        Me.pb_A05.TabStop = False
        '
        'pb_A04
        '
        Me.pb_A04.BackColor = System.Drawing.Color.Transparent
        Me.pb_A04.Image = CType(resources.GetObject("pb_A04.Image"), System.Drawing.Image)
        Me.pb_A04.Location = New System.Drawing.Point(390, 63)
        Me.pb_A04.Name = "pb_A04"
        Me.pb_A04.Size = New System.Drawing.Size(50, 50)
        Me.pb_A04.TabIndex = 20
        Me.pb_A04.TabStop = False
        '
        'pb_A03
        '
        Me.pb_A03.BackColor = System.Drawing.Color.Transparent
        Me.pb_A03.Image = CType(resources.GetObject("pb_A03.Image"), System.Drawing.Image)
        Me.pb_A03.Location = New System.Drawing.Point(277, 64)
        Me.pb_A03.Name = "pb_A03"
        Me.pb_A03.Size = New System.Drawing.Size(50, 50)
        Me.pb_A03.TabIndex = 21
        Me.pb_A03.TabStop = False
        '
        'pb_A02
        '
        Me.pb_A02.BackColor = System.Drawing.Color.Transparent
        Me.pb_A02.Image = CType(resources.GetObject("pb_A02.Image"), System.Drawing.Image)
        Me.pb_A02.Location = New System.Drawing.Point(164, 64)
        Me.pb_A02.Name = "pb_A02"
        Me.pb_A02.Size = New System.Drawing.Size(50, 50)
        Me.pb_A02.TabIndex = 22
        Me.pb_A02.TabStop = False
        '
        'pb_A01
        '
        Me.pb_A01.BackColor = System.Drawing.Color.Transparent
        Me.pb_A01.Image = CType(resources.GetObject("pb_A01.Image"), System.Drawing.Image)
        Me.pb_A01.Location = New System.Drawing.Point(51, 63)
        Me.pb_A01.Name = "pb_A01"
        Me.pb_A01.Size = New System.Drawing.Size(50, 50)
        Me.pb_A01.TabIndex = 23
        Me.pb_A01.TabStop = False
        '
        'pb_C03
        '
        Me.pb_C03.BackColor = System.Drawing.Color.Transparent
        Me.pb_C03.Location = New System.Drawing.Point(277, 290)
        Me.pb_C03.Name = "pb_C03"
        Me.pb_C03.Size = New System.Drawing.Size(50, 50)
        Me.pb_C03.TabIndex = 24
        Me.pb_C03.TabStop = False
        '
        'MenuStrip
        '
        Me.MenuStrip.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(985, 24)
        Me.MenuStrip.TabIndex = 95
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewGameToolStripMenuItem, Me.StopGame, Me.ToolStripMenuItem1, Me.SaveCurrentGameToolStripMenuItem, Me.LoadPreviousGameToolStripMenuItem, Me.RemoveSavedGameToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitGameToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewGameToolStripMenuItem
        '
        Me.NewGameToolStripMenuItem.Name = "NewGameToolStripMenuItem"
        Me.NewGameToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.NewGameToolStripMenuItem.Text = "New Game ..."
        '
        'StopGame
        '
        Me.StopGame.Enabled = False
        Me.StopGame.Name = "StopGame"
        Me.StopGame.Size = New System.Drawing.Size(197, 22)
        Me.StopGame.Text = "Stop Currrent Game"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(194, 6)
        '
        'SaveCurrentGameToolStripMenuItem
        '
        Me.SaveCurrentGameToolStripMenuItem.Name = "SaveCurrentGameToolStripMenuItem"
        Me.SaveCurrentGameToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.SaveCurrentGameToolStripMenuItem.Text = "Save Current Game ..."
        '
        'LoadPreviousGameToolStripMenuItem
        '
        Me.LoadPreviousGameToolStripMenuItem.Name = "LoadPreviousGameToolStripMenuItem"
        Me.LoadPreviousGameToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.LoadPreviousGameToolStripMenuItem.Text = "Load Previous Game ..."
        '
        'RemoveSavedGameToolStripMenuItem
        '
        Me.RemoveSavedGameToolStripMenuItem.Name = "RemoveSavedGameToolStripMenuItem"
        Me.RemoveSavedGameToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RemoveSavedGameToolStripMenuItem.Text = "Remove Saved Game ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'ExitGameToolStripMenuItem
        '
        Me.ExitGameToolStripMenuItem.Name = "ExitGameToolStripMenuItem"
        Me.ExitGameToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ExitGameToolStripMenuItem.Text = "Exit Game"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GameRulesToolStripMenuItem, Me.AboutProfessorFinkelToolStripMenuItem, Me.ProfessorFinkelsAgonGameToolStripMenuItem, Me.AboutAgonTheQueensGuardsToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'GameRulesToolStripMenuItem
        '
        Me.GameRulesToolStripMenuItem.Name = "GameRulesToolStripMenuItem"
        Me.GameRulesToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.GameRulesToolStripMenuItem.Text = "Game Rules ..."
        '
        'AboutProfessorFinkelToolStripMenuItem
        '
        Me.AboutProfessorFinkelToolStripMenuItem.Name = "AboutProfessorFinkelToolStripMenuItem"
        Me.AboutProfessorFinkelToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.AboutProfessorFinkelToolStripMenuItem.Text = "About Professor Irving Finkel ..."
        '
        'ProfessorFinkelsAgonGameToolStripMenuItem
        '
        Me.ProfessorFinkelsAgonGameToolStripMenuItem.Name = "ProfessorFinkelsAgonGameToolStripMenuItem"
        Me.ProfessorFinkelsAgonGameToolStripMenuItem.Size = New System.Drawing.Size(301, 22)
        Me.ProfessorFinkelsAgonGameToolStripMenuItem.Text = "Professor Finkel's Alquerque Game (PDF) ..."
        '
        'AboutAgonTheQueensGuardsToolStripMenuItem
        '
        Me.AboutAgonTheQueensGuardsToolStripMenuItem.Name = "AboutAgonTheQueensGuardsToolStripMenuItem"
        Me.AboutAgonTheQueensGuardsToolStripMenuItem.Size = New System.Drawing.Size(278, 22)
        Me.AboutAgonTheQueensGuardsToolStripMenuItem.Text = "About Alquerque ..."
        '
        'pb_ghost
        '
        Me.pb_ghost.BackColor = System.Drawing.Color.Transparent
        Me.pb_ghost.Image = CType(resources.GetObject("pb_ghost.Image"), System.Drawing.Image)
        Me.pb_ghost.Location = New System.Drawing.Point(598, 101)
        Me.pb_ghost.Name = "pb_ghost"
        Me.pb_ghost.Size = New System.Drawing.Size(50, 50)
        Me.pb_ghost.TabIndex = 96
        Me.pb_ghost.TabStop = False
        Me.pb_ghost.Visible = False
        '
        'lbl_current_player
        '
        Me.lbl_current_player.AutoSize = True
        Me.lbl_current_player.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.lbl_current_player.Location = New System.Drawing.Point(646, 393)
        Me.lbl_current_player.Name = "lbl_current_player"
        Me.lbl_current_player.Size = New System.Drawing.Size(76, 13)
        Me.lbl_current_player.TabIndex = 583
        Me.lbl_current_player.Text = "Current Player:"
        '
        'pctCurrPlayer
        '
        Me.pctCurrPlayer.BackColor = System.Drawing.Color.Transparent
        Me.pctCurrPlayer.Image = CType(resources.GetObject("pctCurrPlayer.Image"), System.Drawing.Image)
        Me.pctCurrPlayer.Location = New System.Drawing.Point(648, 414)
        Me.pctCurrPlayer.Name = "pctCurrPlayer"
        Me.pctCurrPlayer.Size = New System.Drawing.Size(75, 75)
        Me.pctCurrPlayer.TabIndex = 581
        Me.pctCurrPlayer.TabStop = False
        '
        'txt_info
        '
        Me.txt_info.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.txt_info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_info.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_info.Location = New System.Drawing.Point(739, 403)
        Me.txt_info.Multiline = True
        Me.txt_info.Name = "txt_info"
        Me.txt_info.ReadOnly = True
        Me.txt_info.Size = New System.Drawing.Size(218, 90)
        Me.txt_info.TabIndex = 582
        Me.txt_info.TabStop = False
        Me.txt_info.Text = "Game idle"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.pb_draw_button)
        Me.GroupBox1.Controls.Add(Me.pb_yield_button)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.pb_yield)
        Me.GroupBox1.Location = New System.Drawing.Point(649, 499)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 62)
        Me.GroupBox1.TabIndex = 580
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Alternatively:"
        '
        'pb_draw_button
        '
        Me.pb_draw_button.BackColor = System.Drawing.Color.Transparent
        Me.pb_draw_button.Image = CType(resources.GetObject("pb_draw_button.Image"), System.Drawing.Image)
        Me.pb_draw_button.Location = New System.Drawing.Point(84, 26)
        Me.pb_draw_button.Name = "pb_draw_button"
        Me.pb_draw_button.Size = New System.Drawing.Size(62, 24)
        Me.pb_draw_button.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_draw_button.TabIndex = 431
        Me.pb_draw_button.TabStop = False
        '
        'pb_yield_button
        '
        Me.pb_yield_button.Image = CType(resources.GetObject("pb_yield_button.Image"), System.Drawing.Image)
        Me.pb_yield_button.Location = New System.Drawing.Point(203, 25)
        Me.pb_yield_button.Name = "pb_yield_button"
        Me.pb_yield_button.Size = New System.Drawing.Size(62, 24)
        Me.pb_yield_button.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_yield_button.TabIndex = 428
        Me.pb_yield_button.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(26, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(56, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 418
        Me.PictureBox2.TabStop = False
        '
        'pb_yield
        '
        Me.pb_yield.BackColor = System.Drawing.Color.Transparent
        Me.pb_yield.Image = CType(resources.GetObject("pb_yield.Image"), System.Drawing.Image)
        Me.pb_yield.Location = New System.Drawing.Point(154, 18)
        Me.pb_yield.Name = "pb_yield"
        Me.pb_yield.Size = New System.Drawing.Size(34, 32)
        Me.pb_yield.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_yield.TabIndex = 417
        Me.pb_yield.TabStop = False
        '
        'pb_new_game
        '
        Me.pb_new_game.Image = CType(resources.GetObject("pb_new_game.Image"), System.Drawing.Image)
        Me.pb_new_game.Location = New System.Drawing.Point(730, 54)
        Me.pb_new_game.Name = "pb_new_game"
        Me.pb_new_game.Size = New System.Drawing.Size(107, 26)
        Me.pb_new_game.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_new_game.TabIndex = 584
        Me.pb_new_game.TabStop = False
        '
        'focus_kader2
        '
        Me.focus_kader2.BackColor = System.Drawing.Color.Transparent
        Me.focus_kader2.Image = CType(resources.GetObject("focus_kader2.Image"), System.Drawing.Image)
        Me.focus_kader2.Location = New System.Drawing.Point(918, 101)
        Me.focus_kader2.Name = "focus_kader2"
        Me.focus_kader2.Size = New System.Drawing.Size(50, 50)
        Me.focus_kader2.TabIndex = 585
        Me.focus_kader2.TabStop = False
        Me.focus_kader2.Visible = False
        '
        'focus_kader1
        '
        Me.focus_kader1.BackColor = System.Drawing.Color.Transparent
        Me.focus_kader1.Image = CType(resources.GetObject("focus_kader1.Image"), System.Drawing.Image)
        Me.focus_kader1.Location = New System.Drawing.Point(918, 44)
        Me.focus_kader1.Name = "focus_kader1"
        Me.focus_kader1.Size = New System.Drawing.Size(50, 50)
        Me.focus_kader1.TabIndex = 586
        Me.focus_kader1.TabStop = False
        Me.focus_kader1.Visible = False
        '
        'pb_park
        '
        Me.pb_park.BackColor = System.Drawing.Color.Transparent
        Me.pb_park.Location = New System.Drawing.Point(598, 36)
        Me.pb_park.Name = "pb_park"
        Me.pb_park.Size = New System.Drawing.Size(44, 44)
        Me.pb_park.TabIndex = 587
        Me.pb_park.TabStop = False
        Me.pb_park.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(2, 528)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 29)
        Me.Label6.TabIndex = 593
        Me.Label6.Text = "E"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(2, 414)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 29)
        Me.Label5.TabIndex = 592
        Me.Label5.Text = "D"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(2, 300)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 29)
        Me.Label4.TabIndex = 591
        Me.Label4.Text = "C"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(2, 187)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 29)
        Me.Label3.TabIndex = 590
        Me.Label3.Text = "B"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(2, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 29)
        Me.Label2.TabIndex = 589
        Me.Label2.Text = "A"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(514, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 29)
        Me.Label15.TabIndex = 598
        Me.Label15.Text = "5"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(400, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 29)
        Me.Label14.TabIndex = 597
        Me.Label14.Text = "4"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(291, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 29)
        Me.Label13.TabIndex = 596
        Me.Label13.Text = "3"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(177, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 29)
        Me.Label12.TabIndex = 595
        Me.Label12.Text = "2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(60, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 29)
        Me.Label11.TabIndex = 594
        Me.Label11.Text = "1"
        '
        'pb_undo
        '
        Me.pb_undo.Image = CType(resources.GetObject("pb_undo.Image"), System.Drawing.Image)
        Me.pb_undo.Location = New System.Drawing.Point(866, 338)
        Me.pb_undo.Name = "pb_undo"
        Me.pb_undo.Size = New System.Drawing.Size(91, 26)
        Me.pb_undo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb_undo.TabIndex = 602
        Me.pb_undo.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(648, 220)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.TabIndex = 604
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(649, 276)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox3.TabIndex = 603
        Me.PictureBox3.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(639, 199)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 605
        Me.Label7.Text = "Moves"
        '
        'red_moves
        '
        Me.red_moves.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.red_moves.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.red_moves.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.red_moves.Location = New System.Drawing.Point(730, 293)
        Me.red_moves.Name = "red_moves"
        Me.red_moves.Size = New System.Drawing.Size(180, 16)
        Me.red_moves.TabIndex = 607
        Me.red_moves.TabStop = False
        '
        'yellow_moves
        '
        Me.yellow_moves.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.yellow_moves.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.yellow_moves.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yellow_moves.Location = New System.Drawing.Point(730, 236)
        Me.yellow_moves.Name = "yellow_moves"
        Me.yellow_moves.Size = New System.Drawing.Size(180, 16)
        Me.yellow_moves.TabIndex = 606
        Me.yellow_moves.TabStop = False
        '
        'pb_crown
        '
        Me.pb_crown.BackColor = System.Drawing.Color.Transparent
        Me.pb_crown.Image = CType(resources.GetObject("pb_crown.Image"), System.Drawing.Image)
        Me.pb_crown.Location = New System.Drawing.Point(657, 382)
        Me.pb_crown.Name = "pb_crown"
        Me.pb_crown.Size = New System.Drawing.Size(55, 32)
        Me.pb_crown.TabIndex = 608
        Me.pb_crown.TabStop = False
        Me.pb_crown.Visible = False
        '
        'WasteBin
        '
        Me.WasteBin.BackColor = System.Drawing.Color.Transparent
        Me.WasteBin.Image = CType(resources.GetObject("WasteBin.Image"), System.Drawing.Image)
        Me.WasteBin.Location = New System.Drawing.Point(578, 524)
        Me.WasteBin.Name = "WasteBin"
        Me.WasteBin.Size = New System.Drawing.Size(35, 50)
        Me.WasteBin.TabIndex = 610
        Me.WasteBin.TabStop = False
        Me.WasteBin.Visible = False
        '
        'pb_temp
        '
        Me.pb_temp.BackColor = System.Drawing.Color.Transparent
        Me.pb_temp.Location = New System.Drawing.Point(654, 36)
        Me.pb_temp.Name = "pb_temp"
        Me.pb_temp.Size = New System.Drawing.Size(44, 44)
        Me.pb_temp.TabIndex = 611
        Me.pb_temp.TabStop = False
        Me.pb_temp.Visible = False
        '
        'forgo_move
        '
        Me.forgo_move.Enabled = False
        Me.forgo_move.Image = CType(resources.GetObject("forgo_move.Image"), System.Drawing.Image)
        Me.forgo_move.Location = New System.Drawing.Point(201, 579)
        Me.forgo_move.Name = "forgo_move"
        Me.forgo_move.Size = New System.Drawing.Size(200, 26)
        Me.forgo_move.TabIndex = 612
        Me.forgo_move.TabStop = False
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(985, 607)
        Me.Controls.Add(Me.forgo_move)
        Me.Controls.Add(Me.pb_temp)
        Me.Controls.Add(Me.WasteBin)
        Me.Controls.Add(Me.pb_crown)
        Me.Controls.Add(Me.red_moves)
        Me.Controls.Add(Me.yellow_moves)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pb_undo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pb_park)
        Me.Controls.Add(Me.focus_kader1)
        Me.Controls.Add(Me.focus_kader2)
        Me.Controls.Add(Me.pb_new_game)
        Me.Controls.Add(Me.lbl_current_player)
        Me.Controls.Add(Me.pctCurrPlayer)
        Me.Controls.Add(Me.txt_info)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pb_ghost)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.pb_C03)
        Me.Controls.Add(Me.pb_A01)
        Me.Controls.Add(Me.pb_A02)
        Me.Controls.Add(Me.pb_A03)
        Me.Controls.Add(Me.pb_A04)
        Me.Controls.Add(Me.pb_A05)
        Me.Controls.Add(Me.pb_B05)
        Me.Controls.Add(Me.pb_B03)
        Me.Controls.Add(Me.pb_B02)
        Me.Controls.Add(Me.pb_B01)
        Me.Controls.Add(Me.pb_C01)
        Me.Controls.Add(Me.pb_C02)
        Me.Controls.Add(Me.pb_D01)
        Me.Controls.Add(Me.pb_D02)
        Me.Controls.Add(Me.pb_D03)
        Me.Controls.Add(Me.pb_D05)
        Me.Controls.Add(Me.pb_E01)
        Me.Controls.Add(Me.pb_E02)
        Me.Controls.Add(Me.pb_E03)
        Me.Controls.Add(Me.pb_E04)
        Me.Controls.Add(Me.pb_E05)
        Me.Controls.Add(Me.pb_C04)
        Me.Controls.Add(Me.pb_C05)
        Me.Controls.Add(Me.pb_D04)
        Me.Controls.Add(Me.pb_B04)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "MainFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alquerque"
        CType(Me.pb_B04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_D04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_C05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_C04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_E05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_E04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_E03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_E02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_E01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_D05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_D03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_D02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_D01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_C02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_C01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_B01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_B02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_B03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_B05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_A05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_A04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_A03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_A02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_A01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_C03, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.pb_ghost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctCurrPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pb_draw_button, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_yield_button, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_yield, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_new_game, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.focus_kader2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.focus_kader1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_park, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_undo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_crown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WasteBin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_temp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.forgo_move, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pb_B04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_D04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_C05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_C04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_E05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_E04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_E03 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_E02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_E01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_D05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_D03 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_D02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_D01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_C02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_C01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_B01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_B02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_B03 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_B05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_A05 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_A04 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_A03 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_A02 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_A01 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_C03 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopGame As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveCurrentGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadPreviousGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveSavedGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GameRulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutProfessorFinkelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfessorFinkelsAgonGameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutAgonTheQueensGuardsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pb_ghost As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_current_player As System.Windows.Forms.Label
    Friend WithEvents pctCurrPlayer As System.Windows.Forms.PictureBox
    Friend WithEvents txt_info As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pb_draw_button As System.Windows.Forms.PictureBox
    Friend WithEvents pb_yield_button As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_yield As System.Windows.Forms.PictureBox
    Friend WithEvents pb_new_game As System.Windows.Forms.PictureBox
    Friend WithEvents focus_kader2 As System.Windows.Forms.PictureBox
    Friend WithEvents focus_kader1 As System.Windows.Forms.PictureBox
    Friend WithEvents pb_park As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pb_undo As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents red_moves As System.Windows.Forms.TextBox
    Friend WithEvents yellow_moves As System.Windows.Forms.TextBox
    Friend WithEvents pb_crown As System.Windows.Forms.PictureBox
    Friend WithEvents WasteBin As System.Windows.Forms.PictureBox
    Friend WithEvents pb_temp As System.Windows.Forms.PictureBox
    Friend WithEvents forgo_move As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
End Namespace
