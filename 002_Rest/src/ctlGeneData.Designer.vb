<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGeneData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneData))
        Me.grpValues = New System.Windows.Forms.GroupBox()
        Me.spltGeneData = New System.Windows.Forms.SplitContainer()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.wrkControl = New Rest.ctlFlexCellGrid()
        Me.wrkSample = New Rest.ctlFlexCellGrid()
        Me.lblControl = New System.Windows.Forms.Label()
        Me.lblSample = New System.Windows.Forms.Label()
        Me.grpValues.SuspendLayout()
        Me.spltGeneData.Panel1.SuspendLayout()
        Me.spltGeneData.Panel2.SuspendLayout()
        Me.spltGeneData.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpValues
        '
        Me.grpValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpValues.Controls.Add(Me.spltGeneData)
        Me.grpValues.Enabled = False
        Me.grpValues.Location = New System.Drawing.Point(0, 0)
        Me.grpValues.Name = "grpValues"
        Me.grpValues.Size = New System.Drawing.Size(868, 491)
        Me.grpValues.TabIndex = 1
        Me.grpValues.TabStop = False
        Me.grpValues.Text = "Values :"
        '
        'spltGeneData
        '
        Me.spltGeneData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.spltGeneData.Location = New System.Drawing.Point(9, 19)
        Me.spltGeneData.Name = "spltGeneData"
        Me.spltGeneData.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spltGeneData.Panel1
        '
        Me.spltGeneData.Panel1.Controls.Add(Me.Panel5)
        Me.spltGeneData.Panel1.Controls.Add(Me.Panel4)
        '
        'spltGeneData.Panel2
        '
        Me.spltGeneData.Panel2.Controls.Add(Me.Panel2)
        Me.spltGeneData.Size = New System.Drawing.Size(849, 462)
        Me.spltGeneData.SplitterDistance = 229
        Me.spltGeneData.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.wrkControl)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 25)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(849, 204)
        Me.Panel5.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lblControl)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(849, 25)
        Me.Panel4.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(849, 229)
        Me.Panel2.TabIndex = 45
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.wrkSample)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 25)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(849, 204)
        Me.Panel3.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblSample)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(849, 25)
        Me.Panel1.TabIndex = 0
        '
        'wrkControl
        '
        Me.wrkControl.BoldFixedCell = False
        Me.wrkControl.CheckedImage = CType(resources.GetObject("wrkControl.CheckedImage"), System.Drawing.Bitmap)
        Me.wrkControl.Cols = 2
        Me.wrkControl.DefaultFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkControl.DisplayRowNumber = True
        Me.wrkControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wrkControl.EnableTabKey = False
        Me.wrkControl.EnterKeyMoveTo = FlexCell.Grid.MoveToEnum.NextColumn
        Me.wrkControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkControl.Location = New System.Drawing.Point(0, 0)
        Me.wrkControl.Name = "wrkControl"
        Me.wrkControl.Rows = 97
        Me.wrkControl.Size = New System.Drawing.Size(849, 204)
        Me.wrkControl.TabIndex = 44
        Me.wrkControl.UncheckedImage = CType(resources.GetObject("wrkControl.UncheckedImage"), System.Drawing.Bitmap)
        '
        'wrkSample
        '
        Me.wrkSample.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.wrkSample.BoldFixedCell = False
        Me.wrkSample.CheckedImage = CType(resources.GetObject("wrkSample.CheckedImage"), System.Drawing.Bitmap)
        Me.wrkSample.Cols = 2
        Me.wrkSample.DefaultFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkSample.DisplayRowNumber = True
        Me.wrkSample.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wrkSample.EnableTabKey = False
        Me.wrkSample.EnterKeyMoveTo = FlexCell.Grid.MoveToEnum.NextColumn
        Me.wrkSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wrkSample.Location = New System.Drawing.Point(0, 0)
        Me.wrkSample.Name = "wrkSample"
        Me.wrkSample.Rows = 97
        Me.wrkSample.Size = New System.Drawing.Size(849, 204)
        Me.wrkSample.TabIndex = 43
        Me.wrkSample.UncheckedImage = CType(resources.GetObject("wrkSample.UncheckedImage"), System.Drawing.Bitmap)
        '
        'lblControl
        '
        Me.lblControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblControl.Location = New System.Drawing.Point(3, 6)
        Me.lblControl.Name = "lblControl"
        Me.lblControl.Size = New System.Drawing.Size(200, 16)
        Me.lblControl.TabIndex = 34
        Me.lblControl.Text = "Controls (Untreated):"
        '
        'lblSample
        '
        Me.lblSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblSample.Location = New System.Drawing.Point(3, 6)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(200, 16)
        Me.lblSample.TabIndex = 33
        Me.lblSample.Text = "Samples (Treated):"
        '
        'ctlGeneData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpValues)
        Me.Name = "ctlGeneData"
        Me.Size = New System.Drawing.Size(868, 494)
        Me.grpValues.ResumeLayout(False)
        Me.spltGeneData.Panel1.ResumeLayout(False)
        Me.spltGeneData.Panel2.ResumeLayout(False)
        Me.spltGeneData.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpValues As System.Windows.Forms.GroupBox
    Friend WithEvents spltGeneData As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents wrkControl As Rest.ctlFlexCellGrid
    Friend WithEvents lblControl As System.Windows.Forms.Label
    Friend WithEvents wrkSample As Rest.ctlFlexCellGrid
    Friend WithEvents lblSample As System.Windows.Forms.Label

End Class
