<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HMViewCProc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HMViewCProc))
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.cmdView = New System.Windows.Forms.ToolStripButton
        Me.cmdFind = New System.Windows.Forms.ToolStripButton
        Me.cmdPrvw = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.cmdExt = New System.Windows.Forms.ToolStripButton
        Me.lblLine = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.datefm = New System.Windows.Forms.TextBox
        Me.btndatefm = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.dateto = New System.Windows.Forms.TextBox
        Me.btndateto = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.drname = New System.Windows.Forms.TextBox
        Me.btndrname = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.staffshift = New System.Windows.Forms.TextBox
        Me.FindGrid = New System.Windows.Forms.DataGridView
        Me.ToolStrip.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdView, Me.cmdFind, Me.cmdPrvw, Me.ToolStripSeparator1, Me.cmdExt})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(932, 36)
        Me.ToolStrip.TabIndex = 0
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        '
        'cmdView
        '
        Me.cmdView.AutoSize = False
        Me.cmdView.Image = CType(resources.GetObject("cmdView.Image"), System.Drawing.Image)
        Me.cmdView.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdView.Name = "cmdView"
        Me.cmdView.Size = New System.Drawing.Size(40, 33)
        Me.cmdView.Text = "&View"
        Me.cmdView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdFind
        '
        Me.cmdFind.AutoSize = False
        Me.cmdFind.Image = CType(resources.GetObject("cmdFind.Image"), System.Drawing.Image)
        Me.cmdFind.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(60, 33)
        Me.cmdFind.Text = "&Find App"
        Me.cmdFind.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdPrvw
        '
        Me.cmdPrvw.AutoSize = False
        Me.cmdPrvw.Image = CType(resources.GetObject("cmdPrvw.Image"), System.Drawing.Image)
        Me.cmdPrvw.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdPrvw.Name = "cmdPrvw"
        Me.cmdPrvw.Size = New System.Drawing.Size(50, 33)
        Me.cmdPrvw.Text = "Pre&view"
        Me.cmdPrvw.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 36)
        '
        'cmdExt
        '
        Me.cmdExt.AutoSize = False
        Me.cmdExt.Image = CType(resources.GetObject("cmdExt.Image"), System.Drawing.Image)
        Me.cmdExt.ImageTransparentColor = System.Drawing.Color.Black
        Me.cmdExt.Name = "cmdExt"
        Me.cmdExt.Size = New System.Drawing.Size(40, 33)
        Me.cmdExt.Text = "&Close"
        Me.cmdExt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Navy
        Me.lblLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLine.Location = New System.Drawing.Point(0, 36)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(932, 3)
        Me.lblLine.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Lavender
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.datefm)
        Me.Panel3.Controls.Add(Me.btndatefm)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.dateto)
        Me.Panel3.Controls.Add(Me.btndateto)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.drname)
        Me.Panel3.Controls.Add(Me.btndrname)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.staffshift)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 39)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(932, 62)
        Me.Panel3.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Date From"
        '
        'datefm
        '
        Me.datefm.BackColor = System.Drawing.Color.AliceBlue
        Me.datefm.ForeColor = System.Drawing.Color.DarkGreen
        Me.datefm.Location = New System.Drawing.Point(8, 26)
        Me.datefm.Name = "datefm"
        Me.datefm.Size = New System.Drawing.Size(90, 20)
        Me.datefm.TabIndex = 0
        '
        'btndatefm
        '
        Me.btndatefm.Location = New System.Drawing.Point(100, 25)
        Me.btndatefm.Name = "btndatefm"
        Me.btndatefm.Size = New System.Drawing.Size(24, 22)
        Me.btndatefm.TabIndex = 1
        Me.btndatefm.TabStop = False
        Me.btndatefm.Text = "..."
        Me.btndatefm.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(140, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Date To"
        '
        'dateto
        '
        Me.dateto.BackColor = System.Drawing.Color.AliceBlue
        Me.dateto.ForeColor = System.Drawing.Color.DarkGreen
        Me.dateto.Location = New System.Drawing.Point(140, 26)
        Me.dateto.Name = "dateto"
        Me.dateto.Size = New System.Drawing.Size(90, 20)
        Me.dateto.TabIndex = 2
        '
        'btndateto
        '
        Me.btndateto.Location = New System.Drawing.Point(232, 25)
        Me.btndateto.Name = "btndateto"
        Me.btndateto.Size = New System.Drawing.Size(24, 22)
        Me.btndateto.TabIndex = 3
        Me.btndateto.TabStop = False
        Me.btndateto.Text = "..."
        Me.btndateto.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(272, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Doctor Name"
        '
        'drname
        '
        Me.drname.BackColor = System.Drawing.Color.AliceBlue
        Me.drname.ForeColor = System.Drawing.Color.DarkGreen
        Me.drname.Location = New System.Drawing.Point(272, 26)
        Me.drname.Name = "drname"
        Me.drname.Size = New System.Drawing.Size(206, 20)
        Me.drname.TabIndex = 4
        '
        'btndrname
        '
        Me.btndrname.Location = New System.Drawing.Point(480, 25)
        Me.btndrname.Name = "btndrname"
        Me.btndrname.Size = New System.Drawing.Size(24, 22)
        Me.btndrname.TabIndex = 5
        Me.btndrname.TabStop = False
        Me.btndrname.Text = "..."
        Me.btndrname.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(520, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Staff Shift"
        '
        'staffshift
        '
        Me.staffshift.BackColor = System.Drawing.Color.AliceBlue
        Me.staffshift.ForeColor = System.Drawing.Color.DarkGreen
        Me.staffshift.Location = New System.Drawing.Point(520, 26)
        Me.staffshift.Name = "staffshift"
        Me.staffshift.Size = New System.Drawing.Size(110, 20)
        Me.staffshift.TabIndex = 6
        '
        'FindGrid
        '
        Me.FindGrid.AllowUserToAddRows = False
        Me.FindGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FindGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindGrid.Location = New System.Drawing.Point(0, 101)
        Me.FindGrid.Name = "FindGrid"
        Me.FindGrid.Size = New System.Drawing.Size(932, 431)
        Me.FindGrid.TabIndex = 3
        '
        'HMViewCProc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 532)
        Me.Controls.Add(Me.FindGrid)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.ToolStrip)
        Me.KeyPreview = True
        Me.Name = "HMViewCProc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consultants' Receipts and Procedures"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.FindGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdView As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrvw As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents datefm As System.Windows.Forms.TextBox
    Friend WithEvents btndatefm As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dateto As System.Windows.Forms.TextBox
    Friend WithEvents btndateto As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents drname As System.Windows.Forms.TextBox
    Friend WithEvents btndrname As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents staffshift As System.Windows.Forms.TextBox
    Friend WithEvents FindGrid As System.Windows.Forms.DataGridView
End Class
