<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.tabGeneData = New System.Windows.Forms.TabPage
        Me.gendGenes = New Rest.ctlGeneData
        Me.tabGene = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.genselStandard = New Rest.ctlGeneSelector
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.gensGene = New Rest.ctlGeneSetup
        Me.tabGraph = New System.Windows.Forms.TabPage
        Me.panGraph = New System.Windows.Forms.Panel
        Me.panGraphBottom = New System.Windows.Forms.Panel
        Me.teeChart = New AxTeeChart.AxTChart
        Me.panGraphTop = New System.Windows.Forms.Panel
        Me.tsbtnHelp = New System.Windows.Forms.Button
        Me.tschkGraphScale = New System.Windows.Forms.CheckBox
        Me.tslblGraphMax = New System.Windows.Forms.Label
        Me.tsnumGraphMax = New System.Windows.Forms.NumericUpDown
        Me.tslblGraphMin = New System.Windows.Forms.Label
        Me.tsnumGraphMin = New System.Windows.Forms.NumericUpDown
        Me.tsGraph = New System.Windows.Forms.ToolStrip
        Me.tsbtnGraphScaleMode = New System.Windows.Forms.ToolStripButton
        Me.tsspGraph1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuResults = New System.Windows.Forms.ContextMenu
        Me.mnuResultsExport = New System.Windows.Forms.MenuItem
        Me.imlImages = New System.Windows.Forms.ImageList(Me.components)
        Me.tabResults = New System.Windows.Forms.TabPage
        Me.wrkResults = New Rest.ctlFlexCellGrid
        Me.mnuFileSep1 = New System.Windows.Forms.MenuItem
        Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem
        Me.mnuFileReport = New System.Windows.Forms.MenuItem
        Me.mnuFilePrintChart = New System.Windows.Forms.MenuItem
        Me.mnuFilePrintTable = New System.Windows.Forms.MenuItem
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.mnuMainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileNew = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuMode = New System.Windows.Forms.MenuItem
        Me.mnuModeStandard = New System.Windows.Forms.MenuItem
        Me.mnuModeRG = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpContents = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuZenvetixWebsite = New System.Windows.Forms.MenuItem
        Me.mnuGeneQuantWebsite = New System.Windows.Forms.MenuItem
        Me.mnuSupportWebsite = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.tabTabs = New System.Windows.Forms.TabControl
        Me.tabGeneRG = New System.Windows.Forms.TabPage
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.genselRG = New Rest.ctlGeneSelector
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.genRG = New Rest.ctlGeneRG
        Me.tabNotes = New System.Windows.Forms.TabPage
        Me.panHoldTop = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ssMain = New System.Windows.Forms.StatusStrip
        Me.tssMode = New System.Windows.Forms.ToolStripStatusLabel
        Me.picTum = New System.Windows.Forms.PictureBox
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel
        Me.Panel3.SuspendLayout()
        Me.tabGeneData.SuspendLayout()
        Me.tabGene.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabGraph.SuspendLayout()
        Me.panGraph.SuspendLayout()
        Me.panGraphBottom.SuspendLayout()
        CType(Me.teeChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGraphTop.SuspendLayout()
        CType(Me.tsnumGraphMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsnumGraphMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsGraph.SuspendLayout()
        Me.tabResults.SuspendLayout()
        Me.tabTabs.SuspendLayout()
        Me.tabGeneRG.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.panHoldTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ssMain.SuspendLayout()
        CType(Me.picTum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtNotes
        '
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 42)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(948, 391)
        Me.txtNotes.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(948, 42)
        Me.Panel3.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(932, 28)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Enter any notes for the experiment in the box below. Any information entered will" & _
            " be displayed in reports. "
        '
        'tabGeneData
        '
        Me.tabGeneData.Controls.Add(Me.gendGenes)
        Me.tabGeneData.ImageIndex = 0
        Me.tabGeneData.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneData.Name = "tabGeneData"
        Me.tabGeneData.Padding = New System.Windows.Forms.Padding(4)
        Me.tabGeneData.Size = New System.Drawing.Size(948, 433)
        Me.tabGeneData.TabIndex = 0
        Me.tabGeneData.Text = "Gene Data"
        Me.tabGeneData.UseVisualStyleBackColor = True
        '
        'gendGenes
        '
        Me.gendGenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gendGenes.Genes = Nothing
        Me.gendGenes.Location = New System.Drawing.Point(4, 4)
        Me.gendGenes.Margin = New System.Windows.Forms.Padding(4)
        Me.gendGenes.Name = "gendGenes"
        Me.gendGenes.Size = New System.Drawing.Size(940, 425)
        Me.gendGenes.TabIndex = 0
        '
        'tabGene
        '
        Me.tabGene.Controls.Add(Me.SplitContainer1)
        Me.tabGene.Location = New System.Drawing.Point(4, 22)
        Me.tabGene.Name = "tabGene"
        Me.tabGene.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGene.Size = New System.Drawing.Size(948, 433)
        Me.tabGene.TabIndex = 4
        Me.tabGene.Text = "Gene Setup"
        Me.tabGene.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gensGene)
        Me.SplitContainer1.Size = New System.Drawing.Size(942, 427)
        Me.SplitContainer1.SplitterDistance = 170
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.genselStandard)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 21)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(170, 406)
        Me.Panel4.TabIndex = 12
        '
        'genselStandard
        '
        Me.genselStandard.AutoScroll = True
        Me.genselStandard.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.genselStandard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.genselStandard.Location = New System.Drawing.Point(0, 0)
        Me.genselStandard.Margin = New System.Windows.Forms.Padding(4)
        Me.genselStandard.MinimumSize = New System.Drawing.Size(0, 150)
        Me.genselStandard.Name = "genselStandard"
        Me.genselStandard.Size = New System.Drawing.Size(170, 406)
        Me.genselStandard.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(170, 21)
        Me.Panel2.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(0, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Genes:"
        '
        'gensGene
        '
        Me.gensGene.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gensGene.Gene = Nothing
        Me.gensGene.Location = New System.Drawing.Point(0, 0)
        Me.gensGene.Margin = New System.Windows.Forms.Padding(4)
        Me.gensGene.MinimumSize = New System.Drawing.Size(538, 264)
        Me.gensGene.Name = "gensGene"
        Me.gensGene.Size = New System.Drawing.Size(768, 427)
        Me.gensGene.TabIndex = 1
        '
        'tabGraph
        '
        Me.tabGraph.Controls.Add(Me.panGraph)
        Me.tabGraph.ImageIndex = 2
        Me.tabGraph.Location = New System.Drawing.Point(4, 22)
        Me.tabGraph.Name = "tabGraph"
        Me.tabGraph.Size = New System.Drawing.Size(948, 433)
        Me.tabGraph.TabIndex = 2
        Me.tabGraph.Text = "Graph"
        Me.tabGraph.UseVisualStyleBackColor = True
        Me.tabGraph.Visible = False
        '
        'panGraph
        '
        Me.panGraph.Controls.Add(Me.panGraphBottom)
        Me.panGraph.Controls.Add(Me.panGraphTop)
        Me.panGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGraph.Location = New System.Drawing.Point(0, 0)
        Me.panGraph.Name = "panGraph"
        Me.panGraph.Size = New System.Drawing.Size(948, 433)
        Me.panGraph.TabIndex = 4
        '
        'panGraphBottom
        '
        Me.panGraphBottom.Controls.Add(Me.teeChart)
        Me.panGraphBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGraphBottom.Location = New System.Drawing.Point(0, 21)
        Me.panGraphBottom.Name = "panGraphBottom"
        Me.panGraphBottom.Size = New System.Drawing.Size(948, 412)
        Me.panGraphBottom.TabIndex = 5
        '
        'teeChart
        '
        Me.teeChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.teeChart.Enabled = True
        Me.teeChart.Location = New System.Drawing.Point(0, 0)
        Me.teeChart.Name = "teeChart"
        Me.teeChart.OcxState = CType(resources.GetObject("teeChart.OcxState"), System.Windows.Forms.AxHost.State)
        Me.teeChart.Size = New System.Drawing.Size(948, 412)
        Me.teeChart.TabIndex = 4
        Me.teeChart.Visible = False
        '
        'panGraphTop
        '
        Me.panGraphTop.Controls.Add(Me.tsbtnHelp)
        Me.panGraphTop.Controls.Add(Me.tschkGraphScale)
        Me.panGraphTop.Controls.Add(Me.tslblGraphMax)
        Me.panGraphTop.Controls.Add(Me.tsnumGraphMax)
        Me.panGraphTop.Controls.Add(Me.tslblGraphMin)
        Me.panGraphTop.Controls.Add(Me.tsnumGraphMin)
        Me.panGraphTop.Controls.Add(Me.tsGraph)
        Me.panGraphTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panGraphTop.Location = New System.Drawing.Point(0, 0)
        Me.panGraphTop.Name = "panGraphTop"
        Me.panGraphTop.Size = New System.Drawing.Size(948, 21)
        Me.panGraphTop.TabIndex = 4
        '
        'tsbtnHelp
        '
        Me.tsbtnHelp.Image = CType(resources.GetObject("tsbtnHelp.Image"), System.Drawing.Image)
        Me.tsbtnHelp.Location = New System.Drawing.Point(375, -1)
        Me.tsbtnHelp.Name = "tsbtnHelp"
        Me.tsbtnHelp.Size = New System.Drawing.Size(24, 22)
        Me.tsbtnHelp.TabIndex = 6
        Me.tsbtnHelp.UseVisualStyleBackColor = True
        '
        'tschkGraphScale
        '
        Me.tschkGraphScale.AutoSize = True
        Me.tschkGraphScale.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tschkGraphScale.Location = New System.Drawing.Point(85, 2)
        Me.tschkGraphScale.Name = "tschkGraphScale"
        Me.tschkGraphScale.Size = New System.Drawing.Size(88, 17)
        Me.tschkGraphScale.TabIndex = 5
        Me.tschkGraphScale.Text = "Default scale"
        Me.tschkGraphScale.UseVisualStyleBackColor = False
        '
        'tslblGraphMax
        '
        Me.tslblGraphMax.AutoSize = True
        Me.tslblGraphMax.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tslblGraphMax.Location = New System.Drawing.Point(277, 3)
        Me.tslblGraphMax.Name = "tslblGraphMax"
        Me.tslblGraphMax.Size = New System.Drawing.Size(30, 13)
        Me.tslblGraphMax.TabIndex = 4
        Me.tslblGraphMax.Text = "Max:"
        '
        'tsnumGraphMax
        '
        Me.tsnumGraphMax.Location = New System.Drawing.Point(310, 0)
        Me.tsnumGraphMax.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.tsnumGraphMax.Name = "tsnumGraphMax"
        Me.tsnumGraphMax.Size = New System.Drawing.Size(59, 20)
        Me.tsnumGraphMax.TabIndex = 3
        '
        'tslblGraphMin
        '
        Me.tslblGraphMin.AutoSize = True
        Me.tslblGraphMin.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tslblGraphMin.Location = New System.Drawing.Point(175, 3)
        Me.tslblGraphMin.Name = "tslblGraphMin"
        Me.tslblGraphMin.Size = New System.Drawing.Size(30, 13)
        Me.tslblGraphMin.TabIndex = 2
        Me.tslblGraphMin.Text = "Min: "
        '
        'tsnumGraphMin
        '
        Me.tsnumGraphMin.Location = New System.Drawing.Point(207, 0)
        Me.tsnumGraphMin.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.tsnumGraphMin.Name = "tsnumGraphMin"
        Me.tsnumGraphMin.Size = New System.Drawing.Size(64, 20)
        Me.tsnumGraphMin.TabIndex = 1
        '
        'tsGraph
        '
        Me.tsGraph.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tsGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsGraph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnGraphScaleMode, Me.tsspGraph1})
        Me.tsGraph.Location = New System.Drawing.Point(0, 0)
        Me.tsGraph.Name = "tsGraph"
        Me.tsGraph.Size = New System.Drawing.Size(948, 21)
        Me.tsGraph.TabIndex = 0
        '
        'tsbtnGraphScaleMode
        '
        Me.tsbtnGraphScaleMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnGraphScaleMode.Image = CType(resources.GetObject("tsbtnGraphScaleMode.Image"), System.Drawing.Image)
        Me.tsbtnGraphScaleMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnGraphScaleMode.Name = "tsbtnGraphScaleMode"
        Me.tsbtnGraphScaleMode.Size = New System.Drawing.Size(60, 18)
        Me.tsbtnGraphScaleMode.Text = "Log. Scale"
        '
        'tsspGraph1
        '
        Me.tsspGraph1.Name = "tsspGraph1"
        Me.tsspGraph1.Size = New System.Drawing.Size(6, 21)
        '
        'mnuResults
        '
        Me.mnuResults.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuResultsExport})
        '
        'mnuResultsExport
        '
        Me.mnuResultsExport.Index = 0
        Me.mnuResultsExport.Text = "&Export to Excel..."
        '
        'imlImages
        '
        Me.imlImages.ImageStream = CType(resources.GetObject("imlImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImages.TransparentColor = System.Drawing.Color.Transparent
        ' The image art is missing: three blank placeholder images stand for it.
        Me.imlImages.Images.AddStrip(New System.Drawing.Bitmap(48, 16))
        Me.imlImages.Images.SetKeyName(0, "")
        Me.imlImages.Images.SetKeyName(1, "")
        Me.imlImages.Images.SetKeyName(2, "")
        '
        'tabResults
        '
        Me.tabResults.Controls.Add(Me.wrkResults)
        Me.tabResults.ImageIndex = 1
        Me.tabResults.Location = New System.Drawing.Point(4, 22)
        Me.tabResults.Name = "tabResults"
        Me.tabResults.Size = New System.Drawing.Size(948, 433)
        Me.tabResults.TabIndex = 1
        Me.tabResults.Text = "Results"
        Me.tabResults.UseVisualStyleBackColor = True
        Me.tabResults.Visible = False
        '
        'wrkResults
        '
        Me.wrkResults.CheckedImage = CType(resources.GetObject("wrkResults.CheckedImage"), System.Drawing.Bitmap)
        Me.wrkResults.DefaultFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.wrkResults.DefaultRowHeight = CType(22, Short)
        Me.wrkResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wrkResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.wrkResults.Location = New System.Drawing.Point(0, 0)
        Me.wrkResults.Name = "wrkResults"
        Me.wrkResults.Size = New System.Drawing.Size(948, 433)
        Me.wrkResults.TabIndex = 0
        Me.wrkResults.UncheckedImage = CType(resources.GetObject("wrkResults.UncheckedImage"), System.Drawing.Bitmap)
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Index = 4
        Me.mnuFileSep1.Text = "-"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Index = 3
        Me.mnuFileSaveAs.Text = "Save &As..."
        '
        'mnuFileReport
        '
        Me.mnuFileReport.Index = 5
        Me.mnuFileReport.Text = "&Report..."
        '
        'mnuFilePrintChart
        '
        Me.mnuFilePrintChart.Index = 7
        Me.mnuFilePrintChart.Text = "Print &Chart..."
        '
        'mnuFilePrintTable
        '
        Me.mnuFilePrintTable.Index = 6
        Me.mnuFilePrintTable.Text = "Print &Table..."
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Index = 2
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuMainMenu
        '
        Me.mnuMainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuMode, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileSep1, Me.mnuFileReport, Me.mnuFilePrintTable, Me.mnuFilePrintChart, Me.MenuItem2, Me.mnuOptions, Me.mnuFileSep2, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Index = 0
        Me.mnuFileNew.Text = "&New"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 1
        Me.mnuFileOpen.Text = "&Open..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 8
        Me.MenuItem2.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 9
        Me.mnuOptions.Text = "O&ptions"
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 10
        Me.mnuFileSep2.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 11
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuMode
        '
        Me.mnuMode.Index = 1
        Me.mnuMode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuModeStandard, Me.mnuModeRG})
        Me.mnuMode.Text = "&Mode"
        '
        'mnuModeStandard
        '
        Me.mnuModeStandard.Index = 0
        Me.mnuModeStandard.Text = "REST &Standard"
        '
        'mnuModeRG
        '
        Me.mnuModeRG.Index = 1
        Me.mnuModeRG.Text = "REST &RG"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpContents, Me.MenuItem1, Me.mnuZenvetixWebsite, Me.mnuGeneQuantWebsite, Me.mnuSupportWebsite, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Index = 0
        Me.mnuHelpContents.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuHelpContents.Text = "&Contents..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuZenvetixWebsite
        '
        Me.mnuZenvetixWebsite.Index = 2
        Me.mnuZenvetixWebsite.Text = "RALSATRA Website"
        '
        'mnuGeneQuantWebsite
        '
        Me.mnuGeneQuantWebsite.Index = 3
        Me.mnuGeneQuantWebsite.Text = "Gene Quantification Website"
        '
        'mnuSupportWebsite
        '
        Me.mnuSupportWebsite.Index = 4
        Me.mnuSupportWebsite.Text = "Support"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 5
        Me.mnuHelpAbout.Text = "&About REST..."
        '
        'tabTabs
        '
        Me.tabTabs.Controls.Add(Me.tabGene)
        Me.tabTabs.Controls.Add(Me.tabGeneRG)
        Me.tabTabs.Controls.Add(Me.tabGeneData)
        Me.tabTabs.Controls.Add(Me.tabResults)
        Me.tabTabs.Controls.Add(Me.tabGraph)
        Me.tabTabs.Controls.Add(Me.tabNotes)
        Me.tabTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTabs.Location = New System.Drawing.Point(0, 0)
        Me.tabTabs.Name = "tabTabs"
        Me.tabTabs.SelectedIndex = 0
        Me.tabTabs.Size = New System.Drawing.Size(956, 459)
        Me.tabTabs.TabIndex = 2
        '
        'tabGeneRG
        '
        Me.tabGeneRG.Controls.Add(Me.SplitContainer2)
        Me.tabGeneRG.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneRG.Name = "tabGeneRG"
        Me.tabGeneRG.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneRG.Size = New System.Drawing.Size(948, 433)
        Me.tabGeneRG.TabIndex = 5
        Me.tabGeneRG.Text = "Gene Setup"
        Me.tabGeneRG.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel6)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel5)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.genRG)
        Me.SplitContainer2.Size = New System.Drawing.Size(942, 427)
        Me.SplitContainer2.SplitterDistance = 171
        Me.SplitContainer2.TabIndex = 0
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.genselRG)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 21)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(171, 406)
        Me.Panel6.TabIndex = 13
        '
        'genselRG
        '
        Me.genselRG.AutoScroll = True
        Me.genselRG.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.genselRG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.genselRG.Location = New System.Drawing.Point(0, 0)
        Me.genselRG.Margin = New System.Windows.Forms.Padding(4)
        Me.genselRG.Name = "genselRG"
        Me.genselRG.Size = New System.Drawing.Size(171, 406)
        Me.genselRG.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(171, 21)
        Me.Panel5.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Genes:"
        '
        'genRG
        '
        Me.genRG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.genRG.Gene = Nothing
        Me.genRG.Location = New System.Drawing.Point(0, 0)
        Me.genRG.Margin = New System.Windows.Forms.Padding(4)
        Me.genRG.Name = "genRG"
        Me.genRG.Size = New System.Drawing.Size(767, 427)
        Me.genRG.TabIndex = 0
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.txtNotes)
        Me.tabNotes.Controls.Add(Me.Panel3)
        Me.tabNotes.Location = New System.Drawing.Point(4, 22)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.Size = New System.Drawing.Size(948, 433)
        Me.tabNotes.TabIndex = 3
        Me.tabNotes.Text = "Notes"
        Me.tabNotes.UseVisualStyleBackColor = True
        '
        'panHoldTop
        '
        Me.panHoldTop.Controls.Add(Me.tabTabs)
        Me.panHoldTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panHoldTop.Location = New System.Drawing.Point(0, 0)
        Me.panHoldTop.Name = "panHoldTop"
        Me.panHoldTop.Size = New System.Drawing.Size(956, 459)
        Me.panHoldTop.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.ssMain)
        Me.Panel1.Controls.Add(Me.picTum)
        Me.Panel1.Controls.Add(Me.picLogo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 459)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(956, 86)
        Me.Panel1.TabIndex = 5
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssMode})
        Me.ssMain.Location = New System.Drawing.Point(0, 64)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(956, 22)
        Me.ssMain.TabIndex = 3
        '
        'tssMode
        '
        Me.tssMode.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssMode.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.tssMode.Name = "tssMode"
        Me.tssMode.Size = New System.Drawing.Size(4, 17)
        '
        'picTum
        '
        Me.picTum.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picTum.Image = CType(resources.GetObject("picTum.Image"), System.Drawing.Image)
        Me.picTum.Location = New System.Drawing.Point(859, 8)
        Me.picTum.Name = "picTum"
        Me.picTum.Size = New System.Drawing.Size(92, 52)
        Me.picTum.TabIndex = 2
        Me.picTum.TabStop = False
        '
        'picLogo
        '
        Me.picLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(773, 6)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(82, 54)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 1
        Me.picLogo.TabStop = False
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(150, 150)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 545)
        Me.Controls.Add(Me.panHoldTop)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMainMenu
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "REST 2009"
        Me.Panel3.ResumeLayout(False)
        Me.tabGeneData.ResumeLayout(False)
        Me.tabGene.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.tabGraph.ResumeLayout(False)
        Me.panGraph.ResumeLayout(False)
        Me.panGraphBottom.ResumeLayout(False)
        CType(Me.teeChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGraphTop.ResumeLayout(False)
        Me.panGraphTop.PerformLayout()
        CType(Me.tsnumGraphMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsnumGraphMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsGraph.ResumeLayout(False)
        Me.tsGraph.PerformLayout()
        Me.tabResults.ResumeLayout(False)
        Me.tabTabs.ResumeLayout(False)
        Me.tabGeneRG.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.tabNotes.PerformLayout()
        Me.panHoldTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        CType(Me.picTum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tabGeneData As System.Windows.Forms.TabPage
    Friend WithEvents tabGene As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabGraph As System.Windows.Forms.TabPage
    Friend WithEvents mnuResults As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuResultsExport As System.Windows.Forms.MenuItem
    Friend WithEvents imlImages As System.Windows.Forms.ImageList
    Friend WithEvents wrkResults As Rest.ctlFlexCellGrid
    Friend WithEvents tabResults As System.Windows.Forms.TabPage
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileReport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilePrintChart As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFilePrintTable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents tabTabs As System.Windows.Forms.TabControl
    Friend WithEvents tabNotes As System.Windows.Forms.TabPage
    Friend WithEvents picTum As System.Windows.Forms.PictureBox
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents panHoldTop As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gendGenes As Rest.ctlGeneData
    Friend WithEvents gensGene As Rest.ctlGeneSetup
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModeStandard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModeRG As System.Windows.Forms.MenuItem
    Friend WithEvents tabGeneRG As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents genselRG As Rest.ctlGeneSelector
    Friend WithEvents genRG As Rest.ctlGeneRG
    Friend WithEvents genselStandard As Rest.ctlGeneSelector
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tssMode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents mnuZenvetixWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGeneQuantWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSupportWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents panGraph As System.Windows.Forms.Panel
    Friend WithEvents panGraphBottom As System.Windows.Forms.Panel
    Friend WithEvents teeChart As AxTeeChart.AxTChart
    Friend WithEvents panGraphTop As System.Windows.Forms.Panel
    Friend WithEvents tsGraph As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnGraphScaleMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsspGraph1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsnumGraphMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents BottomToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents TopToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents RightToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents LeftToolStripPanel As System.Windows.Forms.ToolStripPanel
    Friend WithEvents ContentPanel As System.Windows.Forms.ToolStripContentPanel
    Friend WithEvents tslblGraphMin As System.Windows.Forms.Label
    Friend WithEvents tslblGraphMax As System.Windows.Forms.Label
    Friend WithEvents tsnumGraphMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents tschkGraphScale As System.Windows.Forms.CheckBox
    Friend WithEvents tsbtnHelp As System.Windows.Forms.Button

End Class
