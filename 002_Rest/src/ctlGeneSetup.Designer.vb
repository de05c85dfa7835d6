<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGeneSetup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneSetup))
        Me.grpValues = New System.Windows.Forms.GroupBox()
        Me.chkReference = New System.Windows.Forms.CheckBox()
        Me.lblReactionEfficiency = New System.Windows.Forms.Label()
        Me.chkUseCalculated = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblEfficiencyWarning = New System.Windows.Forms.Label()
        Me.wrkStandards = New Rest.ctlFlexCellGrid()
        Me.txtEfficiency = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpValues
        '
        Me.grpValues.Controls.Add(Me.chkReference)
        Me.grpValues.Controls.Add(Me.lblReactionEfficiency)
        Me.grpValues.Controls.Add(Me.chkUseCalculated)
        Me.grpValues.Controls.Add(Me.Label5)
        Me.grpValues.Controls.Add(Me.lblEfficiencyWarning)
        Me.grpValues.Controls.Add(Me.wrkStandards)
        Me.grpValues.Controls.Add(Me.txtEfficiency)
        Me.grpValues.Controls.Add(Me.Label6)
        Me.grpValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpValues.Location = New System.Drawing.Point(0, 0)
        Me.grpValues.MinimumSize = New System.Drawing.Size(515, 0)
        Me.grpValues.Name = "grpValues"
        Me.grpValues.Size = New System.Drawing.Size(547, 264)
        Me.grpValues.TabIndex = 25
        Me.grpValues.TabStop = False
        Me.grpValues.Text = "Values :"
        '
        'chkReference
        '
        Me.chkReference.Location = New System.Drawing.Point(9, 23)
        Me.chkReference.Name = "chkReference"
        Me.chkReference.Size = New System.Drawing.Size(208, 16)
        Me.chkReference.TabIndex = 38
        Me.chkReference.Text = "Reference"
        '
        'lblReactionEfficiency
        '
        Me.lblReactionEfficiency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblReactionEfficiency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReactionEfficiency.Location = New System.Drawing.Point(381, 79)
        Me.lblReactionEfficiency.Name = "lblReactionEfficiency"
        Me.lblReactionEfficiency.Size = New System.Drawing.Size(160, 16)
        Me.lblReactionEfficiency.TabIndex = 37
        Me.lblReactionEfficiency.Text = "Value"
        '
        'chkUseCalculated
        '
        Me.chkUseCalculated.Location = New System.Drawing.Point(9, 79)
        Me.chkUseCalculated.Name = "chkUseCalculated"
        Me.chkUseCalculated.Size = New System.Drawing.Size(208, 16)
        Me.chkUseCalculated.TabIndex = 34
        Me.chkUseCalculated.Text = "Use Calculated Reaction Efficiency"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(223, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(177, 16)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Calculated Reaction Efficiency :"
        '
        'lblEfficiencyWarning
        '
        Me.lblEfficiencyWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEfficiencyWarning.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEfficiencyWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfficiencyWarning.ForeColor = System.Drawing.Color.Red
        Me.lblEfficiencyWarning.Location = New System.Drawing.Point(223, 50)
        Me.lblEfficiencyWarning.Name = "lblEfficiencyWarning"
        Me.lblEfficiencyWarning.Size = New System.Drawing.Size(318, 16)
        Me.lblEfficiencyWarning.TabIndex = 33
        Me.lblEfficiencyWarning.Text = "Efficiency should be between 0 and 1."
        Me.lblEfficiencyWarning.Visible = False
        '
        'wrkStandards
        '
        Me.wrkStandards.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.wrkStandards.CheckedImage = CType(resources.GetObject("wrkStandards.CheckedImage"), System.Drawing.Bitmap)
        Me.wrkStandards.Cols = 3
        Me.wrkStandards.DefaultFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkStandards.EnableTabKey = False
        Me.wrkStandards.EnterKeyMoveTo = FlexCell.Grid.MoveToEnum.Down
        Me.wrkStandards.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkStandards.Location = New System.Drawing.Point(9, 113)
        Me.wrkStandards.Name = "wrkStandards"
        Me.wrkStandards.Rows = 96
        Me.wrkStandards.Size = New System.Drawing.Size(244, 141)
        Me.wrkStandards.TabIndex = 36
        Me.wrkStandards.UncheckedImage = CType(resources.GetObject("wrkStandards.UncheckedImage"), System.Drawing.Bitmap)
        '
        'txtEfficiency
        '
        Me.txtEfficiency.Location = New System.Drawing.Point(113, 47)
        Me.txtEfficiency.Name = "txtEfficiency"
        Me.txtEfficiency.Size = New System.Drawing.Size(104, 20)
        Me.txtEfficiency.TabIndex = 32
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(168, 16)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Reaction Efficiency :"
        '
        'ctlGeneSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpValues)
        Me.Name = "ctlGeneSetup"
        Me.Size = New System.Drawing.Size(547, 264)
        Me.grpValues.ResumeLayout(False)
        Me.grpValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpValues As System.Windows.Forms.GroupBox

    Friend WithEvents lblReactionEfficiency As System.Windows.Forms.Label
    Friend WithEvents chkUseCalculated As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblEfficiencyWarning As System.Windows.Forms.Label
    Friend WithEvents wrkStandards As ctlFlexCellGrid
    Friend WithEvents txtEfficiency As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkReference As System.Windows.Forms.CheckBox
End Class
