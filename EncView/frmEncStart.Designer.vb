Partial Public Class frmEncStart
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents txtDATFile As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCatalog As System.Windows.Forms.TextBox
    Friend WithEvents cmdCatalog As System.Windows.Forms.Button
    Friend WithEvents cmdXMLLoad As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents cmdShow As System.Windows.Forms.Button
    Friend WithEvents cmdSelect As System.Windows.Forms.Button
    Friend WithEvents cmdQLoad As System.Windows.Forms.Button
    Friend WithEvents cmdQSave As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdSummary As System.Windows.Forms.Button
    Friend WithEvents cmdDetail As System.Windows.Forms.Button
    Friend WithEvents cmdXMLSave As System.Windows.Forms.Button
    Friend WithEvents cmdOpen As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblLightList As System.Windows.Forms.Label
    Public WithEvents cmdLList As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Public WithEvents cmdLLExport As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmdAddFile As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEncStart))
        Me.cmdShow = New System.Windows.Forms.Button
        Me.txtDATFile = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.cmdSummary = New System.Windows.Forms.Button
        Me.cmdDetail = New System.Windows.Forms.Button
        Me.cmdQSave = New System.Windows.Forms.Button
        Me.cmdQLoad = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdSelect = New System.Windows.Forms.Button
        Me.cmdCatalog = New System.Windows.Forms.Button
        Me.cmdXMLSave = New System.Windows.Forms.Button
        Me.cmdXMLLoad = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cmdOpen = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.lblLightList = New System.Windows.Forms.Label
        Me.cmdLList = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.cmdLLExport = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtCatalog = New System.Windows.Forms.TextBox
        Me.cmdAddFile = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdShow
        '
        Me.cmdShow.BackColor = System.Drawing.SystemColors.Control
        Me.cmdShow.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShow.Enabled = False
        Me.cmdShow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShow.Location = New System.Drawing.Point(152, 128)
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShow.Size = New System.Drawing.Size(64, 25)
        Me.cmdShow.TabIndex = 13
        Me.cmdShow.Text = "Sho&w!"
        Me.ToolTip1.SetToolTip(Me.cmdShow, "Display the currently loaded ENC")
        Me.cmdShow.UseVisualStyleBackColor = False
        '
        'txtDATFile
        '
        Me.txtDATFile.AcceptsReturn = True
        Me.txtDATFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtDATFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDATFile.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Selection", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtDATFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDATFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDATFile.Location = New System.Drawing.Point(72, 40)
        Me.txtDATFile.MaxLength = 0
        Me.txtDATFile.Name = "txtDATFile"
        Me.txtDATFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDATFile.Size = New System.Drawing.Size(352, 20)
        Me.txtDATFile.TabIndex = 1
        Me.txtDATFile.Text = My.MySettings.Default.Selection
        Me.ToolTip1.SetToolTip(Me.txtDATFile, "Select the ENC from the catalog list.")
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(72, 72)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(352, 24)
        Me.ProgressBar1.TabIndex = 16
        '
        'cmdSummary
        '
        Me.cmdSummary.Enabled = False
        Me.cmdSummary.Location = New System.Drawing.Point(296, 128)
        Me.cmdSummary.Name = "cmdSummary"
        Me.cmdSummary.Size = New System.Drawing.Size(64, 25)
        Me.cmdSummary.TabIndex = 18
        Me.cmdSummary.Text = "S&ummary"
        Me.ToolTip1.SetToolTip(Me.cmdSummary, "Display a summary of the ENC data")
        '
        'cmdDetail
        '
        Me.cmdDetail.Enabled = False
        Me.cmdDetail.Location = New System.Drawing.Point(360, 128)
        Me.cmdDetail.Name = "cmdDetail"
        Me.cmdDetail.Size = New System.Drawing.Size(64, 25)
        Me.cmdDetail.TabIndex = 19
        Me.cmdDetail.Text = "&Detail"
        Me.ToolTip1.SetToolTip(Me.cmdDetail, "Display a formatted table of the ENC data")
        '
        'cmdQSave
        '
        Me.cmdQSave.Enabled = False
        Me.cmdQSave.Location = New System.Drawing.Point(72, 128)
        Me.cmdQSave.Name = "cmdQSave"
        Me.cmdQSave.Size = New System.Drawing.Size(64, 25)
        Me.cmdQSave.TabIndex = 20
        Me.cmdQSave.Text = "&Save"
        Me.ToolTip1.SetToolTip(Me.cmdQSave, "Save a QuickFile version of this ENC")
        '
        'cmdQLoad
        '
        Me.cmdQLoad.Enabled = False
        Me.cmdQLoad.Location = New System.Drawing.Point(8, 128)
        Me.cmdQLoad.Name = "cmdQLoad"
        Me.cmdQLoad.Size = New System.Drawing.Size(64, 25)
        Me.cmdQLoad.TabIndex = 21
        Me.cmdQLoad.Text = "&Load"
        Me.ToolTip1.SetToolTip(Me.cmdQLoad, "Load a previously saved QuickFile for this ENC")
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(216, 128)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(64, 25)
        Me.cmdSave.TabIndex = 22
        Me.cmdSave.Text = "Sa&ve..."
        Me.ToolTip1.SetToolTip(Me.cmdSave, "Save an image of this ENC")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 21)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Quickload File"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(152, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 21)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Map Display"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(296, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 21)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Source Data"
        '
        'cmdSelect
        '
        Me.cmdSelect.Location = New System.Drawing.Point(8, 40)
        Me.cmdSelect.Name = "cmdSelect"
        Me.cmdSelect.Size = New System.Drawing.Size(56, 24)
        Me.cmdSelect.TabIndex = 26
        Me.cmdSelect.Text = "&Select"
        Me.ToolTip1.SetToolTip(Me.cmdSelect, "Open the catalog and show the ENC list")
        '
        'cmdCatalog
        '
        Me.cmdCatalog.Location = New System.Drawing.Point(8, 8)
        Me.cmdCatalog.Name = "cmdCatalog"
        Me.cmdCatalog.Size = New System.Drawing.Size(56, 24)
        Me.cmdCatalog.TabIndex = 28
        Me.cmdCatalog.Text = "&Catalog"
        Me.ToolTip1.SetToolTip(Me.cmdCatalog, "Open a folder browser and select the ENC catalog")
        '
        'cmdXMLSave
        '
        Me.cmdXMLSave.Enabled = False
        Me.cmdXMLSave.Location = New System.Drawing.Point(72, 191)
        Me.cmdXMLSave.Name = "cmdXMLSave"
        Me.cmdXMLSave.Size = New System.Drawing.Size(64, 25)
        Me.cmdXMLSave.TabIndex = 29
        Me.cmdXMLSave.Text = "S&ave"
        Me.ToolTip1.SetToolTip(Me.cmdXMLSave, "Save an XML file of this ENC")
        '
        'cmdXMLLoad
        '
        Me.cmdXMLLoad.Enabled = False
        Me.cmdXMLLoad.Location = New System.Drawing.Point(8, 191)
        Me.cmdXMLLoad.Name = "cmdXMLLoad"
        Me.cmdXMLLoad.Size = New System.Drawing.Size(64, 25)
        Me.cmdXMLLoad.TabIndex = 30
        Me.cmdXMLLoad.Text = "L&oad"
        Me.ToolTip1.SetToolTip(Me.cmdXMLLoad, "Load a previously saved XML file for this ENC")
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 24)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "XML File"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(16, 224)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(408, 24)
        Me.lblStatus.TabIndex = 32
        '
        'cmdOpen
        '
        Me.cmdOpen.Enabled = False
        Me.cmdOpen.Location = New System.Drawing.Point(8, 72)
        Me.cmdOpen.Name = "cmdOpen"
        Me.cmdOpen.Size = New System.Drawing.Size(56, 24)
        Me.cmdOpen.TabIndex = 33
        Me.cmdOpen.Text = "&Open"
        Me.ToolTip1.SetToolTip(Me.cmdOpen, "Open the currently selected ENC")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblLightList
        '
        Me.lblLightList.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLightList.Location = New System.Drawing.Point(152, 168)
        Me.lblLightList.Name = "lblLightList"
        Me.lblLightList.Size = New System.Drawing.Size(91, 24)
        Me.lblLightList.TabIndex = 34
        Me.lblLightList.Text = "Light List"
        '
        'cmdLList
        '
        Me.cmdLList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLList.Enabled = False
        Me.cmdLList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLList.Location = New System.Drawing.Point(152, 191)
        Me.cmdLList.Name = "cmdLList"
        Me.cmdLList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLList.Size = New System.Drawing.Size(64, 25)
        Me.cmdLList.TabIndex = 35
        Me.cmdLList.Text = "&Display"
        Me.ToolTip1.SetToolTip(Me.cmdLList, "Display the details for lights listed in this ENC")
        Me.cmdLList.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.HelpProvider1.SetHelpKeyword(Me.cmdHelp, "EncHelpStart")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdHelp, System.Windows.Forms.HelpNavigator.TopicId)
        Me.HelpProvider1.SetHelpString(Me.cmdHelp, "ENC Viewer Help")
        Me.cmdHelp.Location = New System.Drawing.Point(360, 191)
        Me.cmdHelp.Name = "cmdHelp"
        Me.HelpProvider1.SetShowHelp(Me.cmdHelp, True)
        Me.cmdHelp.Size = New System.Drawing.Size(64, 25)
        Me.cmdHelp.TabIndex = 36
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "EncHelp.chm"
        '
        'cmdLLExport
        '
        Me.cmdLLExport.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLLExport.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLLExport.Enabled = False
        Me.cmdLLExport.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLLExport.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLLExport.Location = New System.Drawing.Point(216, 191)
        Me.cmdLLExport.Name = "cmdLLExport"
        Me.cmdLLExport.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLLExport.Size = New System.Drawing.Size(64, 25)
        Me.cmdLLExport.TabIndex = 37
        Me.cmdLLExport.Tag = "Export a file of lights listed in this ENC"
        Me.cmdLLExport.Text = "&Export..."
        Me.cmdLLExport.UseVisualStyleBackColor = False
        '
        'txtCatalog
        '
        Me.txtCatalog.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Catalog", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtCatalog.Location = New System.Drawing.Point(72, 8)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(352, 20)
        Me.txtCatalog.TabIndex = 27
        Me.txtCatalog.Text = My.MySettings.Default.Catalog
        Me.ToolTip1.SetToolTip(Me.txtCatalog, "Enter the calaloge file name, or click Catalog and select the file using the fold" & _
                "er browser.")
        '
        'cmdAddFile
        '
        Me.cmdAddFile.Location = New System.Drawing.Point(296, 191)
        Me.cmdAddFile.Name = "cmdAddFile"
        Me.cmdAddFile.Size = New System.Drawing.Size(64, 25)
        Me.cmdAddFile.TabIndex = 38
        Me.cmdAddFile.Text = "Add File"
        Me.cmdAddFile.UseVisualStyleBackColor = True
        Me.cmdAddFile.Visible = False
        '
        'frmEncStart
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(432, 254)
        Me.Controls.Add(Me.cmdAddFile)
        Me.Controls.Add(Me.cmdLLExport)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.cmdLList)
        Me.Controls.Add(Me.lblLightList)
        Me.Controls.Add(Me.cmdOpen)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdXMLLoad)
        Me.Controls.Add(Me.cmdXMLSave)
        Me.Controls.Add(Me.cmdCatalog)
        Me.Controls.Add(Me.txtCatalog)
        Me.Controls.Add(Me.txtDATFile)
        Me.Controls.Add(Me.cmdSelect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdQLoad)
        Me.Controls.Add(Me.cmdQSave)
        Me.Controls.Add(Me.cmdDetail)
        Me.Controls.Add(Me.cmdSummary)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.cmdShow)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(390, 17)
        Me.Name = "frmEncStart"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ENC/S57 Viewer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
