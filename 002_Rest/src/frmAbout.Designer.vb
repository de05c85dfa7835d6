<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picTum As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblIntro As System.Windows.Forms.Label
    Friend WithEvents lblRef As System.Windows.Forms.Label
    Friend WithEvents lblZenvetixResearch As System.Windows.Forms.Label
    Friend WithEvents linklblRest As System.Windows.Forms.LinkLabel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.cmdClose = New System.Windows.Forms.Button
        Me.picTum = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblName = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.linklblRest = New System.Windows.Forms.LinkLabel
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblIntro = New System.Windows.Forms.Label
        Me.lblRef = New System.Windows.Forms.Label
        Me.lblZenvetixResearch = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        CType(Me.picTum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Location = New System.Drawing.Point(458, 497)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(88, 24)
        Me.cmdClose.TabIndex = 0
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'picTum
        '
        Me.picTum.Image = CType(resources.GetObject("picTum.Image"), System.Drawing.Image)
        Me.picTum.Location = New System.Drawing.Point(98, 469)
        Me.picTum.Name = "picTum"
        Me.picTum.Size = New System.Drawing.Size(92, 52)
        Me.picTum.TabIndex = 3
        Me.picTum.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(56, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(236, 24)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Text = "REST 2009"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(56, 40)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(364, 12)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "Relative Expression Software Tool"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.linklblRest)
        Me.GroupBox1.Controls.Add(Me.lblDescription)
        Me.GroupBox1.Controls.Add(Me.lblIntro)
        Me.GroupBox1.Controls.Add(Me.lblRef)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(534, 387)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "About :"
        '
        'linklblRest
        '
        Me.linklblRest.AutoSize = True
        Me.linklblRest.Location = New System.Drawing.Point(8, 366)
        Me.linklblRest.Name = "linklblRest"
        Me.linklblRest.Size = New System.Drawing.Size(141, 13)
        Me.linklblRest.TabIndex = 4
        Me.linklblRest.TabStop = True
        Me.linklblRest.Text = "http://www.labvendor.example"
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblDescription.Location = New System.Drawing.Point(8, 68)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(512, 235)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = resources.GetString("lblDescription.Text")
        '
        'lblIntro
        '
        Me.lblIntro.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblIntro.Location = New System.Drawing.Point(8, 20)
        Me.lblIntro.Name = "lblIntro"
        Me.lblIntro.Size = New System.Drawing.Size(512, 40)
        Me.lblIntro.TabIndex = 1
        Me.lblIntro.Text = "©2009 Developed by Northwind Instruments Pty Ltd (a company of the Contoso Group) and D" & _
            "r Jane Doe, Example University. REST 2009 derives from the ori" & _
            "ginal REST paper [1]."
        '
        'lblRef
        '
        Me.lblRef.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblRef.Location = New System.Drawing.Point(8, 315)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(512, 52)
        Me.lblRef.TabIndex = 0
        Me.lblRef.Text = resources.GetString("lblRef.Text")
        '
        'lblZenvetixResearch
        '
        Me.lblZenvetixResearch.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblZenvetixResearch.Location = New System.Drawing.Point(56, 56)
        Me.lblZenvetixResearch.Name = "lblZenvetixResearch"
        Me.lblZenvetixResearch.Size = New System.Drawing.Size(424, 16)
        Me.lblZenvetixResearch.TabIndex = 8
        Me.lblZenvetixResearch.Text = "Copyright: 2009 (c) Contoso GmbH All rights reserved"
        '
        'picLogo
        '
        Me.picLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(12, 467)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(82, 54)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 10
        Me.picLogo.TabStop = False
        '
        'frmAbout
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(558, 529)
        Me.Controls.Add(Me.lblZenvetixResearch)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.picTum)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.picLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAbout"
        Me.Text = "About REST 2009"
        CType(Me.picTum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
