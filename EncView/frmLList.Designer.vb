<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLList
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.LITLON = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LITLAT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COLOUR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CONDTN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LITCHR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MLTYLT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SECTR1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SECTR2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIGGRP = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIGPER = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIGSEQ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LITHGT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VALNMR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LITVIS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.COMMNT = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LITLON, Me.LITLAT, Me.COLOUR, Me.CONDTN, Me.LITCHR, Me.MLTYLT, Me.STATUS, Me.SECTR1, Me.SECTR2, Me.SIGGRP, Me.SIGPER, Me.SIGSEQ, Me.LITHGT, Me.VALNMR, Me.LITVIS, Me.COMMNT})
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(555, 373)
        Me.DataGridView1.TabIndex = 3
        '
        'LITLON
        '
        Me.LITLON.HeaderText = "Longitude"
        Me.LITLON.Name = "LITLON"
        Me.LITLON.ReadOnly = True
        Me.LITLON.Width = 75
        '
        'LITLAT
        '
        Me.LITLAT.HeaderText = "Latitude"
        Me.LITLAT.Name = "LITLAT"
        Me.LITLAT.ReadOnly = True
        Me.LITLAT.Width = 75
        '
        'COLOUR
        '
        Me.COLOUR.HeaderText = "Colour"
        Me.COLOUR.Name = "COLOUR"
        Me.COLOUR.ReadOnly = True
        Me.COLOUR.Width = 60
        '
        'CONDTN
        '
        Me.CONDTN.HeaderText = "Condition"
        Me.CONDTN.Name = "CONDTN"
        Me.CONDTN.ReadOnly = True
        '
        'LITCHR
        '
        Me.LITCHR.HeaderText = "Characteristic"
        Me.LITCHR.Name = "LITCHR"
        Me.LITCHR.ReadOnly = True
        '
        'MLTYLT
        '
        Me.MLTYLT.HeaderText = "Multiple"
        Me.MLTYLT.Name = "MLTYLT"
        Me.MLTYLT.Width = 40
        '
        'STATUS
        '
        Me.STATUS.HeaderText = "Status"
        Me.STATUS.Name = "STATUS"
        Me.STATUS.ReadOnly = True
        '
        'SECTR1
        '
        Me.SECTR1.HeaderText = "Sector 1"
        Me.SECTR1.Name = "SECTR1"
        Me.SECTR1.ReadOnly = True
        Me.SECTR1.Width = 50
        '
        'SECTR2
        '
        Me.SECTR2.HeaderText = "Sector 2"
        Me.SECTR2.Name = "SECTR2"
        Me.SECTR2.ReadOnly = True
        Me.SECTR2.Width = 50
        '
        'SIGGRP
        '
        Me.SIGGRP.HeaderText = "Group"
        Me.SIGGRP.Name = "SIGGRP"
        Me.SIGGRP.ReadOnly = True
        '
        'SIGPER
        '
        Me.SIGPER.HeaderText = "Period"
        Me.SIGPER.Name = "SIGPER"
        Me.SIGPER.ReadOnly = True
        '
        'SIGSEQ
        '
        Me.SIGSEQ.HeaderText = "Sequence"
        Me.SIGSEQ.Name = "SIGSEQ"
        Me.SIGSEQ.ReadOnly = True
        '
        'LITHGT
        '
        Me.LITHGT.HeaderText = "Height"
        Me.LITHGT.Name = "LITHGT"
        Me.LITHGT.ReadOnly = True
        Me.LITHGT.Width = 50
        '
        'VALNMR
        '
        Me.VALNMR.HeaderText = "Range"
        Me.VALNMR.Name = "VALNMR"
        Me.VALNMR.ReadOnly = True
        Me.VALNMR.Width = 40
        '
        'LITVIS
        '
        Me.LITVIS.HeaderText = "Visibility"
        Me.LITVIS.Name = "LITVIS"
        Me.LITVIS.ReadOnly = True
        '
        'COMMNT
        '
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.COMMNT.DefaultCellStyle = DataGridViewCellStyle2
        Me.COMMNT.HeaderText = "Comment"
        Me.COMMNT.Name = "COMMNT"
        Me.COMMNT.ReadOnly = True
        '
        'frmLList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(555, 371)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "frmLList"
        Me.Text = "Light List"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents LITLON As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LITLAT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COLOUR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CONDTN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LITCHR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MLTYLT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SECTR1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SECTR2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIGGRP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIGPER As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIGSEQ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LITHGT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VALNMR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LITVIS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents COMMNT As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
