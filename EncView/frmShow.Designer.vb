<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShow))
        Me.Picturebox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdGE = New System.Windows.Forms.Button()
        Me.txtTimer1 = New System.Windows.Forms.TextBox()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDScale = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CtlDegText2 = New ctlDegText.ctlDegText()
        Me.CtlDegText1 = New ctlDegText.ctlDegText()
        Me.lblScale = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTimer = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.chkNames = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ObjIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CATLMK = New System.Windows.Forms.ImageList(Me.components)
        Me.CATMISC = New System.Windows.Forms.ImageList(Me.components)
        Me.CATWID = New System.Windows.Forms.ImageList(Me.components)
        Me.TopShapes = New System.Windows.Forms.ImageList(Me.components)
        Me.By_Shapes = New System.Windows.Forms.ImageList(Me.components)
        Me.BC_Shapes = New System.Windows.Forms.ImageList(Me.components)
        Me.CATOBS = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Picturebox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picturebox1
        '
        Me.Picturebox1.Location = New System.Drawing.Point(0, 1)
        Me.Picturebox1.Name = "Picturebox1"
        Me.Picturebox1.Size = New System.Drawing.Size(616, 312)
        Me.Picturebox1.TabIndex = 26
        Me.Picturebox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.cmdGE)
        Me.GroupBox1.Controls.Add(Me.txtTimer1)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtDScale)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.CtlDegText2)
        Me.GroupBox1.Controls.Add(Me.CtlDegText1)
        Me.GroupBox1.Controls.Add(Me.lblScale)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtTimer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.Button17)
        Me.GroupBox1.Controls.Add(Me.Button18)
        Me.GroupBox1.Controls.Add(Me.Button19)
        Me.GroupBox1.Controls.Add(Me.Button20)
        Me.GroupBox1.Controls.Add(Me.Button21)
        Me.GroupBox1.Controls.Add(Me.Button22)
        Me.GroupBox1.Controls.Add(Me.Button23)
        Me.GroupBox1.Controls.Add(Me.chkNames)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(704, 56)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        '
        'cmdGE
        '
        Me.cmdGE.Location = New System.Drawing.Point(490, 9)
        Me.cmdGE.Name = "cmdGE"
        Me.cmdGE.Size = New System.Drawing.Size(79, 23)
        Me.cmdGE.TabIndex = 107
        Me.cmdGE.Text = "Google Earth"
        Me.ToolTip1.SetToolTip(Me.cmdGE, "Display the location in Google Earth")
        Me.cmdGE.UseVisualStyleBackColor = True
        '
        'txtTimer1
        '
        Me.txtTimer1.Location = New System.Drawing.Point(366, 33)
        Me.txtTimer1.Name = "txtTimer1"
        Me.txtTimer1.Size = New System.Drawing.Size(32, 20)
        Me.txtTimer1.TabIndex = 106
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(328, 8)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDown2.TabIndex = 105
        Me.ToolTip1.SetToolTip(Me.NumericUpDown2, "Adjust the colors used for the display")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(304, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 16)
        Me.Label6.TabIndex = 104
        Me.Label6.Text = "D&im"
        Me.ToolTip1.SetToolTip(Me.Label6, "Adjust the colors used for the display")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(232, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "Scale"
        '
        'txtDScale
        '
        Me.txtDScale.BackColor = System.Drawing.SystemColors.Control
        Me.txtDScale.Location = New System.Drawing.Point(272, 32)
        Me.txtDScale.Name = "txtDScale"
        Me.txtDScale.Size = New System.Drawing.Size(88, 20)
        Me.txtDScale.TabIndex = 102
        '
        'Button2
        '
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(176, 32)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(48, 20)
        Me.Button2.TabIndex = 101
        Me.Button2.Text = "&Ref."
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Button2, "Refresh the display (used after scrolling)")
        '
        'CtlDegText2
        '
        Me.CtlDegText2.Enabled = False
        Me.CtlDegText2.LatLon = ctlDegText.ctlDegText.LatLonConstants.Latitude
        Me.CtlDegText2.Location = New System.Drawing.Point(404, 33)
        Me.CtlDegText2.MaxLength = 32
        Me.CtlDegText2.Name = "CtlDegText2"
        Me.CtlDegText2.Precision = ctlDegText.ctlDegText.PrecisionConstants.Thousandths
        Me.CtlDegText2.Size = New System.Drawing.Size(80, 20)
        Me.CtlDegText2.TabIndex = 100
        Me.CtlDegText2.Text = "0°00.000' N"
        Me.CtlDegText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CtlDegText2.Value = 0.0R
        '
        'CtlDegText1
        '
        Me.CtlDegText1.Enabled = False
        Me.CtlDegText1.LatLon = ctlDegText.ctlDegText.LatLonConstants.Longitude
        Me.CtlDegText1.Location = New System.Drawing.Point(404, 9)
        Me.CtlDegText1.MaxLength = 32
        Me.CtlDegText1.Name = "CtlDegText1"
        Me.CtlDegText1.Precision = ctlDegText.ctlDegText.PrecisionConstants.Thousandths
        Me.CtlDegText1.Size = New System.Drawing.Size(80, 20)
        Me.CtlDegText1.TabIndex = 99
        Me.CtlDegText1.Text = "0°00.000' E"
        Me.CtlDegText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CtlDegText1.Value = 0.0R
        '
        'lblScale
        '
        Me.lblScale.BackColor = System.Drawing.SystemColors.Window
        Me.lblScale.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblScale.Location = New System.Drawing.Point(136, 34)
        Me.lblScale.Name = "lblScale"
        Me.lblScale.Size = New System.Drawing.Size(32, 16)
        Me.lblScale.TabIndex = 97
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(72, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Zoom Level"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 88
        Me.Label2.Text = "&Zoom"
        '
        'txtTimer
        '
        Me.txtTimer.Location = New System.Drawing.Point(366, 8)
        Me.txtTimer.Name = "txtTimer"
        Me.txtTimer.Size = New System.Drawing.Size(32, 20)
        Me.txtTimer.TabIndex = 75
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(232, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "&Detail"
        Me.ToolTip1.SetToolTip(Me.Label1, "Adjust the level of detail displayed")
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(272, 8)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {4, 0, 0, -2147483648})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(32, 20)
        Me.NumericUpDown1.TabIndex = 90
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "Adjust the level of detail displayed")
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(168, 8)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(32, 24)
        Me.Button17.TabIndex = 87
        Me.Button17.Text = "10"
        Me.ToolTip1.SetToolTip(Me.Button17, "Zoom to a 10x display")
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(144, 8)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(24, 24)
        Me.Button18.TabIndex = 86
        Me.Button18.Text = "8"
        Me.ToolTip1.SetToolTip(Me.Button18, "Zoom to a 8x display")
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(120, 8)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(24, 24)
        Me.Button19.TabIndex = 85
        Me.Button19.Text = "6"
        Me.ToolTip1.SetToolTip(Me.Button19, "Zoom to a 6x display")
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(96, 8)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(24, 24)
        Me.Button20.TabIndex = 84
        Me.Button20.Text = "4"
        Me.ToolTip1.SetToolTip(Me.Button20, "Zoom to a 4x display")
        '
        'Button21
        '
        Me.Button21.Image = My.Resources.Resources.Zoom_In
        Me.Button21.Location = New System.Drawing.Point(200, 8)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(24, 24)
        Me.Button21.TabIndex = 83
        Me.ToolTip1.SetToolTip(Me.Button21, "Zoom in one step")
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(72, 8)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(24, 24)
        Me.Button22.TabIndex = 82
        Me.Button22.Text = "1"
        Me.ToolTip1.SetToolTip(Me.Button22, "Zoom to a 1x display")
        '
        'Button23
        '
        Me.Button23.Image = My.Resources.Resources.ZoomOut
        Me.Button23.Location = New System.Drawing.Point(48, 8)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(24, 24)
        Me.Button23.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.Button23, "Zoom out by one step")
        '
        'chkNames
        '
        Me.chkNames.Location = New System.Drawing.Point(6, 34)
        Me.chkNames.Name = "chkNames"
        Me.chkNames.Size = New System.Drawing.Size(60, 20)
        Me.chkNames.TabIndex = 91
        Me.chkNames.Text = "&Labels"
        Me.ToolTip1.SetToolTip(Me.chkNames, "Show / Hide labels")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(490, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 22)
        Me.Button1.TabIndex = 92
        Me.Button1.Text = "Object List"
        Me.ToolTip1.SetToolTip(Me.Button1, "Show a list of symbols and colors with their descriptions.")
        '
        'ObjIcons
        '
        Me.ObjIcons.ImageStream = CType(resources.GetObject("ObjIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ObjIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ObjIcons.Images.SetKeyName(0, "")
        Me.ObjIcons.Images.SetKeyName(1, "")
        Me.ObjIcons.Images.SetKeyName(2, "")
        Me.ObjIcons.Images.SetKeyName(3, "")
        Me.ObjIcons.Images.SetKeyName(4, "")
        Me.ObjIcons.Images.SetKeyName(5, "")
        Me.ObjIcons.Images.SetKeyName(6, "")
        Me.ObjIcons.Images.SetKeyName(7, "")
        Me.ObjIcons.Images.SetKeyName(8, "dumping.ico")
        Me.ObjIcons.Images.SetKeyName(9, "")
        Me.ObjIcons.Images.SetKeyName(10, "")
        Me.ObjIcons.Images.SetKeyName(11, "")
        Me.ObjIcons.Images.SetKeyName(12, "")
        Me.ObjIcons.Images.SetKeyName(13, "")
        Me.ObjIcons.Images.SetKeyName(14, "")
        Me.ObjIcons.Images.SetKeyName(15, "")
        Me.ObjIcons.Images.SetKeyName(16, "")
        Me.ObjIcons.Images.SetKeyName(17, "")
        Me.ObjIcons.Images.SetKeyName(18, "")
        Me.ObjIcons.Images.SetKeyName(19, "")
        Me.ObjIcons.Images.SetKeyName(20, "")
        Me.ObjIcons.Images.SetKeyName(21, "")
        Me.ObjIcons.Images.SetKeyName(22, "")
        Me.ObjIcons.Images.SetKeyName(23, "")
        Me.ObjIcons.Images.SetKeyName(24, "")
        Me.ObjIcons.Images.SetKeyName(25, "")
        Me.ObjIcons.Images.SetKeyName(26, "")
        Me.ObjIcons.Images.SetKeyName(27, "")
        Me.ObjIcons.Images.SetKeyName(28, "")
        Me.ObjIcons.Images.SetKeyName(29, "")
        Me.ObjIcons.Images.SetKeyName(30, "")
        Me.ObjIcons.Images.SetKeyName(31, "silotank.ico")
        Me.ObjIcons.Images.SetKeyName(32, "")
        Me.ObjIcons.Images.SetKeyName(33, "")
        Me.ObjIcons.Images.SetKeyName(34, "")
        Me.ObjIcons.Images.SetKeyName(35, "")
        Me.ObjIcons.Images.SetKeyName(36, "")
        Me.ObjIcons.Images.SetKeyName(37, "")
        Me.ObjIcons.Images.SetKeyName(38, "")
        Me.ObjIcons.Images.SetKeyName(39, "")
        Me.ObjIcons.Images.SetKeyName(40, "wreck_S.ico")
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Picturebox1)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Location = New System.Drawing.Point(0, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 324)
        Me.Panel1.TabIndex = 69
        '
        'CATLMK
        '
        Me.CATLMK.ImageStream = CType(resources.GetObject("CATLMK.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CATLMK.TransparentColor = System.Drawing.Color.Transparent
        Me.CATLMK.Images.SetKeyName(0, "")
        Me.CATLMK.Images.SetKeyName(1, "")
        Me.CATLMK.Images.SetKeyName(2, "")
        Me.CATLMK.Images.SetKeyName(3, "")
        Me.CATLMK.Images.SetKeyName(4, "")
        Me.CATLMK.Images.SetKeyName(5, "")
        Me.CATLMK.Images.SetKeyName(6, "")
        Me.CATLMK.Images.SetKeyName(7, "")
        Me.CATLMK.Images.SetKeyName(8, "")
        Me.CATLMK.Images.SetKeyName(9, "")
        Me.CATLMK.Images.SetKeyName(10, "")
        Me.CATLMK.Images.SetKeyName(11, "")
        Me.CATLMK.Images.SetKeyName(12, "")
        Me.CATLMK.Images.SetKeyName(13, "")
        Me.CATLMK.Images.SetKeyName(14, "")
        Me.CATLMK.Images.SetKeyName(15, "")
        Me.CATLMK.Images.SetKeyName(16, "")
        Me.CATLMK.Images.SetKeyName(17, "")
        Me.CATLMK.Images.SetKeyName(18, "")
        Me.CATLMK.Images.SetKeyName(19, "")
        Me.CATLMK.Images.SetKeyName(20, "")
        Me.CATLMK.Images.SetKeyName(21, "")
        '
        'CATMISC
        '
        Me.CATMISC.ImageStream = CType(resources.GetObject("CATMISC.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CATMISC.TransparentColor = System.Drawing.Color.Transparent
        Me.CATMISC.Images.SetKeyName(0, "")
        Me.CATMISC.Images.SetKeyName(1, "")
        Me.CATMISC.Images.SetKeyName(2, "")
        Me.CATMISC.Images.SetKeyName(3, "")
        Me.CATMISC.Images.SetKeyName(4, "")
        Me.CATMISC.Images.SetKeyName(5, "")
        Me.CATMISC.Images.SetKeyName(6, "")
        Me.CATMISC.Images.SetKeyName(7, "")
        Me.CATMISC.Images.SetKeyName(8, "")
        Me.CATMISC.Images.SetKeyName(9, "")
        Me.CATMISC.Images.SetKeyName(10, "")
        Me.CATMISC.Images.SetKeyName(11, "")
        Me.CATMISC.Images.SetKeyName(12, "")
        Me.CATMISC.Images.SetKeyName(13, "")
        Me.CATMISC.Images.SetKeyName(14, "")
        Me.CATMISC.Images.SetKeyName(15, "")
        Me.CATMISC.Images.SetKeyName(16, "")
        Me.CATMISC.Images.SetKeyName(17, "")
        Me.CATMISC.Images.SetKeyName(18, "")
        Me.CATMISC.Images.SetKeyName(19, "")
        Me.CATMISC.Images.SetKeyName(20, "")
        Me.CATMISC.Images.SetKeyName(21, "")
        Me.CATMISC.Images.SetKeyName(22, "")
        Me.CATMISC.Images.SetKeyName(23, "")
        Me.CATMISC.Images.SetKeyName(24, "")
        Me.CATMISC.Images.SetKeyName(25, "")
        Me.CATMISC.Images.SetKeyName(26, "")
        Me.CATMISC.Images.SetKeyName(27, "")
        Me.CATMISC.Images.SetKeyName(28, "")
        Me.CATMISC.Images.SetKeyName(29, "")
        Me.CATMISC.Images.SetKeyName(30, "")
        Me.CATMISC.Images.SetKeyName(31, "")
        Me.CATMISC.Images.SetKeyName(32, "")
        Me.CATMISC.Images.SetKeyName(33, "")
        Me.CATMISC.Images.SetKeyName(34, "")
        Me.CATMISC.Images.SetKeyName(35, "")
        Me.CATMISC.Images.SetKeyName(36, "")
        Me.CATMISC.Images.SetKeyName(37, "")
        Me.CATMISC.Images.SetKeyName(38, "")
        Me.CATMISC.Images.SetKeyName(39, "")
        Me.CATMISC.Images.SetKeyName(40, "")
        Me.CATMISC.Images.SetKeyName(41, "")
        Me.CATMISC.Images.SetKeyName(42, "")
        Me.CATMISC.Images.SetKeyName(43, "")
        '
        'CATWID
        '
        Me.CATWID.ImageStream = CType(resources.GetObject("CATWID.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CATWID.TransparentColor = System.Drawing.Color.Transparent
        Me.CATWID.Images.SetKeyName(0, "")
        Me.CATWID.Images.SetKeyName(1, "")
        Me.CATWID.Images.SetKeyName(2, "")
        Me.CATWID.Images.SetKeyName(3, "")
        Me.CATWID.Images.SetKeyName(4, "")
        Me.CATWID.Images.SetKeyName(5, "")
        Me.CATWID.Images.SetKeyName(6, "")
        Me.CATWID.Images.SetKeyName(7, "")
        Me.CATWID.Images.SetKeyName(8, "")
        Me.CATWID.Images.SetKeyName(9, "")
        '
        'TopShapes
        '
        Me.TopShapes.ImageStream = CType(resources.GetObject("TopShapes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TopShapes.TransparentColor = System.Drawing.Color.Transparent
        Me.TopShapes.Images.SetKeyName(0, "")
        Me.TopShapes.Images.SetKeyName(1, "")
        Me.TopShapes.Images.SetKeyName(2, "")
        Me.TopShapes.Images.SetKeyName(3, "")
        Me.TopShapes.Images.SetKeyName(4, "")
        Me.TopShapes.Images.SetKeyName(5, "")
        Me.TopShapes.Images.SetKeyName(6, "")
        Me.TopShapes.Images.SetKeyName(7, "")
        Me.TopShapes.Images.SetKeyName(8, "")
        Me.TopShapes.Images.SetKeyName(9, "")
        Me.TopShapes.Images.SetKeyName(10, "")
        Me.TopShapes.Images.SetKeyName(11, "")
        Me.TopShapes.Images.SetKeyName(12, "")
        Me.TopShapes.Images.SetKeyName(13, "")
        Me.TopShapes.Images.SetKeyName(14, "")
        Me.TopShapes.Images.SetKeyName(15, "")
        Me.TopShapes.Images.SetKeyName(16, "")
        Me.TopShapes.Images.SetKeyName(17, "")
        Me.TopShapes.Images.SetKeyName(18, "")
        Me.TopShapes.Images.SetKeyName(19, "")
        Me.TopShapes.Images.SetKeyName(20, "")
        Me.TopShapes.Images.SetKeyName(21, "")
        Me.TopShapes.Images.SetKeyName(22, "")
        Me.TopShapes.Images.SetKeyName(23, "")
        Me.TopShapes.Images.SetKeyName(24, "")
        Me.TopShapes.Images.SetKeyName(25, "")
        Me.TopShapes.Images.SetKeyName(26, "")
        Me.TopShapes.Images.SetKeyName(27, "")
        Me.TopShapes.Images.SetKeyName(28, "")
        Me.TopShapes.Images.SetKeyName(29, "")
        Me.TopShapes.Images.SetKeyName(30, "")
        Me.TopShapes.Images.SetKeyName(31, "")
        Me.TopShapes.Images.SetKeyName(32, "")
        Me.TopShapes.Images.SetKeyName(33, "")
        '
        'By_Shapes
        '
        Me.By_Shapes.ImageStream = CType(resources.GetObject("By_Shapes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.By_Shapes.TransparentColor = System.Drawing.Color.Transparent
        Me.By_Shapes.Images.SetKeyName(0, "")
        Me.By_Shapes.Images.SetKeyName(1, "")
        Me.By_Shapes.Images.SetKeyName(2, "")
        Me.By_Shapes.Images.SetKeyName(3, "")
        Me.By_Shapes.Images.SetKeyName(4, "")
        Me.By_Shapes.Images.SetKeyName(5, "")
        Me.By_Shapes.Images.SetKeyName(6, "")
        Me.By_Shapes.Images.SetKeyName(7, "")
        Me.By_Shapes.Images.SetKeyName(8, "")
        Me.By_Shapes.Images.SetKeyName(9, "")
        Me.By_Shapes.Images.SetKeyName(10, "")
        Me.By_Shapes.Images.SetKeyName(11, "")
        Me.By_Shapes.Images.SetKeyName(12, "")
        Me.By_Shapes.Images.SetKeyName(13, "")
        Me.By_Shapes.Images.SetKeyName(14, "")
        Me.By_Shapes.Images.SetKeyName(15, "")
        Me.By_Shapes.Images.SetKeyName(16, "")
        Me.By_Shapes.Images.SetKeyName(17, "")
        Me.By_Shapes.Images.SetKeyName(18, "")
        Me.By_Shapes.Images.SetKeyName(19, "")
        Me.By_Shapes.Images.SetKeyName(20, "")
        Me.By_Shapes.Images.SetKeyName(21, "")
        Me.By_Shapes.Images.SetKeyName(22, "")
        Me.By_Shapes.Images.SetKeyName(23, "")
        Me.By_Shapes.Images.SetKeyName(24, "")
        Me.By_Shapes.Images.SetKeyName(25, "")
        Me.By_Shapes.Images.SetKeyName(26, "")
        Me.By_Shapes.Images.SetKeyName(27, "")
        Me.By_Shapes.Images.SetKeyName(28, "")
        Me.By_Shapes.Images.SetKeyName(29, "")
        Me.By_Shapes.Images.SetKeyName(30, "")
        Me.By_Shapes.Images.SetKeyName(31, "")
        Me.By_Shapes.Images.SetKeyName(32, "")
        Me.By_Shapes.Images.SetKeyName(33, "")
        Me.By_Shapes.Images.SetKeyName(34, "")
        Me.By_Shapes.Images.SetKeyName(35, "")
        Me.By_Shapes.Images.SetKeyName(36, "")
        Me.By_Shapes.Images.SetKeyName(37, "")
        Me.By_Shapes.Images.SetKeyName(38, "")
        Me.By_Shapes.Images.SetKeyName(39, "")
        Me.By_Shapes.Images.SetKeyName(40, "")
        Me.By_Shapes.Images.SetKeyName(41, "")
        Me.By_Shapes.Images.SetKeyName(42, "")
        Me.By_Shapes.Images.SetKeyName(43, "")
        Me.By_Shapes.Images.SetKeyName(44, "")
        Me.By_Shapes.Images.SetKeyName(45, "")
        Me.By_Shapes.Images.SetKeyName(46, "")
        Me.By_Shapes.Images.SetKeyName(47, "")
        Me.By_Shapes.Images.SetKeyName(48, "")
        Me.By_Shapes.Images.SetKeyName(49, "")
        Me.By_Shapes.Images.SetKeyName(50, "")
        Me.By_Shapes.Images.SetKeyName(51, "")
        Me.By_Shapes.Images.SetKeyName(52, "")
        Me.By_Shapes.Images.SetKeyName(53, "")
        Me.By_Shapes.Images.SetKeyName(54, "")
        Me.By_Shapes.Images.SetKeyName(55, "")
        Me.By_Shapes.Images.SetKeyName(56, "")
        '
        'BC_Shapes
        '
        Me.BC_Shapes.ImageStream = CType(resources.GetObject("BC_Shapes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.BC_Shapes.TransparentColor = System.Drawing.Color.Transparent
        Me.BC_Shapes.Images.SetKeyName(0, "")
        Me.BC_Shapes.Images.SetKeyName(1, "")
        Me.BC_Shapes.Images.SetKeyName(2, "")
        Me.BC_Shapes.Images.SetKeyName(3, "")
        Me.BC_Shapes.Images.SetKeyName(4, "")
        Me.BC_Shapes.Images.SetKeyName(5, "")
        Me.BC_Shapes.Images.SetKeyName(6, "")
        Me.BC_Shapes.Images.SetKeyName(7, "")
        Me.BC_Shapes.Images.SetKeyName(8, "")
        Me.BC_Shapes.Images.SetKeyName(9, "")
        Me.BC_Shapes.Images.SetKeyName(10, "")
        Me.BC_Shapes.Images.SetKeyName(11, "")
        Me.BC_Shapes.Images.SetKeyName(12, "")
        Me.BC_Shapes.Images.SetKeyName(13, "")
        Me.BC_Shapes.Images.SetKeyName(14, "")
        Me.BC_Shapes.Images.SetKeyName(15, "")
        Me.BC_Shapes.Images.SetKeyName(16, "")
        Me.BC_Shapes.Images.SetKeyName(17, "")
        Me.BC_Shapes.Images.SetKeyName(18, "")
        Me.BC_Shapes.Images.SetKeyName(19, "")
        Me.BC_Shapes.Images.SetKeyName(20, "")
        Me.BC_Shapes.Images.SetKeyName(21, "")
        Me.BC_Shapes.Images.SetKeyName(22, "")
        Me.BC_Shapes.Images.SetKeyName(23, "")
        Me.BC_Shapes.Images.SetKeyName(24, "")
        Me.BC_Shapes.Images.SetKeyName(25, "")
        Me.BC_Shapes.Images.SetKeyName(26, "")
        Me.BC_Shapes.Images.SetKeyName(27, "")
        Me.BC_Shapes.Images.SetKeyName(28, "")
        Me.BC_Shapes.Images.SetKeyName(29, "")
        Me.BC_Shapes.Images.SetKeyName(30, "")
        Me.BC_Shapes.Images.SetKeyName(31, "")
        Me.BC_Shapes.Images.SetKeyName(32, "")
        Me.BC_Shapes.Images.SetKeyName(33, "")
        Me.BC_Shapes.Images.SetKeyName(34, "")
        Me.BC_Shapes.Images.SetKeyName(35, "")
        Me.BC_Shapes.Images.SetKeyName(36, "")
        Me.BC_Shapes.Images.SetKeyName(37, "")
        Me.BC_Shapes.Images.SetKeyName(38, "")
        Me.BC_Shapes.Images.SetKeyName(39, "")
        Me.BC_Shapes.Images.SetKeyName(40, "")
        Me.BC_Shapes.Images.SetKeyName(41, "")
        Me.BC_Shapes.Images.SetKeyName(42, "bcsp_70.ico")
        Me.BC_Shapes.Images.SetKeyName(43, "bcsp_71.ico")
        Me.BC_Shapes.Images.SetKeyName(44, "bcsp_72.ico")
        Me.BC_Shapes.Images.SetKeyName(45, "bcsp_73.ico")
        Me.BC_Shapes.Images.SetKeyName(46, "bcsp_74.ico")
        Me.BC_Shapes.Images.SetKeyName(47, "bcsp_75.ico")
        Me.BC_Shapes.Images.SetKeyName(48, "bcsp_76.ico")
        Me.BC_Shapes.Images.SetKeyName(49, "")
        '
        'CATOBS
        '
        Me.CATOBS.ImageStream = CType(resources.GetObject("CATOBS.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.CATOBS.TransparentColor = System.Drawing.Color.Transparent
        Me.CATOBS.Images.SetKeyName(0, "")
        Me.CATOBS.Images.SetKeyName(1, "")
        Me.CATOBS.Images.SetKeyName(2, "")
        Me.CATOBS.Images.SetKeyName(3, "")
        Me.CATOBS.Images.SetKeyName(4, "")
        Me.CATOBS.Images.SetKeyName(5, "")
        Me.CATOBS.Images.SetKeyName(6, "")
        Me.CATOBS.Images.SetKeyName(7, "")
        Me.CATOBS.Images.SetKeyName(8, "")
        Me.CATOBS.Images.SetKeyName(9, "")
        Me.CATOBS.Images.SetKeyName(10, "")
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'frmShow
        '
        Me.ClientSize = New System.Drawing.Size(704, 439)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmShow"
        Me.Text = "Form2"
        CType(Me.Picturebox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents Button20 As System.Windows.Forms.Button
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button23 As System.Windows.Forms.Button
    Friend WithEvents txtTimer As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkNames As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CATLMK As System.Windows.Forms.ImageList
    Friend WithEvents CATWID As System.Windows.Forms.ImageList
    Public WithEvents ObjIcons As System.Windows.Forms.ImageList
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents TopShapes As System.Windows.Forms.ImageList
    Friend WithEvents By_Shapes As System.Windows.Forms.ImageList
    Friend WithEvents BC_Shapes As System.Windows.Forms.ImageList
    Friend WithEvents CATOBS As System.Windows.Forms.ImageList
    Friend WithEvents CtlDegText1 As ctlDegText.ctlDegText
    Friend WithEvents CtlDegText2 As ctlDegText.ctlDegText
    Friend WithEvents CATMISC As System.Windows.Forms.ImageList
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Picturebox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtDScale As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdGE As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtTimer1 As System.Windows.Forms.TextBox
End Class
