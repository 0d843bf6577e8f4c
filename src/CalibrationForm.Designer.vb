Namespace PLCAP
Partial Class CalibrationForm
    Inherits PLCAP.PLCForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalibrationForm))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("标定1")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("标定2")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("标定3")
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel18 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PlcNumShow1 = New PLCAP.PLCNumShow()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PlcNumShow7 = New PLCAP.PLCNumShow()
        Me.PlcNumShow6 = New PLCAP.PLCNumShow()
        Me.PlcNumShow5 = New PLCAP.PLCNumShow()
        Me.PlcNumShow2 = New PLCAP.PLCNumShow()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel26 = New System.Windows.Forms.TableLayoutPanel()
        Me.C_R = New PLCAP.PLCButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PlcButton56 = New PLCAP.PLCButton()
        Me.X_R = New PLCAP.PLCButton()
        Me.Y_F = New PLCAP.PLCButton()
        Me.Z_R = New PLCAP.PLCButton()
        Me.X_F = New PLCAP.PLCButton()
        Me.Z_F = New PLCAP.PLCButton()
        Me.Y_R = New PLCAP.PLCButton()
        Me.C_F = New PLCAP.PLCButton()
        Me.CalibrationStop = New PLCAP.MyButton()
        Me.CollectionData = New PLCAP.MyButton()
        Me.CameraCalibration = New PLCAP.MyButton()
        Me.A_R = New PLCAP.PLCButton()
        Me.A_F = New PLCAP.PLCButton()
        Me.NewPos = New PLCAP.MyButton()
        Me.Cler_Altimeter = New PLCAP.MyButton()
        Me.New_Altimeter = New PLCAP.MyButton()
        Me.OpenScene = New PLCAP.MyButton()
        Me.SaveScene = New PLCAP.MyButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.C_NdividualImage1 = New QuintinAvision.C_NdividualImage()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.CurrentScene = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Accuracy = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Photo_Process = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Acc = New PLCAP.MyNumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Vel = New PLCAP.MyNumericUpDown()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Delay = New PLCAP.MyNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.AxisA_Min = New PLCAP.MyNumericUpDown()
        Me.AxisA_Max = New PLCAP.MyNumericUpDown()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DotCount = New PLCAP.MyNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AltimeterDown = New PLCAP.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.修改ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.移动到ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TreeView2 = New System.Windows.Forms.TreeView()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TreeView3 = New System.Windows.Forms.TreeView()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel18.SuspendLayout()
        Me.TableLayoutPanel26.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.Acc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.Delay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.AxisA_Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxisA_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.DotCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AltimeterDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel26, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.StatusStrip1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TabControl2, 2, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1011, 657)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel18)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 455)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(281, 177)
        Me.GroupBox3.TabIndex = 98
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "位置"
        '
        'TableLayoutPanel18
        '
        Me.TableLayoutPanel18.ColumnCount = 3
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel18.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel18.Controls.Add(Me.Label2, 2, 4)
        Me.TableLayoutPanel18.Controls.Add(Me.PlcNumShow1, 1, 4)
        Me.TableLayoutPanel18.Controls.Add(Me.Label1, 0, 4)
        Me.TableLayoutPanel18.Controls.Add(Me.Label37, 0, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.Label28, 0, 1)
        Me.TableLayoutPanel18.Controls.Add(Me.Label38, 0, 2)
        Me.TableLayoutPanel18.Controls.Add(Me.Label14, 0, 3)
        Me.TableLayoutPanel18.Controls.Add(Me.PlcNumShow7, 1, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.PlcNumShow6, 1, 1)
        Me.TableLayoutPanel18.Controls.Add(Me.PlcNumShow5, 1, 2)
        Me.TableLayoutPanel18.Controls.Add(Me.PlcNumShow2, 1, 3)
        Me.TableLayoutPanel18.Controls.Add(Me.Label25, 2, 0)
        Me.TableLayoutPanel18.Controls.Add(Me.Label39, 2, 1)
        Me.TableLayoutPanel18.Controls.Add(Me.Label27, 2, 2)
        Me.TableLayoutPanel18.Controls.Add(Me.Label17, 2, 3)
        Me.TableLayoutPanel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel18.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel18.Location = New System.Drawing.Point(3, 19)
        Me.TableLayoutPanel18.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TableLayoutPanel18.Name = "TableLayoutPanel18"
        Me.TableLayoutPanel18.RowCount = 5
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel18.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel18.Size = New System.Drawing.Size(275, 155)
        Me.TableLayoutPanel18.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(179, 131)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 17)
        Me.Label2.TabIndex = 137
        Me.Label2.Text = "mm"
        '
        'PlcNumShow1
        '
        Me.PlcNumShow1.Addr = 3
        Me.PlcNumShow1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcNumShow1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlcNumShow1.DecimalPlaces = 3
        Me.PlcNumShow1.DTType = PLCAP.DT_Type.DF
        Me.PlcNumShow1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcNumShow1.Location = New System.Drawing.Point(97, 126)
        Me.PlcNumShow1.Margin = New System.Windows.Forms.Padding(0)
        Me.PlcNumShow1.Name = "PlcNumShow1"
        Me.PlcNumShow1.ShowMode = PLCAP.ShowModeEnum.十进制
        Me.PlcNumShow1.Size = New System.Drawing.Size(80, 26)
        Me.PlcNumShow1.TabIndex = 136
        Me.PlcNumShow1.Text = "00000"
        Me.PlcNumShow1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcNumShow1.Type = PLCAP.Data_Type.Axis_Position
        Me.PlcNumShow1.UserNum = PLCAP._User.来宾
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(74, 131)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 17)
        Me.Label1.TabIndex = 135
        Me.Label1.Text = "C:"
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label37.AutoSize = True
        Me.Label37.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label37.Location = New System.Drawing.Point(74, 7)
        Me.Label37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(19, 17)
        Me.Label37.TabIndex = 120
        Me.Label37.Text = "X:"
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label28.AutoSize = True
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(75, 38)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(18, 17)
        Me.Label28.TabIndex = 126
        Me.Label28.Text = "Y:"
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label38.AutoSize = True
        Me.Label38.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label38.Location = New System.Drawing.Point(75, 69)
        Me.Label38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(18, 17)
        Me.Label38.TabIndex = 123
        Me.Label38.Text = "Z:"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(74, 100)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 17)
        Me.Label14.TabIndex = 132
        Me.Label14.Text = "A:"
        '
        'PlcNumShow7
        '
        Me.PlcNumShow7.Addr = 0
        Me.PlcNumShow7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcNumShow7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlcNumShow7.DecimalPlaces = 3
        Me.PlcNumShow7.DTType = PLCAP.DT_Type.DF
        Me.PlcNumShow7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcNumShow7.Location = New System.Drawing.Point(97, 2)
        Me.PlcNumShow7.Margin = New System.Windows.Forms.Padding(0)
        Me.PlcNumShow7.Name = "PlcNumShow7"
        Me.PlcNumShow7.ShowMode = PLCAP.ShowModeEnum.十进制
        Me.PlcNumShow7.Size = New System.Drawing.Size(80, 26)
        Me.PlcNumShow7.TabIndex = 121
        Me.PlcNumShow7.Text = "00000"
        Me.PlcNumShow7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcNumShow7.Type = PLCAP.Data_Type.Axis_Position
        Me.PlcNumShow7.UserNum = PLCAP._User.来宾
        '
        'PlcNumShow6
        '
        Me.PlcNumShow6.Addr = 1
        Me.PlcNumShow6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcNumShow6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlcNumShow6.DecimalPlaces = 3
        Me.PlcNumShow6.DTType = PLCAP.DT_Type.DF
        Me.PlcNumShow6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcNumShow6.Location = New System.Drawing.Point(97, 33)
        Me.PlcNumShow6.Margin = New System.Windows.Forms.Padding(0)
        Me.PlcNumShow6.Name = "PlcNumShow6"
        Me.PlcNumShow6.ShowMode = PLCAP.ShowModeEnum.十进制
        Me.PlcNumShow6.Size = New System.Drawing.Size(80, 26)
        Me.PlcNumShow6.TabIndex = 124
        Me.PlcNumShow6.Text = "00000"
        Me.PlcNumShow6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcNumShow6.Type = PLCAP.Data_Type.Axis_Position
        Me.PlcNumShow6.UserNum = PLCAP._User.来宾
        '
        'PlcNumShow5
        '
        Me.PlcNumShow5.Addr = 2
        Me.PlcNumShow5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcNumShow5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlcNumShow5.DecimalPlaces = 3
        Me.PlcNumShow5.DTType = PLCAP.DT_Type.DF
        Me.PlcNumShow5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcNumShow5.Location = New System.Drawing.Point(97, 64)
        Me.PlcNumShow5.Margin = New System.Windows.Forms.Padding(0)
        Me.PlcNumShow5.Name = "PlcNumShow5"
        Me.PlcNumShow5.ShowMode = PLCAP.ShowModeEnum.十进制
        Me.PlcNumShow5.Size = New System.Drawing.Size(80, 26)
        Me.PlcNumShow5.TabIndex = 127
        Me.PlcNumShow5.Text = "00000"
        Me.PlcNumShow5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcNumShow5.Type = PLCAP.Data_Type.Axis_Position
        Me.PlcNumShow5.UserNum = PLCAP._User.来宾
        '
        'PlcNumShow2
        '
        Me.PlcNumShow2.Addr = 4
        Me.PlcNumShow2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PlcNumShow2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlcNumShow2.DecimalPlaces = 3
        Me.PlcNumShow2.DTType = PLCAP.DT_Type.DF
        Me.PlcNumShow2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcNumShow2.Location = New System.Drawing.Point(97, 95)
        Me.PlcNumShow2.Margin = New System.Windows.Forms.Padding(0)
        Me.PlcNumShow2.Name = "PlcNumShow2"
        Me.PlcNumShow2.ShowMode = PLCAP.ShowModeEnum.十进制
        Me.PlcNumShow2.Size = New System.Drawing.Size(80, 26)
        Me.PlcNumShow2.TabIndex = 133
        Me.PlcNumShow2.Text = "00000"
        Me.PlcNumShow2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PlcNumShow2.Type = PLCAP.Data_Type.Axis_Position
        Me.PlcNumShow2.UserNum = PLCAP._User.来宾
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label25.AutoSize = True
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(179, 7)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(30, 17)
        Me.Label25.TabIndex = 128
        Me.Label25.Text = "pls"
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label39.AutoSize = True
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(179, 38)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(30, 17)
        Me.Label39.TabIndex = 125
        Me.Label39.Text = "pls"
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label27.AutoSize = True
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(179, 69)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 17)
        Me.Label27.TabIndex = 122
        Me.Label27.Text = "pls"
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label17.AutoSize = True
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(179, 100)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(31, 17)
        Me.Label17.TabIndex = 134
        Me.Label17.Text = "mm"
        '
        'TableLayoutPanel26
        '
        Me.TableLayoutPanel26.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel26.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.InsetDouble
        Me.TableLayoutPanel26.ColumnCount = 7
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel26.Controls.Add(Me.C_R, 3, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.PlcButton56, 1, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.X_R, 0, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.Y_F, 1, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.Z_R, 0, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.X_F, 2, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.Z_F, 0, 2)
        Me.TableLayoutPanel26.Controls.Add(Me.Y_R, 1, 2)
        Me.TableLayoutPanel26.Controls.Add(Me.C_F, 4, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.CalibrationStop, 6, 2)
        Me.TableLayoutPanel26.Controls.Add(Me.CollectionData, 5, 2)
        Me.TableLayoutPanel26.Controls.Add(Me.CameraCalibration, 4, 2)
        Me.TableLayoutPanel26.Controls.Add(Me.A_R, 3, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.A_F, 4, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.NewPos, 6, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.Cler_Altimeter, 5, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.New_Altimeter, 6, 1)
        Me.TableLayoutPanel26.Controls.Add(Me.OpenScene, 2, 0)
        Me.TableLayoutPanel26.Controls.Add(Me.SaveScene, 2, 2)
        Me.TableLayoutPanel26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel26.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel26.Location = New System.Drawing.Point(577, 3)
        Me.TableLayoutPanel26.Name = "TableLayoutPanel26"
        Me.TableLayoutPanel26.Padding = New System.Windows.Forms.Padding(3)
        Me.TableLayoutPanel26.RowCount = 3
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel26.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel26.Size = New System.Drawing.Size(431, 189)
        Me.TableLayoutPanel26.TabIndex = 96
        '
        'C_R
        '
        Me.C_R.Affirm = False
        Me.C_R.AffirmStr = "按键"
        Me.C_R.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.C_R.BackColor = System.Drawing.SystemColors.Control
        Me.C_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.C_R.Door = True
        Me.C_R.DoorNum = 0
        Me.C_R.EEnabled = True
        Me.C_R.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.C_R.ImageIndex = 4
        Me.C_R.ImageKeyNum = 4
        Me.C_R.ImageList = Me.ImageList1
        Me.C_R.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.C_R.Location = New System.Drawing.Point(187, 7)
        Me.C_R.Manual = True
        Me.C_R.ManualNum = 0
        Me.C_R.Margin = New System.Windows.Forms.Padding(1)
        Me.C_R.Name = "C_R"
        Me.C_R.OffColor = System.Drawing.SystemColors.Control
        Me.C_R.OffShowText = " "
        Me.C_R.OnColor = System.Drawing.SystemColors.Control
        Me.C_R.OnShowText = " "
        Me.C_R.RAddr = 3.0R
        Me.C_R.Reverse = False
        Me.C_R.RType = PLCAP.Bit_Type.Axis_JOG_N
        Me.C_R.SetType = PLCAP._SetType.复归型
        Me.C_R.Size = New System.Drawing.Size(55, 55)
        Me.C_R.StrDatabaseEN = True
        Me.C_R.TabIndex = 202
        Me.C_R.TabStop = False
        Me.C_R.Text = " "
        Me.C_R.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.C_R.UserNum = PLCAP._User.操作员
        Me.C_R.UseVisualStyleBackColor = True
        Me.C_R.WAddr = 3.0R
        Me.C_R.WType = PLCAP.Bit_Type.Axis_JOG_N
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "红色圆点(41x41).png")
        Me.ImageList1.Images.SetKeyName(1, "红色圆点-五角形(39x39).png")
        Me.ImageList1.Images.SetKeyName(2, "绿色圆点(41x41).png")
        Me.ImageList1.Images.SetKeyName(3, "红色圆点(39x39).png")
        Me.ImageList1.Images.SetKeyName(4, "白色-五角.png")
        Me.ImageList1.Images.SetKeyName(5, "白色-正五角形.png")
        Me.ImageList1.Images.SetKeyName(6, "白色-方.png")
        Me.ImageList1.Images.SetKeyName(7, "白色-箭头.png")
        Me.ImageList1.Images.SetKeyName(8, "白色-正方形(40x40).png")
        Me.ImageList1.Images.SetKeyName(9, "白色-Red箭头(51x54).png")
        Me.ImageList1.Images.SetKeyName(10, "白色-Red箭头(41x40).png")
        Me.ImageList1.Images.SetKeyName(11, "白色-Red正方形(40x40).png")
        Me.ImageList1.Images.SetKeyName(12, "白色-绿色箭头(50x60).png")
        Me.ImageList1.Images.SetKeyName(13, "白色-绿色箭头(48x49).png")
        Me.ImageList1.Images.SetKeyName(14, "白色绿五角形.png")
        Me.ImageList1.Images.SetKeyName(15, "白色-绿正方形(40x40).png")
        '
        'PlcButton56
        '
        Me.PlcButton56.Affirm = False
        Me.PlcButton56.AffirmStr = "按键"
        Me.PlcButton56.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.PlcButton56.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton56.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PlcButton56.Door = False
        Me.PlcButton56.DoorNum = 0
        Me.PlcButton56.EEnabled = True
        Me.PlcButton56.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.PlcButton56.ImageIndex = 0
        Me.PlcButton56.ImageKeyNum = 0
        Me.PlcButton56.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PlcButton56.Location = New System.Drawing.Point(67, 67)
        Me.PlcButton56.Manual = True
        Me.PlcButton56.ManualNum = 0
        Me.PlcButton56.Margin = New System.Windows.Forms.Padding(1)
        Me.PlcButton56.Name = "PlcButton56"
        Me.PlcButton56.OffColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton56.OffShowText = " "
        Me.PlcButton56.OnColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton56.OnShowText = " "
        Me.PlcButton56.RAddr = 0.0R
        Me.PlcButton56.Reverse = False
        Me.PlcButton56.RType = PLCAP.Bit_Type.Axis_JOG_Fast
        Me.PlcButton56.SetType = PLCAP._SetType.切换开关
        Me.PlcButton56.Size = New System.Drawing.Size(55, 55)
        Me.PlcButton56.StrDatabaseEN = False
        Me.PlcButton56.TabIndex = 22
        Me.PlcButton56.TabStop = False
        Me.PlcButton56.Text = " "
        Me.PlcButton56.UserNum = PLCAP._User.操作员
        Me.PlcButton56.UseVisualStyleBackColor = False
        Me.PlcButton56.WAddr = 0.0R
        Me.PlcButton56.WType = PLCAP.Bit_Type.Axis_JOG_Fast
        '
        'X_R
        '
        Me.X_R.Affirm = False
        Me.X_R.AffirmStr = "按键"
        Me.X_R.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.X_R.BackColor = System.Drawing.SystemColors.Control
        Me.X_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.X_R.Door = True
        Me.X_R.DoorNum = 0
        Me.X_R.EEnabled = True
        Me.X_R.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.X_R.ImageIndex = 4
        Me.X_R.ImageKeyNum = 4
        Me.X_R.ImageList = Me.ImageList1
        Me.X_R.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.X_R.Location = New System.Drawing.Point(7, 67)
        Me.X_R.Manual = True
        Me.X_R.ManualNum = 0
        Me.X_R.Margin = New System.Windows.Forms.Padding(1)
        Me.X_R.Name = "X_R"
        Me.X_R.OffColor = System.Drawing.SystemColors.Control
        Me.X_R.OffShowText = "　"
        Me.X_R.OnColor = System.Drawing.SystemColors.Control
        Me.X_R.OnShowText = "　"
        Me.X_R.RAddr = 0.0R
        Me.X_R.Reverse = False
        Me.X_R.RType = PLCAP.Bit_Type.Axis_JOG_N
        Me.X_R.SetType = PLCAP._SetType.复归型
        Me.X_R.Size = New System.Drawing.Size(55, 55)
        Me.X_R.StrDatabaseEN = True
        Me.X_R.TabIndex = 27
        Me.X_R.TabStop = False
        Me.X_R.Text = "　"
        Me.X_R.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.X_R.UserNum = PLCAP._User.操作员
        Me.X_R.UseVisualStyleBackColor = True
        Me.X_R.WAddr = 0.0R
        Me.X_R.WType = PLCAP.Bit_Type.Axis_JOG_N
        '
        'Y_F
        '
        Me.Y_F.Affirm = False
        Me.Y_F.AffirmStr = "按键"
        Me.Y_F.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Y_F.BackColor = System.Drawing.SystemColors.Control
        Me.Y_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Y_F.Door = True
        Me.Y_F.DoorNum = 0
        Me.Y_F.EEnabled = True
        Me.Y_F.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Y_F.ImageIndex = 0
        Me.Y_F.ImageKeyNum = 0
        Me.Y_F.ImageList = Me.ImageList1
        Me.Y_F.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Y_F.Location = New System.Drawing.Point(67, 7)
        Me.Y_F.Manual = True
        Me.Y_F.ManualNum = 0
        Me.Y_F.Margin = New System.Windows.Forms.Padding(1)
        Me.Y_F.Name = "Y_F"
        Me.Y_F.OffColor = System.Drawing.SystemColors.Control
        Me.Y_F.OffShowText = " ↑Y+"
        Me.Y_F.OnColor = System.Drawing.SystemColors.Control
        Me.Y_F.OnShowText = " ↑Y+"
        Me.Y_F.RAddr = 1.0R
        Me.Y_F.Reverse = False
        Me.Y_F.RType = PLCAP.Bit_Type.Axis_JOG_P
        Me.Y_F.SetType = PLCAP._SetType.复归型
        Me.Y_F.Size = New System.Drawing.Size(55, 55)
        Me.Y_F.StrDatabaseEN = True
        Me.Y_F.TabIndex = 122
        Me.Y_F.TabStop = False
        Me.Y_F.Text = " ↑Y+"
        Me.Y_F.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Y_F.UserNum = PLCAP._User.操作员
        Me.Y_F.UseVisualStyleBackColor = True
        Me.Y_F.WAddr = 1.0R
        Me.Y_F.WType = PLCAP.Bit_Type.Axis_JOG_P
        '
        'Z_R
        '
        Me.Z_R.Affirm = False
        Me.Z_R.AffirmStr = "按键"
        Me.Z_R.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Z_R.BackColor = System.Drawing.SystemColors.Control
        Me.Z_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Z_R.Door = True
        Me.Z_R.DoorNum = 0
        Me.Z_R.EEnabled = True
        Me.Z_R.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Z_R.ImageIndex = 0
        Me.Z_R.ImageKeyNum = 0
        Me.Z_R.ImageList = Me.ImageList1
        Me.Z_R.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Z_R.Location = New System.Drawing.Point(7, 7)
        Me.Z_R.Manual = True
        Me.Z_R.ManualNum = 0
        Me.Z_R.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_R.Name = "Z_R"
        Me.Z_R.OffColor = System.Drawing.SystemColors.Control
        Me.Z_R.OffShowText = "　↑Z+"
        Me.Z_R.OnColor = System.Drawing.SystemColors.Control
        Me.Z_R.OnShowText = "　↑Z+"
        Me.Z_R.RAddr = 2.0R
        Me.Z_R.Reverse = False
        Me.Z_R.RType = PLCAP.Bit_Type.Axis_JOG_N
        Me.Z_R.SetType = PLCAP._SetType.复归型
        Me.Z_R.Size = New System.Drawing.Size(55, 55)
        Me.Z_R.StrDatabaseEN = True
        Me.Z_R.TabIndex = 129
        Me.Z_R.TabStop = False
        Me.Z_R.Text = "　↑Z+"
        Me.Z_R.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Z_R.UserNum = PLCAP._User.操作员
        Me.Z_R.UseVisualStyleBackColor = True
        Me.Z_R.WAddr = 2.0R
        Me.Z_R.WType = PLCAP.Bit_Type.Axis_JOG_N
        '
        'X_F
        '
        Me.X_F.Affirm = False
        Me.X_F.AffirmStr = "按键"
        Me.X_F.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.X_F.BackColor = System.Drawing.SystemColors.Control
        Me.X_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.X_F.Door = True
        Me.X_F.DoorNum = 0
        Me.X_F.EEnabled = True
        Me.X_F.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.X_F.ImageIndex = 6
        Me.X_F.ImageKeyNum = 6
        Me.X_F.ImageList = Me.ImageList1
        Me.X_F.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.X_F.Location = New System.Drawing.Point(127, 67)
        Me.X_F.Manual = True
        Me.X_F.ManualNum = 0
        Me.X_F.Margin = New System.Windows.Forms.Padding(1)
        Me.X_F.Name = "X_F"
        Me.X_F.OffColor = System.Drawing.SystemColors.Control
        Me.X_F.OffShowText = "　　X+→"
        Me.X_F.OnColor = System.Drawing.SystemColors.Control
        Me.X_F.OnShowText = "　　X+→"
        Me.X_F.RAddr = 0.0R
        Me.X_F.Reverse = False
        Me.X_F.RType = PLCAP.Bit_Type.Axis_JOG_P
        Me.X_F.SetType = PLCAP._SetType.复归型
        Me.X_F.Size = New System.Drawing.Size(55, 55)
        Me.X_F.StrDatabaseEN = True
        Me.X_F.TabIndex = 1
        Me.X_F.TabStop = False
        Me.X_F.Text = "　　X+→"
        Me.X_F.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.X_F.UserNum = PLCAP._User.操作员
        Me.X_F.UseVisualStyleBackColor = True
        Me.X_F.WAddr = 0.0R
        Me.X_F.WType = PLCAP.Bit_Type.Axis_JOG_P
        '
        'Z_F
        '
        Me.Z_F.Affirm = False
        Me.Z_F.AffirmStr = "按键"
        Me.Z_F.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Z_F.BackColor = System.Drawing.SystemColors.Control
        Me.Z_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Z_F.Door = True
        Me.Z_F.DoorNum = 0
        Me.Z_F.EEnabled = True
        Me.Z_F.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Z_F.ImageIndex = 2
        Me.Z_F.ImageKeyNum = 2
        Me.Z_F.ImageList = Me.ImageList1
        Me.Z_F.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Z_F.Location = New System.Drawing.Point(7, 127)
        Me.Z_F.Manual = True
        Me.Z_F.ManualNum = 0
        Me.Z_F.Margin = New System.Windows.Forms.Padding(1)
        Me.Z_F.Name = "Z_F"
        Me.Z_F.OffColor = System.Drawing.SystemColors.Control
        Me.Z_F.OffShowText = "　↑Z-"
        Me.Z_F.OnColor = System.Drawing.SystemColors.Control
        Me.Z_F.OnShowText = "　↑Z-"
        Me.Z_F.RAddr = 2.0R
        Me.Z_F.Reverse = False
        Me.Z_F.RType = PLCAP.Bit_Type.Axis_JOG_P
        Me.Z_F.SetType = PLCAP._SetType.复归型
        Me.Z_F.Size = New System.Drawing.Size(55, 55)
        Me.Z_F.StrDatabaseEN = True
        Me.Z_F.TabIndex = 130
        Me.Z_F.TabStop = False
        Me.Z_F.Text = "　↑Z-"
        Me.Z_F.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Z_F.UserNum = PLCAP._User.操作员
        Me.Z_F.UseVisualStyleBackColor = True
        Me.Z_F.WAddr = 2.0R
        Me.Z_F.WType = PLCAP.Bit_Type.Axis_JOG_P
        '
        'Y_R
        '
        Me.Y_R.Affirm = False
        Me.Y_R.AffirmStr = "按键"
        Me.Y_R.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Y_R.BackColor = System.Drawing.SystemColors.Control
        Me.Y_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Y_R.Door = True
        Me.Y_R.DoorNum = 0
        Me.Y_R.EEnabled = True
        Me.Y_R.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Y_R.ImageIndex = 2
        Me.Y_R.ImageKeyNum = 2
        Me.Y_R.ImageList = Me.ImageList1
        Me.Y_R.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Y_R.Location = New System.Drawing.Point(67, 127)
        Me.Y_R.Manual = True
        Me.Y_R.ManualNum = 0
        Me.Y_R.Margin = New System.Windows.Forms.Padding(1)
        Me.Y_R.Name = "Y_R"
        Me.Y_R.OffColor = System.Drawing.SystemColors.Control
        Me.Y_R.OffShowText = "　↓Y-"
        Me.Y_R.OnColor = System.Drawing.SystemColors.Control
        Me.Y_R.OnShowText = "　↓Y-"
        Me.Y_R.RAddr = 1.0R
        Me.Y_R.Reverse = False
        Me.Y_R.RType = PLCAP.Bit_Type.Axis_JOG_N
        Me.Y_R.SetType = PLCAP._SetType.复归型
        Me.Y_R.Size = New System.Drawing.Size(55, 55)
        Me.Y_R.StrDatabaseEN = True
        Me.Y_R.TabIndex = 123
        Me.Y_R.TabStop = False
        Me.Y_R.Text = "　↓Y-"
        Me.Y_R.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Y_R.UserNum = PLCAP._User.操作员
        Me.Y_R.UseVisualStyleBackColor = True
        Me.Y_R.WAddr = 1.0R
        Me.Y_R.WType = PLCAP.Bit_Type.Axis_JOG_N
        '
        'C_F
        '
        Me.C_F.Affirm = False
        Me.C_F.AffirmStr = "按键"
        Me.C_F.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.C_F.BackColor = System.Drawing.SystemColors.Control
        Me.C_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.C_F.Door = True
        Me.C_F.DoorNum = 0
        Me.C_F.EEnabled = True
        Me.C_F.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.C_F.ImageIndex = 6
        Me.C_F.ImageKeyNum = 6
        Me.C_F.ImageList = Me.ImageList1
        Me.C_F.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.C_F.Location = New System.Drawing.Point(247, 7)
        Me.C_F.Manual = True
        Me.C_F.ManualNum = 0
        Me.C_F.Margin = New System.Windows.Forms.Padding(1)
        Me.C_F.Name = "C_F"
        Me.C_F.OffColor = System.Drawing.SystemColors.Control
        Me.C_F.OffShowText = "　　A+→"
        Me.C_F.OnColor = System.Drawing.SystemColors.Control
        Me.C_F.OnShowText = "　　A+→"
        Me.C_F.RAddr = 3.0R
        Me.C_F.Reverse = False
        Me.C_F.RType = PLCAP.Bit_Type.Axis_JOG_P
        Me.C_F.SetType = PLCAP._SetType.复归型
        Me.C_F.Size = New System.Drawing.Size(55, 55)
        Me.C_F.StrDatabaseEN = True
        Me.C_F.TabIndex = 199
        Me.C_F.TabStop = False
        Me.C_F.Text = "　　A+→"
        Me.C_F.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.C_F.UserNum = PLCAP._User.操作员
        Me.C_F.UseVisualStyleBackColor = True
        Me.C_F.WAddr = 3.0R
        Me.C_F.WType = PLCAP.Bit_Type.Axis_JOG_P
        '
        'CalibrationStop
        '
        Me.CalibrationStop.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CalibrationStop.Door = True
        Me.CalibrationStop.DoorNum = 0
        Me.CalibrationStop.EEnabled = True
        Me.CalibrationStop.Location = New System.Drawing.Point(368, 127)
        Me.CalibrationStop.Manual = False
        Me.CalibrationStop.ManualNum = 0
        Me.CalibrationStop.Margin = New System.Windows.Forms.Padding(1)
        Me.CalibrationStop.Name = "CalibrationStop"
        Me.CalibrationStop.Size = New System.Drawing.Size(55, 55)
        Me.CalibrationStop.TabIndex = 210
        Me.CalibrationStop.TabStop = False
        Me.CalibrationStop.Text = "停止"
        Me.CalibrationStop.UserNum = PLCAP._User.操作员
        Me.CalibrationStop.UseVisualStyleBackColor = True
        '
        'CollectionData
        '
        Me.CollectionData.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CollectionData.Door = True
        Me.CollectionData.DoorNum = 0
        Me.CollectionData.EEnabled = True
        Me.CollectionData.Location = New System.Drawing.Point(307, 127)
        Me.CollectionData.Manual = False
        Me.CollectionData.ManualNum = 0
        Me.CollectionData.Margin = New System.Windows.Forms.Padding(1)
        Me.CollectionData.Name = "CollectionData"
        Me.CollectionData.Size = New System.Drawing.Size(55, 55)
        Me.CollectionData.TabIndex = 207
        Me.CollectionData.TabStop = False
        Me.CollectionData.Text = "采集" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "数据"
        Me.CollectionData.UserNum = PLCAP._User.操作员
        Me.CollectionData.UseVisualStyleBackColor = True
        '
        'CameraCalibration
        '
        Me.CameraCalibration.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CameraCalibration.Door = True
        Me.CameraCalibration.DoorNum = 0
        Me.CameraCalibration.EEnabled = True
        Me.CameraCalibration.Location = New System.Drawing.Point(247, 127)
        Me.CameraCalibration.Manual = False
        Me.CameraCalibration.ManualNum = 0
        Me.CameraCalibration.Margin = New System.Windows.Forms.Padding(1)
        Me.CameraCalibration.Name = "CameraCalibration"
        Me.CameraCalibration.Size = New System.Drawing.Size(55, 55)
        Me.CameraCalibration.TabIndex = 209
        Me.CameraCalibration.TabStop = False
        Me.CameraCalibration.Text = "相机" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "标定"
        Me.CameraCalibration.UserNum = PLCAP._User.操作员
        Me.CameraCalibration.UseVisualStyleBackColor = True
        '
        'A_R
        '
        Me.A_R.Affirm = False
        Me.A_R.AffirmStr = "按键"
        Me.A_R.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.A_R.BackColor = System.Drawing.SystemColors.Control
        Me.A_R.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.A_R.Door = True
        Me.A_R.DoorNum = 0
        Me.A_R.EEnabled = True
        Me.A_R.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.A_R.ImageIndex = 4
        Me.A_R.ImageKeyNum = 4
        Me.A_R.ImageList = Me.ImageList1
        Me.A_R.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.A_R.Location = New System.Drawing.Point(187, 67)
        Me.A_R.Manual = True
        Me.A_R.ManualNum = 0
        Me.A_R.Margin = New System.Windows.Forms.Padding(1)
        Me.A_R.Name = "A_R"
        Me.A_R.OffColor = System.Drawing.SystemColors.Control
        Me.A_R.OffShowText = "　　A-←"
        Me.A_R.OnColor = System.Drawing.SystemColors.Control
        Me.A_R.OnShowText = "　　A-←"
        Me.A_R.RAddr = 4.0R
        Me.A_R.Reverse = False
        Me.A_R.RType = PLCAP.Bit_Type.Axis_JOG_N
        Me.A_R.SetType = PLCAP._SetType.复归型
        Me.A_R.Size = New System.Drawing.Size(55, 55)
        Me.A_R.StrDatabaseEN = True
        Me.A_R.TabIndex = 200
        Me.A_R.TabStop = False
        Me.A_R.Text = "　　A-←"
        Me.A_R.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.A_R.UserNum = PLCAP._User.操作员
        Me.A_R.UseVisualStyleBackColor = True
        Me.A_R.WAddr = 4.0R
        Me.A_R.WType = PLCAP.Bit_Type.Axis_JOG_N
        '
        'A_F
        '
        Me.A_F.Affirm = False
        Me.A_F.AffirmStr = "按键"
        Me.A_F.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.A_F.BackColor = System.Drawing.SystemColors.Control
        Me.A_F.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.A_F.Door = True
        Me.A_F.DoorNum = 0
        Me.A_F.EEnabled = True
        Me.A_F.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.A_F.ImageIndex = 6
        Me.A_F.ImageKeyNum = 6
        Me.A_F.ImageList = Me.ImageList1
        Me.A_F.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.A_F.Location = New System.Drawing.Point(247, 67)
        Me.A_F.Manual = True
        Me.A_F.ManualNum = 0
        Me.A_F.Margin = New System.Windows.Forms.Padding(1)
        Me.A_F.Name = "A_F"
        Me.A_F.OffColor = System.Drawing.SystemColors.Control
        Me.A_F.OffShowText = "　　A-→"
        Me.A_F.OnColor = System.Drawing.SystemColors.Control
        Me.A_F.OnShowText = "　　A-→"
        Me.A_F.RAddr = 4.0R
        Me.A_F.Reverse = False
        Me.A_F.RType = PLCAP.Bit_Type.Axis_JOG_P
        Me.A_F.SetType = PLCAP._SetType.复归型
        Me.A_F.Size = New System.Drawing.Size(55, 55)
        Me.A_F.StrDatabaseEN = True
        Me.A_F.TabIndex = 201
        Me.A_F.TabStop = False
        Me.A_F.Text = "　　A-→"
        Me.A_F.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.A_F.UserNum = PLCAP._User.操作员
        Me.A_F.UseVisualStyleBackColor = True
        Me.A_F.WAddr = 4.0R
        Me.A_F.WType = PLCAP.Bit_Type.Axis_JOG_P
        '
        'NewPos
        '
        Me.NewPos.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.NewPos.Door = True
        Me.NewPos.DoorNum = 0
        Me.NewPos.EEnabled = True
        Me.NewPos.Location = New System.Drawing.Point(368, 7)
        Me.NewPos.Manual = False
        Me.NewPos.ManualNum = 0
        Me.NewPos.Margin = New System.Windows.Forms.Padding(1)
        Me.NewPos.Name = "NewPos"
        Me.NewPos.Size = New System.Drawing.Size(55, 55)
        Me.NewPos.TabIndex = 205
        Me.NewPos.TabStop = False
        Me.NewPos.Text = "设置新" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "原位置"
        Me.NewPos.UserNum = PLCAP._User.操作员
        Me.NewPos.UseVisualStyleBackColor = True
        '
        'Cler_Altimeter
        '
        Me.Cler_Altimeter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cler_Altimeter.Door = True
        Me.Cler_Altimeter.DoorNum = 0
        Me.Cler_Altimeter.EEnabled = True
        Me.Cler_Altimeter.Location = New System.Drawing.Point(307, 67)
        Me.Cler_Altimeter.Manual = False
        Me.Cler_Altimeter.ManualNum = 0
        Me.Cler_Altimeter.Margin = New System.Windows.Forms.Padding(1)
        Me.Cler_Altimeter.Name = "Cler_Altimeter"
        Me.Cler_Altimeter.Size = New System.Drawing.Size(55, 55)
        Me.Cler_Altimeter.TabIndex = 212
        Me.Cler_Altimeter.TabStop = False
        Me.Cler_Altimeter.Text = "清除" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "测高仪数值"
        Me.Cler_Altimeter.UserNum = PLCAP._User.操作员
        Me.Cler_Altimeter.UseVisualStyleBackColor = True
        '
        'New_Altimeter
        '
        Me.New_Altimeter.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.New_Altimeter.Door = True
        Me.New_Altimeter.DoorNum = 0
        Me.New_Altimeter.EEnabled = True
        Me.New_Altimeter.Location = New System.Drawing.Point(368, 67)
        Me.New_Altimeter.Manual = False
        Me.New_Altimeter.ManualNum = 0
        Me.New_Altimeter.Margin = New System.Windows.Forms.Padding(1)
        Me.New_Altimeter.Name = "New_Altimeter"
        Me.New_Altimeter.Size = New System.Drawing.Size(55, 55)
        Me.New_Altimeter.TabIndex = 211
        Me.New_Altimeter.TabStop = False
        Me.New_Altimeter.Text = "设定测" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "高仪位置"
        Me.New_Altimeter.UserNum = PLCAP._User.操作员
        Me.New_Altimeter.UseVisualStyleBackColor = True
        '
        'OpenScene
        '
        Me.OpenScene.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OpenScene.Door = True
        Me.OpenScene.DoorNum = 0
        Me.OpenScene.EEnabled = True
        Me.OpenScene.Location = New System.Drawing.Point(127, 7)
        Me.OpenScene.Manual = False
        Me.OpenScene.ManualNum = 0
        Me.OpenScene.Margin = New System.Windows.Forms.Padding(1)
        Me.OpenScene.Name = "OpenScene"
        Me.OpenScene.Size = New System.Drawing.Size(55, 55)
        Me.OpenScene.TabIndex = 204
        Me.OpenScene.TabStop = False
        Me.OpenScene.Text = "打开场景"
        Me.OpenScene.UserNum = PLCAP._User.操作员
        Me.OpenScene.UseVisualStyleBackColor = True
        '
        'SaveScene
        '
        Me.SaveScene.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SaveScene.Door = True
        Me.SaveScene.DoorNum = 0
        Me.SaveScene.EEnabled = True
        Me.SaveScene.Location = New System.Drawing.Point(127, 127)
        Me.SaveScene.Manual = False
        Me.SaveScene.ManualNum = 0
        Me.SaveScene.Margin = New System.Windows.Forms.Padding(1)
        Me.SaveScene.Name = "SaveScene"
        Me.SaveScene.Size = New System.Drawing.Size(55, 55)
        Me.SaveScene.TabIndex = 203
        Me.SaveScene.TabStop = False
        Me.SaveScene.Text = "保存场景"
        Me.SaveScene.UserNum = PLCAP._User.操作员
        Me.SaveScene.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Controls.Add(Me.C_NdividualImage1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.TableLayoutPanel1.SetRowSpan(Me.GroupBox1, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(568, 446)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "相机"
        '
        'C_NdividualImage1
        '
        Me.C_NdividualImage1.ControlVision = QuintinAvision.IsVision.IsNothing
        Me.C_NdividualImage1.DefaultText = ""
        Me.C_NdividualImage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C_NdividualImage1.Location = New System.Drawing.Point(3, 19)
        Me.C_NdividualImage1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.C_NdividualImage1.Name = "C_NdividualImage1"
        Me.C_NdividualImage1.Size = New System.Drawing.Size(562, 424)
        Me.C_NdividualImage1.TabIndex = 0
        Me.C_NdividualImage1.TextStr = "Cam1"
        '
        'StatusStrip1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.StatusStrip1, 3)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentScene, Me.Accuracy, Me.Photo_Process})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 635)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1011, 22)
        Me.StatusStrip1.TabIndex = 99
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'CurrentScene
        '
        Me.CurrentScene.AutoSize = False
        Me.CurrentScene.Name = "CurrentScene"
        Me.CurrentScene.Size = New System.Drawing.Size(71, 17)
        Me.CurrentScene.Text = "门状态："
        '
        'Accuracy
        '
        Me.Accuracy.AutoSize = False
        Me.Accuracy.Margin = New System.Windows.Forms.Padding(50, 3, 0, 2)
        Me.Accuracy.Name = "Accuracy"
        Me.Accuracy.Size = New System.Drawing.Size(111, 17)
        Me.Accuracy.Text = "Accuracy："
        '
        'Photo_Process
        '
        Me.Photo_Process.Margin = New System.Windows.Forms.Padding(50, 3, 0, 2)
        Me.Photo_Process.Name = "Photo_Process"
        Me.Photo_Process.Size = New System.Drawing.Size(59, 17)
        Me.Photo_Process.Text = "拍照中："
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(290, 455)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(281, 177)
        Me.TabControl1.TabIndex = 100
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(273, 144)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "通用"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Acc, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Vel, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(267, 138)
        Me.TableLayoutPanel2.TabIndex = 1
        '
        'Acc
        '
        Me.Acc.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Acc.BackColor = System.Drawing.Color.DarkBlue
        Me.Acc.ClickEdit = True
        Me.Acc.EEnabled = True
        Me.Acc.ForeColor = System.Drawing.Color.Yellow
        Me.Acc.Location = New System.Drawing.Point(93, 39)
        Me.Acc.Manual = False
        Me.Acc.ManualNum = 0
        Me.Acc.MaxDifferent = 0R
        Me.Acc.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Acc.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Acc.Name = "Acc"
        Me.Acc.ReadOnly = True
        Me.Acc.Size = New System.Drawing.Size(80, 23)
        Me.Acc.TabIndex = 142
        Me.Acc.TabStop = False
        Me.Acc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Acc.UserNum = PLCAP._User.景泰
        Me.Acc.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Acc.ZShowText = ""
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label9.AutoSize = True
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(27, 8)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 17)
        Me.Label9.TabIndex = 120
        Me.Label9.Text = "速  度："
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(39, 42)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 17)
        Me.Label10.TabIndex = 126
        Me.Label10.Text = "加速度："
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(178, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 17)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "mm/s"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(178, 42)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 17)
        Me.Label15.TabIndex = 125
        Me.Label15.Text = "mm/s²"
        '
        'Vel
        '
        Me.Vel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Vel.BackColor = System.Drawing.Color.DarkBlue
        Me.Vel.ClickEdit = True
        Me.Vel.EEnabled = True
        Me.Vel.ForeColor = System.Drawing.Color.Yellow
        Me.Vel.Location = New System.Drawing.Point(93, 5)
        Me.Vel.Manual = False
        Me.Vel.ManualNum = 0
        Me.Vel.MaxDifferent = 0R
        Me.Vel.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Vel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Vel.Name = "Vel"
        Me.Vel.ReadOnly = True
        Me.Vel.Size = New System.Drawing.Size(80, 23)
        Me.Vel.TabIndex = 141
        Me.Vel.TabStop = False
        Me.Vel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Vel.UserNum = PLCAP._User.景泰
        Me.Vel.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.Vel.ZShowText = ""
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(273, 144)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "喷胶"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Delay, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 2, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 4
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(267, 138)
        Me.TableLayoutPanel3.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(27, 8)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 17)
        Me.Label6.TabIndex = 145
        Me.Label6.Text = "延  时："
        '
        'Delay
        '
        Me.Delay.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Delay.BackColor = System.Drawing.Color.DarkBlue
        Me.Delay.ClickEdit = True
        Me.Delay.EEnabled = True
        Me.Delay.ForeColor = System.Drawing.Color.Yellow
        Me.Delay.Location = New System.Drawing.Point(93, 5)
        Me.Delay.Manual = False
        Me.Delay.ManualNum = 0
        Me.Delay.MaxDifferent = 0R
        Me.Delay.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Delay.Name = "Delay"
        Me.Delay.ReadOnly = True
        Me.Delay.Size = New System.Drawing.Size(80, 23)
        Me.Delay.TabIndex = 146
        Me.Delay.TabStop = False
        Me.Delay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Delay.UserNum = PLCAP._User.景泰
        Me.Delay.Value = New Decimal(New Integer() {300, 0, 0, 0})
        Me.Delay.ZShowText = ""
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(178, 8)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 17)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "ms"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(273, 144)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "标定相关"
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label36, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label35, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label34, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.AxisA_Min, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.AxisA_Max, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.Label40, 2, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(267, 138)
        Me.TableLayoutPanel4.TabIndex = 2
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label36.AutoSize = True
        Me.Label36.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label36.Location = New System.Drawing.Point(178, 32)
        Me.Label36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(31, 17)
        Me.Label36.TabIndex = 134
        Me.Label36.Text = "mm"
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label35.AutoSize = True
        Me.Label35.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label35.Location = New System.Drawing.Point(33, 5)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(53, 17)
        Me.Label35.TabIndex = 123
        Me.Label35.Text = "C轴下限："
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label34.AutoSize = True
        Me.Label34.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label34.Location = New System.Drawing.Point(30, 32)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(56, 17)
        Me.Label34.TabIndex = 132
        Me.Label34.Text = "C轴上限："
        '
        'AxisA_Min
        '
        Me.AxisA_Min.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AxisA_Min.BackColor = System.Drawing.Color.DarkBlue
        Me.AxisA_Min.ClickEdit = True
        Me.AxisA_Min.EEnabled = True
        Me.AxisA_Min.ForeColor = System.Drawing.Color.Yellow
        Me.AxisA_Min.Location = New System.Drawing.Point(93, 3)
        Me.AxisA_Min.Manual = False
        Me.AxisA_Min.ManualNum = 0
        Me.AxisA_Min.MaxDifferent = 0R
        Me.AxisA_Min.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.AxisA_Min.Minimum = New Decimal(New Integer() {60, 0, 0, -2147483648})
        Me.AxisA_Min.Name = "AxisA_Min"
        Me.AxisA_Min.ReadOnly = True
        Me.AxisA_Min.Size = New System.Drawing.Size(80, 23)
        Me.AxisA_Min.TabIndex = 143
        Me.AxisA_Min.TabStop = False
        Me.AxisA_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AxisA_Min.UserNum = PLCAP._User.景泰
        Me.AxisA_Min.Value = New Decimal(New Integer() {30, 0, 0, -2147483648})
        Me.AxisA_Min.ZShowText = ""
        '
        'AxisA_Max
        '
        Me.AxisA_Max.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AxisA_Max.BackColor = System.Drawing.Color.DarkBlue
        Me.AxisA_Max.ClickEdit = True
        Me.AxisA_Max.EEnabled = True
        Me.AxisA_Max.ForeColor = System.Drawing.Color.Yellow
        Me.AxisA_Max.Location = New System.Drawing.Point(93, 30)
        Me.AxisA_Max.Manual = False
        Me.AxisA_Max.ManualNum = 0
        Me.AxisA_Max.MaxDifferent = 0R
        Me.AxisA_Max.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.AxisA_Max.Name = "AxisA_Max"
        Me.AxisA_Max.ReadOnly = True
        Me.AxisA_Max.Size = New System.Drawing.Size(80, 23)
        Me.AxisA_Max.TabIndex = 144
        Me.AxisA_Max.TabStop = False
        Me.AxisA_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AxisA_Max.UserNum = PLCAP._User.景泰
        Me.AxisA_Max.Value = New Decimal(New Integer() {30, 0, 0, 0})
        Me.AxisA_Max.ZShowText = ""
        '
        'Label40
        '
        Me.Label40.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label40.AutoSize = True
        Me.Label40.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label40.Location = New System.Drawing.Point(178, 5)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(31, 17)
        Me.Label40.TabIndex = 122
        Me.Label40.Text = "mm"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(273, 144)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "测高仪"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.DotCount, 1, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.AltimeterDown, 1, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.Label7, 2, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 5
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(267, 138)
        Me.TableLayoutPanel5.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(27, 5)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 17)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "点  数："
        '
        'DotCount
        '
        Me.DotCount.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DotCount.BackColor = System.Drawing.Color.DarkBlue
        Me.DotCount.ClickEdit = True
        Me.DotCount.EEnabled = True
        Me.DotCount.ForeColor = System.Drawing.Color.Yellow
        Me.DotCount.Location = New System.Drawing.Point(93, 3)
        Me.DotCount.Manual = False
        Me.DotCount.ManualNum = 0
        Me.DotCount.MaxDifferent = 0R
        Me.DotCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.DotCount.Minimum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.DotCount.Name = "DotCount"
        Me.DotCount.ReadOnly = True
        Me.DotCount.Size = New System.Drawing.Size(80, 23)
        Me.DotCount.TabIndex = 143
        Me.DotCount.TabStop = False
        Me.DotCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DotCount.UserNum = PLCAP._User.景泰
        Me.DotCount.Value = New Decimal(New Integer() {300, 0, 0, 0})
        Me.DotCount.ZShowText = ""
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(27, 32)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 17)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "下降量："
        '
        'AltimeterDown
        '
        Me.AltimeterDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.AltimeterDown.BackColor = System.Drawing.Color.DarkBlue
        Me.AltimeterDown.ClickEdit = True
        Me.AltimeterDown.EEnabled = True
        Me.AltimeterDown.ForeColor = System.Drawing.Color.Yellow
        Me.AltimeterDown.Location = New System.Drawing.Point(93, 30)
        Me.AltimeterDown.Manual = False
        Me.AltimeterDown.ManualNum = 0
        Me.AltimeterDown.MaxDifferent = 0R
        Me.AltimeterDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.AltimeterDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.AltimeterDown.Name = "AltimeterDown"
        Me.AltimeterDown.ReadOnly = True
        Me.AltimeterDown.Size = New System.Drawing.Size(80, 23)
        Me.AltimeterDown.TabIndex = 145
        Me.AltimeterDown.TabStop = False
        Me.AltimeterDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AltimeterDown.UserNum = PLCAP._User.景泰
        Me.AltimeterDown.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me.AltimeterDown.ZShowText = ""
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(178, 32)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 17)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "pls"
        '
        'TabControl2
        '
        Me.TabControl2.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl2.Location = New System.Drawing.Point(577, 198)
        Me.TabControl2.Name = "TabControl2"
        Me.TableLayoutPanel1.SetRowSpan(Me.TabControl2, 2)
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(431, 434)
        Me.TabControl2.TabIndex = 101
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.TreeView1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 29)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(423, 401)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "喷胶轨迹"
        '
        'TreeView1
        '
        Me.TreeView1.BackColor = System.Drawing.SystemColors.Control
        Me.TreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "ID-1"
        TreeNode1.Text = "标定1"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(417, 395)
        Me.TreeView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.修改ToolStripMenuItem, Me.移动到ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(113, 48)
        '
        '修改ToolStripMenuItem
        '
        Me.修改ToolStripMenuItem.Image = My.Resources.Resources.EditTableHS
        Me.修改ToolStripMenuItem.Name = "修改ToolStripMenuItem"
        Me.修改ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.修改ToolStripMenuItem.Text = "修改点名称"
        '
        '移动到ToolStripMenuItem
        '
        Me.移动到ToolStripMenuItem.Image = My.Resources.Resources.DataContainer_MoveLastHS
        Me.移动到ToolStripMenuItem.Name = "移动到ToolStripMenuItem"
        Me.移动到ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.移动到ToolStripMenuItem.Text = "添加为标准点"
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "V.png")
        Me.ImageList2.Images.SetKeyName(1, "X.png")
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage7.Controls.Add(Me.TreeView2)
        Me.TabPage7.Location = New System.Drawing.Point(4, 29)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(423, 401)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = "测高仪测试点"
        '
        'TreeView2
        '
        Me.TreeView2.BackColor = System.Drawing.SystemColors.Control
        Me.TreeView2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView2.ImageIndex = 0
        Me.TreeView2.ImageList = Me.ImageList2
        Me.TreeView2.Location = New System.Drawing.Point(3, 3)
        Me.TreeView2.Name = "TreeView2"
        TreeNode2.Name = "ID-1"
        TreeNode2.Text = "标定2"
        Me.TreeView2.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        Me.TreeView2.SelectedImageIndex = 0
        Me.TreeView2.Size = New System.Drawing.Size(417, 395)
        Me.TreeView2.TabIndex = 1
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage6.Controls.Add(Me.TreeView3)
        Me.TabPage6.Location = New System.Drawing.Point(4, 29)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(423, 401)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "标定矫正点"
        '
        'TreeView3
        '
        Me.TreeView3.BackColor = System.Drawing.SystemColors.Control
        Me.TreeView3.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView3.ImageIndex = 0
        Me.TreeView3.ImageList = Me.ImageList2
        Me.TreeView3.Location = New System.Drawing.Point(3, 3)
        Me.TreeView3.Name = "TreeView3"
        TreeNode3.Name = "ID-1"
        TreeNode3.Text = "标定3"
        Me.TreeView3.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode3})
        Me.TreeView3.SelectedImageIndex = 0
        Me.TreeView3.Size = New System.Drawing.Size(417, 395)
        Me.TreeView3.TabIndex = 1
        '
        'CalibrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1011, 657)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "CalibrationForm"
        Me.Text = "点胶标定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel18.ResumeLayout(False)
        Me.TableLayoutPanel18.PerformLayout()
        Me.TableLayoutPanel26.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.Acc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.Delay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.AxisA_Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxisA_Max, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.DotCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AltimeterDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
