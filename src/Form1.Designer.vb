<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.WV2 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox_MainArea = New System.Windows.Forms.GroupBox()
        Me.Panel_EditCommands = New System.Windows.Forms.Panel()
        Me.Label_Lines = New System.Windows.Forms.Label()
        Me.chk_Step = New System.Windows.Forms.CheckBox()
        Me.chk_Run = New System.Windows.Forms.CheckBox()
        Me.btn_Help = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chk_Redo = New System.Windows.Forms.CheckBox()
        Me.chk_Undo = New System.Windows.Forms.CheckBox()
        Me.chk_Save = New System.Windows.Forms.CheckBox()
        Me.chk_Load = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chk_Test = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chk_Break = New System.Windows.Forms.CheckBox()
        Me.rb_Turbo = New System.Windows.Forms.RadioButton()
        Me.rb_Normal = New System.Windows.Forms.RadioButton()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip_Exit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuStrip_Exit_Debug = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_ToggleBreakpoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_DeleteAllBreakpoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip_Exit_ViewMode_MinSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_ViewMode_Sizable = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_ViewMode_Maximized = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_ViewMode_FullScreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip_Exit_OpenTextBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_CloseTextBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip_Exit_ClearTextBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip_Exit_DefaultControlsSize = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip_Exit_StopRunning = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuStrip_Exit_TerminateApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_MapHsize = New NordaTia.MyTextBox()
        Me.tkbar_Transparency = New NordaTia.MyTrackBar()
        Me.tkbar_Speed = New NordaTia.MyTrackBar()
        Me.tkbar_Zoom = New NordaTia.MyTrackBar()
        Me.PrintTextBox = New NordaTia.SimpleRTB()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.WV2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_MainArea.SuspendLayout()
        Me.Panel_EditCommands.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip_Exit.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.Silver
        Me.SplitContainer1.Location = New System.Drawing.Point(7, 11)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.WV2)
        Me.SplitContainer1.Panel1MinSize = 80
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.PrintTextBox)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(750, 492)
        Me.SplitContainer1.SplitterDistance = 287
        Me.SplitContainer1.SplitterWidth = 10
        Me.SplitContainer1.TabIndex = 216
        '
        'WV2
        '
        Me.WV2.AllowExternalDrop = True
        Me.WV2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WV2.BackColor = System.Drawing.Color.White
        Me.WV2.CreationProperties = Nothing
        Me.WV2.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WV2.Location = New System.Drawing.Point(22, 23)
        Me.WV2.Name = "WV2"
        Me.WV2.Size = New System.Drawing.Size(445, 220)
        Me.WV2.TabIndex = 76
        Me.WV2.ZoomFactor = 1.0R
        '
        'Timer1
        '
        '
        'GroupBox_MainArea
        '
        Me.GroupBox_MainArea.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox_MainArea.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(180, Byte), Integer))
        Me.GroupBox_MainArea.Controls.Add(Me.Panel_EditCommands)
        Me.GroupBox_MainArea.Controls.Add(Me.SplitContainer1)
        Me.GroupBox_MainArea.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox_MainArea.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox_MainArea.Location = New System.Drawing.Point(198, 7)
        Me.GroupBox_MainArea.Name = "GroupBox_MainArea"
        Me.GroupBox_MainArea.Size = New System.Drawing.Size(765, 549)
        Me.GroupBox_MainArea.TabIndex = 59
        Me.GroupBox_MainArea.TabStop = False
        '
        'Panel_EditCommands
        '
        Me.Panel_EditCommands.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_EditCommands.BackColor = System.Drawing.Color.Transparent
        Me.Panel_EditCommands.Controls.Add(Me.tkbar_Transparency)
        Me.Panel_EditCommands.Controls.Add(Me.tkbar_Speed)
        Me.Panel_EditCommands.Controls.Add(Me.tkbar_Zoom)
        Me.Panel_EditCommands.Controls.Add(Me.Label_Lines)
        Me.Panel_EditCommands.Location = New System.Drawing.Point(6, 511)
        Me.Panel_EditCommands.Name = "Panel_EditCommands"
        Me.Panel_EditCommands.Size = New System.Drawing.Size(752, 31)
        Me.Panel_EditCommands.TabIndex = 74
        '
        'Label_Lines
        '
        Me.Label_Lines.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Lines.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Lines.Location = New System.Drawing.Point(566, 8)
        Me.Label_Lines.Name = "Label_Lines"
        Me.Label_Lines.Size = New System.Drawing.Size(184, 16)
        Me.Label_Lines.TabIndex = 8
        Me.Label_Lines.Text = "Lines:"
        Me.Label_Lines.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chk_Step
        '
        Me.chk_Step.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_Step.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Step.AutoCheck = False
        Me.chk_Step.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.chk_Step.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Step.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Step.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Step.Location = New System.Drawing.Point(10, 57)
        Me.chk_Step.Name = "chk_Step"
        Me.chk_Step.Size = New System.Drawing.Size(79, 29)
        Me.chk_Step.TabIndex = 69
        Me.chk_Step.Text = "Step"
        Me.chk_Step.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Step.UseVisualStyleBackColor = False
        '
        'chk_Run
        '
        Me.chk_Run.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_Run.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Run.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.chk_Run.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_Run.FlatAppearance.CheckedBackColor = System.Drawing.Color.Orange
        Me.chk_Run.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Run.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Run.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Run.Location = New System.Drawing.Point(10, 95)
        Me.chk_Run.Name = "chk_Run"
        Me.chk_Run.Size = New System.Drawing.Size(160, 32)
        Me.chk_Run.TabIndex = 68
        Me.chk_Run.Text = "STOP"
        Me.chk_Run.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Run.UseVisualStyleBackColor = False
        '
        'btn_Help
        '
        Me.btn_Help.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Help.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btn_Help.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Help.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Help.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.btn_Help.Location = New System.Drawing.Point(10, 92)
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Size = New System.Drawing.Size(160, 29)
        Me.btn_Help.TabIndex = 59
        Me.btn_Help.Text = "HELP"
        Me.btn_Help.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.chk_Redo)
        Me.GroupBox1.Controls.Add(Me.chk_Undo)
        Me.GroupBox1.Controls.Add(Me.chk_Save)
        Me.GroupBox1.Controls.Add(Me.chk_Load)
        Me.GroupBox1.Controls.Add(Me.chk_Run)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(179, 138)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Controls"
        '
        'chk_Redo
        '
        Me.chk_Redo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Redo.AutoCheck = False
        Me.chk_Redo.BackColor = System.Drawing.Color.Moccasin
        Me.chk_Redo.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_Redo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Orange
        Me.chk_Redo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Redo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Redo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Redo.Location = New System.Drawing.Point(93, 24)
        Me.chk_Redo.Name = "chk_Redo"
        Me.chk_Redo.Size = New System.Drawing.Size(78, 30)
        Me.chk_Redo.TabIndex = 72
        Me.chk_Redo.Text = "REDO"
        Me.chk_Redo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Redo.UseVisualStyleBackColor = False
        '
        'chk_Undo
        '
        Me.chk_Undo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Undo.AutoCheck = False
        Me.chk_Undo.BackColor = System.Drawing.Color.Moccasin
        Me.chk_Undo.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_Undo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Orange
        Me.chk_Undo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Undo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Undo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Undo.Location = New System.Drawing.Point(10, 24)
        Me.chk_Undo.Name = "chk_Undo"
        Me.chk_Undo.Size = New System.Drawing.Size(78, 30)
        Me.chk_Undo.TabIndex = 71
        Me.chk_Undo.Text = "UNDO"
        Me.chk_Undo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Undo.UseVisualStyleBackColor = False
        '
        'chk_Save
        '
        Me.chk_Save.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Save.AutoCheck = False
        Me.chk_Save.BackColor = System.Drawing.Color.Moccasin
        Me.chk_Save.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_Save.FlatAppearance.CheckedBackColor = System.Drawing.Color.Orange
        Me.chk_Save.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Save.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Save.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Save.Location = New System.Drawing.Point(92, 59)
        Me.chk_Save.Name = "chk_Save"
        Me.chk_Save.Size = New System.Drawing.Size(78, 30)
        Me.chk_Save.TabIndex = 70
        Me.chk_Save.Text = "SAVE"
        Me.chk_Save.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Save.UseVisualStyleBackColor = False
        '
        'chk_Load
        '
        Me.chk_Load.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Load.AutoCheck = False
        Me.chk_Load.BackColor = System.Drawing.Color.Moccasin
        Me.chk_Load.FlatAppearance.BorderColor = System.Drawing.Color.DimGray
        Me.chk_Load.FlatAppearance.CheckedBackColor = System.Drawing.Color.Orange
        Me.chk_Load.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Load.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Load.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Load.Location = New System.Drawing.Point(10, 59)
        Me.chk_Load.Name = "chk_Load"
        Me.chk_Load.Size = New System.Drawing.Size(78, 30)
        Me.chk_Load.TabIndex = 69
        Me.chk_Load.Text = "LOAD"
        Me.chk_Load.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Load.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(120, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.chk_Test)
        Me.GroupBox3.Controls.Add(Me.txt_MapHsize)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(7, 292)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(178, 81)
        Me.GroupBox3.TabIndex = 69
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Test"
        '
        'chk_Test
        '
        Me.chk_Test.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_Test.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Test.AutoCheck = False
        Me.chk_Test.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.chk_Test.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Test.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Test.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Test.Location = New System.Drawing.Point(11, 21)
        Me.chk_Test.Name = "chk_Test"
        Me.chk_Test.Size = New System.Drawing.Size(160, 24)
        Me.chk_Test.TabIndex = 70
        Me.chk_Test.Text = "TEST 1"
        Me.chk_Test.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Test.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(21, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 16)
        Me.Label6.TabIndex = 67
        Me.Label6.Text = "H-Size (m)"
        Me.Label6.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.chk_Break)
        Me.GroupBox2.Controls.Add(Me.rb_Turbo)
        Me.GroupBox2.Controls.Add(Me.rb_Normal)
        Me.GroupBox2.Controls.Add(Me.btn_Help)
        Me.GroupBox2.Controls.Add(Me.chk_Step)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(177, 130)
        Me.GroupBox2.TabIndex = 73
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Tools"
        '
        'chk_Break
        '
        Me.chk_Break.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_Break.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_Break.AutoCheck = False
        Me.chk_Break.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.chk_Break.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chk_Break.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk_Break.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.chk_Break.Location = New System.Drawing.Point(92, 57)
        Me.chk_Break.Name = "chk_Break"
        Me.chk_Break.Size = New System.Drawing.Size(79, 29)
        Me.chk_Break.TabIndex = 73
        Me.chk_Break.Text = "Break"
        Me.chk_Break.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_Break.UseVisualStyleBackColor = False
        '
        'rb_Turbo
        '
        Me.rb_Turbo.Appearance = System.Windows.Forms.Appearance.Button
        Me.rb_Turbo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.rb_Turbo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.rb_Turbo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rb_Turbo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_Turbo.ForeColor = System.Drawing.Color.Black
        Me.rb_Turbo.Location = New System.Drawing.Point(93, 23)
        Me.rb_Turbo.Name = "rb_Turbo"
        Me.rb_Turbo.Size = New System.Drawing.Size(77, 29)
        Me.rb_Turbo.TabIndex = 72
        Me.rb_Turbo.Text = "Turbo"
        Me.rb_Turbo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Turbo.UseVisualStyleBackColor = False
        '
        'rb_Normal
        '
        Me.rb_Normal.Appearance = System.Windows.Forms.Appearance.Button
        Me.rb_Normal.BackColor = System.Drawing.Color.WhiteSmoke
        Me.rb_Normal.Checked = True
        Me.rb_Normal.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.rb_Normal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rb_Normal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb_Normal.ForeColor = System.Drawing.Color.Black
        Me.rb_Normal.Location = New System.Drawing.Point(10, 23)
        Me.rb_Normal.Name = "rb_Normal"
        Me.rb_Normal.Size = New System.Drawing.Size(77, 29)
        Me.rb_Normal.TabIndex = 71
        Me.rb_Normal.TabStop = True
        Me.rb_Normal.Text = "Normal"
        Me.rb_Normal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_Normal.UseVisualStyleBackColor = False
        '
        'Timer2
        '
        '
        'MenuStrip_Exit
        '
        Me.MenuStrip_Exit.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip_Exit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuStrip_Exit_Debug, Me.MenuStrip_Exit_ToggleBreakpoint, Me.MenuStrip_Exit_DeleteAllBreakpoints, Me.ToolStripSeparator7, Me.MenuStrip_Exit_ViewMode_MinSize, Me.MenuStrip_Exit_ViewMode_Sizable, Me.MenuStrip_Exit_ViewMode_Maximized, Me.MenuStrip_Exit_ViewMode_FullScreen, Me.ToolStripSeparator11, Me.MenuStrip_Exit_OpenTextBox, Me.MenuStrip_Exit_CloseTextBox, Me.MenuStrip_Exit_ClearTextBox, Me.ToolStripSeparator12, Me.MenuStrip_Exit_DefaultControlsSize, Me.ToolStripSeparator6, Me.MenuStrip_Exit_StopRunning, Me.ToolStripSeparator5, Me.MenuStrip_Exit_TerminateApp})
        Me.MenuStrip_Exit.Name = "ContextMenuStrip1"
        Me.MenuStrip_Exit.Size = New System.Drawing.Size(361, 424)
        '
        'MenuStrip_Exit_Debug
        '
        Me.MenuStrip_Exit_Debug.Image = CType(resources.GetObject("MenuStrip_Exit_Debug.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_Debug.Name = "MenuStrip_Exit_Debug"
        Me.MenuStrip_Exit_Debug.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_Debug.Text = "Debug"
        '
        'MenuStrip_Exit_ToggleBreakpoint
        '
        Me.MenuStrip_Exit_ToggleBreakpoint.Image = CType(resources.GetObject("MenuStrip_Exit_ToggleBreakpoint.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_ToggleBreakpoint.Name = "MenuStrip_Exit_ToggleBreakpoint"
        Me.MenuStrip_Exit_ToggleBreakpoint.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ToggleBreakpoint.Text = "Toggle breakpoint  (CTRL + click)"
        '
        'MenuStrip_Exit_DeleteAllBreakpoints
        '
        Me.MenuStrip_Exit_DeleteAllBreakpoints.Image = CType(resources.GetObject("MenuStrip_Exit_DeleteAllBreakpoints.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_DeleteAllBreakpoints.Name = "MenuStrip_Exit_DeleteAllBreakpoints"
        Me.MenuStrip_Exit_DeleteAllBreakpoints.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_DeleteAllBreakpoints.Text = "Delete all breakpoints"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(357, 6)
        '
        'MenuStrip_Exit_ViewMode_MinSize
        '
        Me.MenuStrip_Exit_ViewMode_MinSize.Name = "MenuStrip_Exit_ViewMode_MinSize"
        Me.MenuStrip_Exit_ViewMode_MinSize.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ViewMode_MinSize.Text = "MinSize"
        '
        'MenuStrip_Exit_ViewMode_Sizable
        '
        Me.MenuStrip_Exit_ViewMode_Sizable.Name = "MenuStrip_Exit_ViewMode_Sizable"
        Me.MenuStrip_Exit_ViewMode_Sizable.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ViewMode_Sizable.Text = "Sizable"
        '
        'MenuStrip_Exit_ViewMode_Maximized
        '
        Me.MenuStrip_Exit_ViewMode_Maximized.Name = "MenuStrip_Exit_ViewMode_Maximized"
        Me.MenuStrip_Exit_ViewMode_Maximized.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ViewMode_Maximized.Text = "Maximized"
        '
        'MenuStrip_Exit_ViewMode_FullScreen
        '
        Me.MenuStrip_Exit_ViewMode_FullScreen.Name = "MenuStrip_Exit_ViewMode_FullScreen"
        Me.MenuStrip_Exit_ViewMode_FullScreen.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ViewMode_FullScreen.Text = "Full Screen"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(357, 6)
        '
        'MenuStrip_Exit_OpenTextBox
        '
        Me.MenuStrip_Exit_OpenTextBox.Image = CType(resources.GetObject("MenuStrip_Exit_OpenTextBox.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_OpenTextBox.Name = "MenuStrip_Exit_OpenTextBox"
        Me.MenuStrip_Exit_OpenTextBox.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_OpenTextBox.Text = "Open TextBox"
        '
        'MenuStrip_Exit_CloseTextBox
        '
        Me.MenuStrip_Exit_CloseTextBox.Image = CType(resources.GetObject("MenuStrip_Exit_CloseTextBox.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_CloseTextBox.Name = "MenuStrip_Exit_CloseTextBox"
        Me.MenuStrip_Exit_CloseTextBox.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_CloseTextBox.Text = "Close TextBox"
        '
        'MenuStrip_Exit_ClearTextBox
        '
        Me.MenuStrip_Exit_ClearTextBox.Image = CType(resources.GetObject("MenuStrip_Exit_ClearTextBox.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_ClearTextBox.Name = "MenuStrip_Exit_ClearTextBox"
        Me.MenuStrip_Exit_ClearTextBox.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_ClearTextBox.Text = "Clear TextBox"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(357, 6)
        '
        'MenuStrip_Exit_DefaultControlsSize
        '
        Me.MenuStrip_Exit_DefaultControlsSize.Image = CType(resources.GetObject("MenuStrip_Exit_DefaultControlsSize.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_DefaultControlsSize.Name = "MenuStrip_Exit_DefaultControlsSize"
        Me.MenuStrip_Exit_DefaultControlsSize.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_DefaultControlsSize.Text = "Default controls size"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(357, 6)
        '
        'MenuStrip_Exit_StopRunning
        '
        Me.MenuStrip_Exit_StopRunning.Image = CType(resources.GetObject("MenuStrip_Exit_StopRunning.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_StopRunning.Name = "MenuStrip_Exit_StopRunning"
        Me.MenuStrip_Exit_StopRunning.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_StopRunning.Text = "Stop running"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(357, 6)
        '
        'MenuStrip_Exit_TerminateApp
        '
        Me.MenuStrip_Exit_TerminateApp.Image = CType(resources.GetObject("MenuStrip_Exit_TerminateApp.Image"), System.Drawing.Image)
        Me.MenuStrip_Exit_TerminateApp.Name = "MenuStrip_Exit_TerminateApp"
        Me.MenuStrip_Exit_TerminateApp.Size = New System.Drawing.Size(360, 30)
        Me.MenuStrip_Exit_TerminateApp.Text = "Terminate application"
        '
        'txt_MapHsize
        '
        Me.txt_MapHsize.ArrowsIncrement = 1R
        Me.txt_MapHsize.BackColor = System.Drawing.Color.White
        Me.txt_MapHsize.BackColor_Over = System.Drawing.Color.Moccasin
        Me.txt_MapHsize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_MapHsize.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_MapHsize.ForeColor = System.Drawing.Color.Black
        Me.txt_MapHsize.HideSelection = False
        Me.txt_MapHsize.Increment = 0.2R
        Me.txt_MapHsize.Location = New System.Drawing.Point(96, 51)
        Me.txt_MapHsize.MaxValue = 9000R
        Me.txt_MapHsize.MinValue = -1000R
        Me.txt_MapHsize.Name = "txt_MapHsize"
        Me.txt_MapHsize.NumericValue = 50.0R
        Me.txt_MapHsize.NumericValueInteger = 50
        Me.txt_MapHsize.RectangleColor = System.Drawing.Color.PowderBlue
        Me.txt_MapHsize.RectangleStyle = System.Windows.Forms.ButtonBorderStyle.Dashed
        Me.txt_MapHsize.RoundingStep = 0R
        Me.txt_MapHsize.ShadowColor = System.Drawing.Color.LightGray
        Me.txt_MapHsize.Size = New System.Drawing.Size(50, 19)
        Me.txt_MapHsize.TabIndex = 68
        Me.txt_MapHsize.Text = "50"
        Me.txt_MapHsize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_MapHsize.Visible = False
        Me.txt_MapHsize.WordWrap = False
        '
        'tkbar_Transparency
        '
        Me.tkbar_Transparency.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.tkbar_Transparency.BorderRoundRectSize = New System.Drawing.Size(8, 8)
        Me.tkbar_Transparency.DefaultValue = 0
        Me.tkbar_Transparency.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tkbar_Transparency.ForeColor = System.Drawing.Color.Black
        Me.tkbar_Transparency.LargeChange = CType(1UI, UInteger)
        Me.tkbar_Transparency.Location = New System.Drawing.Point(250, 2)
        Me.tkbar_Transparency.Logaritmicity = 1.0!
        Me.tkbar_Transparency.Maximum = 9
        Me.tkbar_Transparency.Name = "tkbar_Transparency"
        Me.tkbar_Transparency.ShowTextAlways = True
        Me.tkbar_Transparency.Size = New System.Drawing.Size(118, 27)
        Me.tkbar_Transparency.SmallChange = CType(1UI, UInteger)
        Me.tkbar_Transparency.TabIndex = 14
        Me.tkbar_Transparency.TabStop = False
        Me.tkbar_Transparency.Text = "Transp."
        Me.tkbar_Transparency.TextColor = System.Drawing.Color.Black
        Me.tkbar_Transparency.ThumbRoundRectSize = New System.Drawing.Size(12, 12)
        Me.tkbar_Transparency.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbar_Transparency.Value = 0
        '
        'tkbar_Speed
        '
        Me.tkbar_Speed.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.tkbar_Speed.BorderRoundRectSize = New System.Drawing.Size(8, 8)
        Me.tkbar_Speed.DefaultValue = 9
        Me.tkbar_Speed.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tkbar_Speed.ForeColor = System.Drawing.Color.Black
        Me.tkbar_Speed.LargeChange = CType(1UI, UInteger)
        Me.tkbar_Speed.Location = New System.Drawing.Point(1, 2)
        Me.tkbar_Speed.Logaritmicity = 1.0!
        Me.tkbar_Speed.Maximum = 9
        Me.tkbar_Speed.Minimum = 1
        Me.tkbar_Speed.Name = "tkbar_Speed"
        Me.tkbar_Speed.ShowTextAlways = True
        Me.tkbar_Speed.Size = New System.Drawing.Size(118, 27)
        Me.tkbar_Speed.SmallChange = CType(1UI, UInteger)
        Me.tkbar_Speed.TabIndex = 13
        Me.tkbar_Speed.TabStop = False
        Me.tkbar_Speed.Text = "Speed"
        Me.tkbar_Speed.TextColor = System.Drawing.Color.Black
        Me.tkbar_Speed.ThumbRoundRectSize = New System.Drawing.Size(12, 12)
        Me.tkbar_Speed.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbar_Speed.Value = 5
        '
        'tkbar_Zoom
        '
        Me.tkbar_Zoom.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.tkbar_Zoom.BorderRoundRectSize = New System.Drawing.Size(8, 8)
        Me.tkbar_Zoom.DefaultValue = 7
        Me.tkbar_Zoom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tkbar_Zoom.ForeColor = System.Drawing.Color.Black
        Me.tkbar_Zoom.LargeChange = CType(1UI, UInteger)
        Me.tkbar_Zoom.Location = New System.Drawing.Point(126, 2)
        Me.tkbar_Zoom.Logaritmicity = 1.0!
        Me.tkbar_Zoom.Maximum = 15
        Me.tkbar_Zoom.Name = "tkbar_Zoom"
        Me.tkbar_Zoom.ShowTextAlways = True
        Me.tkbar_Zoom.Size = New System.Drawing.Size(118, 27)
        Me.tkbar_Zoom.SmallChange = CType(1UI, UInteger)
        Me.tkbar_Zoom.TabIndex = 11
        Me.tkbar_Zoom.TabStop = False
        Me.tkbar_Zoom.Text = "Zoom"
        Me.tkbar_Zoom.TextColor = System.Drawing.Color.Black
        Me.tkbar_Zoom.ThumbRoundRectSize = New System.Drawing.Size(12, 12)
        Me.tkbar_Zoom.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tkbar_Zoom.Value = 7
        '
        'PrintTextBox
        '
        Me.PrintTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PrintTextBox.BackColor = System.Drawing.Color.FloralWhite
        Me.PrintTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PrintTextBox.DetectUrls = False
        Me.PrintTextBox.ForeColor = System.Drawing.Color.Black
        Me.PrintTextBox.Location = New System.Drawing.Point(22, 18)
        Me.PrintTextBox.Name = "PrintTextBox"
        Me.PrintTextBox.Size = New System.Drawing.Size(445, 151)
        Me.PrintTextBox.TabIndex = 20
        Me.PrintTextBox.Text = ""
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(971, 563)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox_MainArea)
        Me.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(510, 334)
        Me.Name = "Form1"
        Me.Opacity = 0.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "NordaTia"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.WV2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_MainArea.ResumeLayout(False)
        Me.Panel_EditCommands.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.MenuStrip_Exit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents PrintTextBox As SimpleRTB
    Friend WithEvents Timer1 As Timer
    Friend WithEvents GroupBox_MainArea As GroupBox
    Friend WithEvents btn_Help As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chk_Run As CheckBox
    Friend WithEvents chk_Step As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txt_MapHsize As MyTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel_EditCommands As Panel
    Friend WithEvents Label_Lines As Label
    Friend WithEvents tkbar_Zoom As MyTrackBar
    Friend WithEvents tkbar_Speed As MyTrackBar
    Friend WithEvents tkbar_Transparency As MyTrackBar
    Friend WithEvents WV2 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents chk_Redo As CheckBox
    Friend WithEvents chk_Undo As CheckBox
    Friend WithEvents chk_Save As CheckBox
    Friend WithEvents chk_Load As CheckBox
    Friend WithEvents rb_Turbo As RadioButton
    Friend WithEvents rb_Normal As RadioButton
    Friend WithEvents chk_Break As CheckBox
    Friend WithEvents Timer2 As Timer
    Friend WithEvents chk_Test As CheckBox
    Friend WithEvents MenuStrip_Exit As ContextMenuStrip
    Friend WithEvents MenuStrip_Exit_Debug As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_ToggleBreakpoint As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_DeleteAllBreakpoints As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents MenuStrip_Exit_ViewMode_MinSize As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_ViewMode_Sizable As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_ViewMode_Maximized As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_ViewMode_FullScreen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents MenuStrip_Exit_OpenTextBox As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_CloseTextBox As ToolStripMenuItem
    Friend WithEvents MenuStrip_Exit_ClearTextBox As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents MenuStrip_Exit_DefaultControlsSize As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents MenuStrip_Exit_StopRunning As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents MenuStrip_Exit_TerminateApp As ToolStripMenuItem
End Class
