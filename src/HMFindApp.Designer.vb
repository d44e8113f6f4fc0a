<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HMFindApp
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HMFindApp))
        Me.lblLine = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdExt = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.txtMessage = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.findcell = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.seleappdate = New System.Windows.Forms.CheckBox
        Me.findappdate = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.findclinic = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.findpatcode = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.findvoch = New System.Windows.Forms.TextBox
        Me.FindNow = New System.Windows.Forms.Button
        Me.findpatient = New System.Windows.Forms.TextBox
        Me.FindGrid = New System.Windows.Forms.DataGridView
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 36)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(932, 3)
        Me.lblLine.TabIndex = 1
        Me.lblLine.Text = "Label1"
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(932, 36)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 36)
        '
        'cmdExt
        '
        Me.cmdExt.AutoSize = False
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 33)
        Me.cmdExt.Tag = "F01-03"
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtMessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 510)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(932, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'txtMessage
        '
        Me.txtMessage.ForeColor = System.Drawing.Color.Red
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(53, 17)
        Me.txtMessage.Text = "Message"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(103, 26)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(102, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.Controls.Add(Me.findcell)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.seleappdate)
        Me.Panel3.Controls.Add(Me.findappdate)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.findclinic)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.findpatcode)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.findvoch)
        Me.Panel3.Controls.Add(Me.FindNow)
        Me.Panel3.Controls.Add(Me.findpatient)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 39)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(932, 62)
        Me.Panel3.TabIndex = 454
        '
        'findcell
        '
        Me.findcell.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.findcell.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.findcell.BackColor = System.Drawing.Color.WhiteSmoke
        Me.findcell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.findcell.ForeColor = System.Drawing.Color.Maroon
        Me.findcell.Location = New System.Drawing.Point(719, 26)
        Me.findcell.MaxLength = 50
        Me.findcell.Name = "findcell"
        Me.findcell.Size = New System.Drawing.Size(110, 22)
        Me.findcell.TabIndex = 450
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(729, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 13)
        Me.Label5.TabIndex = 451
        Me.Label5.Text = "Mobile/Tel No."
        '
        'seleappdate
        '
        Me.seleappdate.AutoSize = True
        Me.seleappdate.Location = New System.Drawing.Point(116, 6)
        Me.seleappdate.Name = "seleappdate"
        Me.seleappdate.Size = New System.Drawing.Size(88, 17)
        Me.seleappdate.TabIndex = 254
        Me.seleappdate.Text = "Appoint Date"
        Me.seleappdate.UseVisualStyleBackColor = True
        '
        'findappdate
        '
        Me.findappdate.CustomFormat = "dd/MMM/yyyy"
        Me.findappdate.Enabled = False
        Me.findappdate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.findappdate.Location = New System.Drawing.Point(116, 25)
        Me.findappdate.Name = "findappdate"
        Me.findappdate.Size = New System.Drawing.Size(107, 20)
        Me.findappdate.TabIndex = 154
        Me.findappdate.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(279, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 153
        Me.Label10.Text = "Doctor Name"
        '
        'findclinic
        '
        Me.findclinic.BackColor = System.Drawing.Color.AliceBlue
        Me.findclinic.ForeColor = System.Drawing.Color.DarkGreen
        Me.findclinic.Location = New System.Drawing.Point(229, 26)
        Me.findclinic.MaxLength = 0
        Me.findclinic.Name = "findclinic"
        Me.findclinic.Size = New System.Drawing.Size(206, 20)
        Me.findclinic.TabIndex = 152
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(466, 9)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 151
        Me.Label18.Text = "M/R No."
        '
        'findpatcode
        '
        Me.findpatcode.BackColor = System.Drawing.Color.AliceBlue
        Me.findpatcode.ForeColor = System.Drawing.Color.DarkGreen
        Me.findpatcode.Location = New System.Drawing.Point(441, 26)
        Me.findpatcode.MaxLength = 0
        Me.findpatcode.Name = "findpatcode"
        Me.findpatcode.Size = New System.Drawing.Size(93, 20)
        Me.findpatcode.TabIndex = 150
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(588, 9)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 149
        Me.Label15.Text = "Patient Name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(35, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 148
        Me.Label17.Text = "App Ref"
        '
        'findvoch
        '
        Me.findvoch.BackColor = System.Drawing.Color.AliceBlue
        Me.findvoch.ForeColor = System.Drawing.Color.DarkGreen
        Me.findvoch.Location = New System.Drawing.Point(8, 25)
        Me.findvoch.MaxLength = 0
        Me.findvoch.Name = "findvoch"
        Me.findvoch.Size = New System.Drawing.Size(98, 20)
        Me.findvoch.TabIndex = 59
        '
        'FindNow
        '
        Me.FindNow.Location = New System.Drawing.Point(835, 24)
        Me.FindNow.Name = "FindNow"
        Me.FindNow.Size = New System.Drawing.Size(66, 25)
        Me.FindNow.TabIndex = 58
        Me.FindNow.Text = "Find &Now"
        Me.FindNow.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.FindNow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FindNow.UseVisualStyleBackColor = True
        '
        'findpatient
        '
        Me.findpatient.BackColor = System.Drawing.Color.AliceBlue
        Me.findpatient.ForeColor = System.Drawing.Color.DarkGreen
        Me.findpatient.Location = New System.Drawing.Point(540, 26)
        Me.findpatient.MaxLength = 0
        Me.findpatient.Name = "findpatient"
        Me.findpatient.Size = New System.Drawing.Size(173, 20)
        Me.findpatient.TabIndex = 57
        '
        'FindGrid
        '
        Me.FindGrid.AllowUserToAddRows = False
        Me.FindGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FindGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindGrid.Location = New System.Drawing.Point(0, 101)
        Me.FindGrid.Name = "FindGrid"
        Me.FindGrid.Size = New System.Drawing.Size(932, 409)
        Me.FindGrid.TabIndex = 455
        '
        'HMFindApp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 532)
        Me.Controls.Add(Me.FindGrid)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.ToolStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "HMFindApp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents findcell As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents seleappdate As System.Windows.Forms.CheckBox
    Friend WithEvents findappdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents findclinic As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents findpatcode As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents findvoch As System.Windows.Forms.TextBox
    Friend WithEvents FindNow As System.Windows.Forms.Button
    Friend WithEvents findpatient As System.Windows.Forms.TextBox
    Friend WithEvents FindGrid As System.Windows.Forms.DataGridView
End Class
