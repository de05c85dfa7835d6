''' <summary>
''' Main window that owns one Document and edits it in one of two layouts, standard or RG, chosen
''' from the loaded document's mode. Before any save, print, report, export or tab change, the gene
''' editor controls are committed into the document through EnsureUpToDate. Results are rendered
''' lazily. FileChanged and the results' ResultsChanged event only set ResultsDirty, and
''' UpdateResults redraws the table and chart when that flag is set. DefaultScale, YAxisMin and
''' YAxisMax are shared by the chart renderer, the axis spinners and the printed report.
''' </summary>
Public Class frmMain
    Implements Desktop.IFileDocumentHost

#Region "Control-level"

    ''' <summary>
    ''' The form hands itself to the document and implements Desktop.IFileDocumentHost, which
    ''' supplies save prompts, file-name dialogs and CommitAllChanges. WithEvents lets
    ''' _Document_FileChanged handle FileChanged.
    ''' </summary>
    Private WithEvents _Document As New Document(Me)
    ''' <summary>
    ''' True while FlagForUpdate is attached to the current results' ResultsChanged event.
    ''' UpdateResults checks it so it never attaches twice, and FileChanged clears it so the next
    ''' update attaches afresh.
    ''' </summary>
    Private ObservingResults As Boolean = False
    ''' <summary>
    ''' Set by FlagForUpdate, FileChanged and a change of iterations. UpdateResults clears it in a
    ''' Finally block, so a render that throws is not retried until something marks the results
    ''' dirty again.
    ''' </summary>
    Private ResultsDirty As Boolean = False

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

#End Region

#Region "Initialisation"

    ''' <summary>
    ''' Empty means no file was given, and Load then creates a new document instead of opening one.
    ''' </summary>
    Private _ParamInitialFilename As String = ""
    Public Property ParamInitialFilename() As String
        Get
            Return _ParamInitialFilename
        End Get
        Set(ByVal value As String)
            _ParamInitialFilename = value
        End Set
    End Property

    ''' <summary>
    ''' The version is appended to the designer's title here. _Document_FileChanged rebuilds the
    ''' whole title whenever the document's file changes.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 964
        Me.Height = 600

        Me.Text += " V" & RestApplication.ProductVersion

        Try
            'Open file if there is one supplied as a parameter, otherwise create new document
            If _ParamInitialFilename <> "" Then
                ' A CancelException from the file layer leaves the form as it stands. Any other
                ' failure is reported, and an untitled document is created in its place.
                _Document.FileDocument.Open(_ParamInitialFilename)
            Else
                _Document.FileDocument.NewFile()
            End If

            SetUIMode()

        Catch ex As Desktop.CancelException
            Exit Sub
        Catch ex As Exception
            ' As from the Open menu the message is shown; an untitled document takes the file's
            ' place.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            _Document.FileDocument.NewFile()
            SetUIMode()
        End Try

    End Sub

#End Region

#Region "Rest-UI Version Control"

    ''' <summary>
    ''' Derives the layout from the document's own mode, so opening a file switches the window to
    ''' the mode stored in that file.
    ''' </summary>
    Private Sub SetUIMode()

        ' Mono's TabControl shows no page when SelectedTab keeps the selected index, as it does
        ' for a page inserted there, so the selection is cleared first.
        tabTabs.SelectedIndex = -1

        ' Setting DefaultScale afterwards makes the next chart render choose its own axis range
        ' for the new document.
        If _Document.Genes.Mode = Globals.RESTMode.REST_Standard Then
            SetModeStandard()
            tabTabs.SelectedTab = tabGene
        Else
            SetModeRG()
            tabTabs.SelectedTab = tabGeneRG
        End If

        'Reset default scale flag
        DefaultScale = True

    End Sub

    ''' <summary>
    ''' Binds the selector and both standard editors to the document's genes, and arranges the tabs
    ''' as gene at index 0 and gene data at index 1.
    ''' </summary>
    Private Sub SetModeStandard()

        'Update charts
        genselStandard.Genes = _Document.Genes
        gensGene.ReloadObject()
        gendGenes.ReloadObjects()

        'Set visibility
        If tabTabs.TabPages.Contains(tabGeneRG) Then tabTabs.TabPages.Remove(tabGeneRG)
        ' tabGene is inserted before tabGeneData, because inserting at index 1 needs index 0 to be
        ' filled already.
        If Not tabTabs.TabPages.Contains(tabGene) Then tabTabs.TabPages.Insert(0, tabGene)
        If Not tabTabs.TabPages.Contains(tabGeneData) Then tabTabs.TabPages.Insert(1, tabGeneData)
        mnuModeRG.Checked = False
        mnuModeStandard.Checked = True
        tssMode.Text = "Standard Mode"

        'Set default mode to standard mode
        Globals.SetDefaultMode(RESTMode.REST_Standard)

    End Sub

    ''' <summary>
    ''' In RG mode both standard tabs are removed, and the single RG tab takes index 0.
    ''' </summary>
    Private Sub SetModeRG()

        'Update controls
        genselRG.Genes = _Document.Genes
        genRG.ReloadObject()

        'Set visibility
        If tabTabs.TabPages.Contains(tabGene) Then tabTabs.TabPages.Remove(tabGene)
        If tabTabs.TabPages.Contains(tabGeneData) Then tabTabs.TabPages.Remove(tabGeneData)
        If Not tabTabs.TabPages.Contains(tabGeneRG) Then tabTabs.TabPages.Insert(0, tabGeneRG)
        mnuModeRG.Checked = True
        mnuModeStandard.Checked = False
        tssMode.Text = "RG Mode"

        'Set default mode to RG
        Globals.SetDefaultMode(RESTMode.REST_RG)

    End Sub

#End Region

#Region "Menu"

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

        Me.Close()

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click

        With New frmAbout
            .ShowDialog(Me)
        End With

    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Re-renders the grid and the chart only when ResultsDirty is set, so repeated tab clicks cost
    ''' nothing until the results change.
    ''' </summary>
    Private Sub UpdateResults()

        'Update results if things have changed
        If Not ObservingResults Then
            ' Subscribed once per loaded file. From then on, any change in the results only raises
            ' the dirty flag.
            AddHandler _Document.Genes.Results.ResultsChanged, AddressOf FlagForUpdate
            ObservingResults = True
        End If

        If Not ResultsDirty Then Exit Sub

        ' The grid stays hidden while it is rebuilt, and the outer Finally shows it again even if
        ' rendering throws.
        wrkResults.Hide()

        Try
            'Set wait cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Show progress form
            ShowProgressForm()

            ' The inner Finally clears the flag, closes the progress form and restores the cursor.
            ' Any exception still propagates to the caller.
            Try

                'Update graph
                UpdateGraphTab()

                'Update table
                Dim TR As New TableRenderer(_Document.Genes, wrkResults)
                ' Rebuilds the results grid from the current genes after the chart has been drawn.
                TR.Render()

            Finally

                'Reset flag
                ResultsDirty = False

                'Close progress form
                frmProgress.Close()

                'Reset cursor
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

            End Try

        Finally

            'Show grid
            wrkResults.Show()

        End Try

    End Sub

    ''' <summary>
    ''' Centres the progress form on this window. For example, Left 100, Width 964 and a progress
    ''' width of 300 give 100 + (964 - 300) / 2 = 432.
    ''' </summary>
    Private Sub ShowProgressForm()

        'Position in centre
        frmProgress.Left = CInt(Me.Left + (Me.Width - frmProgress.Width) / 2)
        frmProgress.Top = CInt(Me.Top + (Me.Height - frmProgress.Height) / 2)

        'Show
        frmProgress.Show()
        ' Refresh paints the form at once, because rendering then blocks the UI thread until it
        ' finishes.
        frmProgress.Refresh()

    End Sub

#End Region

#Region "File Menu Options"

    Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click

        Try
            _Document.FileDocument.NewFile()
            SetUIMode()

        Catch ex As Desktop.CancelException
            Exit Sub
        End Try

    End Sub

    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click

        Try
            _Document.FileDocument.Open()
            SetUIMode()

        Catch ex As Desktop.CancelException
            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the notes and saves the gene editors into the document. On an exception it shows the
    ''' message and returns False, and every caller then abandons its action.
    ''' </summary>
    Private Function EnsureUpToDate() As Boolean

        _Document.Genes.Notes = txtNotes.Text

        ' gensGene is saved in both modes. The second editor saved depends on the mode: gendGenes
        ' for standard, genRG for RG.
        Try
            'Commit
            gensGene.Save()

            'Commit alternative-level stuff
            Select Case _Document.Genes.Mode
                Case RESTMode.REST_Standard
                    gendGenes.Save()
                Case RESTMode.REST_RG
                    genRG.Save()
            End Select

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Return False

        End Try

    End Function

    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click

        ' A failed commit stops the save before any file dialog appears.
        If Not EnsureUpToDate() Then Exit Sub

        'Save as
        Try
            _Document.FileDocument.SaveAs()
        Catch ex As Desktop.CancelException
            Exit Sub
        End Try

    End Sub

    Private Sub mnuFilePrintChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrintChart.Click

        ' Commits edits, then renders, so the printed chart matches the current data.
        If Not EnsureUpToDate() Then Exit Sub
        ' Renders the grid and the chart if the Results and Graph tabs have not done it yet.
        UpdateResults()

        'Show print dialog
        With teeChart.Printer
            .JobTitle = "REST 2009"
            .ShowPreview()
        End With

    End Sub

    Private Sub mnuFilePrintTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilePrintTable.Click

        If Not EnsureUpToDate() Then Exit Sub
        ' Renders the grid and the chart if the Results and Graph tabs have not done it yet.
        UpdateResults()

        'Print
        With wrkResults
            .PageSetup.Landscape = True
            .PrintPreview()
        End With

    End Sub

    Private Sub mnuFileReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileReport.Click

        If Not EnsureUpToDate() Then Exit Sub

        'Create and display report
        Dim Rep As New Report(_Document.Genes)
        ' The report receives the same scale mode and axis limits the on-screen chart is using.
        Rep.Display(_Document.ScaleMode, DefaultScale, YAxisMin, YAxisMax)

    End Sub

    Private Sub wrkResults_MouseDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles wrkResults.MouseDown

        'Show context menu if right-clicked
        If e.Button And MouseButtons.Right Then
            mnuResults.Show(wrkResults, New Point(e.X, e.Y))
        End If

    End Sub

    Private Sub mnuResultsExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResultsExport.Click

        If Not EnsureUpToDate() Then Exit Sub

        'Get filename
        Dim Dialog As New FarEdgeLibrary.Dialog
        ' An empty file name means the dialog was dismissed, and the export stops.
        Dim Filename As String = Dialog.SaveAsFilename( _
            "xls", _
            "Excel Spreadsheet", _
            "Save As", _
            "", _
            "" _
        )
        If Filename = "" Then Exit Sub

        'Export
        If Not wrkResults.ExportToExcel(Filename, False, False) Then
            MsgBox("Could not export to Excel.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Show
        Try
            ' A failure to launch the exported file is ignored, because the export itself has
            ' already succeeded.
            Utility.OpenDocument(Filename)
        Catch
            'Could not start
        End Try

    End Sub

    ''' <summary>
    ''' Every tab click commits edits and then refreshes the results. Rendering only happens when
    ''' they are dirty.
    ''' </summary>
    Private Sub tabTabs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabTabs.Click

        EnsureUpToDate()
        UpdateResults()

    End Sub

#End Region

#Region "IFileDocumentHost"

    ''' <summary>
    ''' Shows a new main window modally with an untitled document.
    ''' </summary>
    Public Shared Sub Open()

        'Make form and display
        Dim MainForm As New frmMain
        MainForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' The file name is stored before ShowDialog, so Load can open the file when the form loads.
    ''' </summary>
    Public Shared Sub Open(ByVal Filename As String)

        'Make form and display
        Dim MainForm As New frmMain
        MainForm.ParamInitialFilename = Filename
        MainForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Maps the message box answer to a SaveResponse through a table. For example, No gives
    ''' DontSaveAndContinue, and Cancel gives Cancel.
    ''' </summary>
    Public Function PromptChooseToSaveDocument(ByVal CurrentFilename As String) As Rest.Desktop.IFileDocumentHost.SaveResponse Implements Rest.Desktop.IFileDocumentHost.PromptChooseToSaveDocument

        Dim Result As MsgBoxResult = MsgBox("Save changes to " & CurrentFilename & "? ", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

        Dim Available As New Hashtable

        Available.Add(MsgBoxResult.Yes, Rest.Desktop.IFileDocumentHost.SaveResponse.SaveAndContinue)
        Available.Add(MsgBoxResult.No, Rest.Desktop.IFileDocumentHost.SaveResponse.DontSaveAndContinue)
        Available.Add(MsgBoxResult.Cancel, Rest.Desktop.IFileDocumentHost.SaveResponse.Cancel)

        ' The hashtable holds boxed enum values, so CInt converts the looked-up entry to the
        ' return type.
        Return CInt(Available(Result))

    End Function
    Public Function PromptForOpenFilename() As String Implements Rest.Desktop.IFileDocumentHost.PromptForOpenFilename

        'Bring up dialog
        Dim Dialog As New FarEdgeLibrary.Dialog
        ' Offers files of the "rest" type under the REST 2009 description.
        Dim Filename As String = Dialog.OpenFilename("rest", "REST 2009 Data Files", "Open", System.Windows.Forms.Application.ExecutablePath)

        'Return
        Return Filename

    End Function
    Public Function PromptForSaveFilename() As String Implements Rest.Desktop.IFileDocumentHost.PromptForSaveFilename

        'Bring up dialog
        Dim Dialog As New FarEdgeLibrary.Dialog
        Dim Filename As String = Dialog.SaveAsFilename("rest", "REST 2009 Data Files", "Save As", "", System.Windows.Forms.Application.ExecutablePath)

        'Return
        Return Filename

    End Function
    ''' <summary>
    ''' Turns a failed commit into a CancelException, which the menu handlers catch as a cancelled
    ''' file operation.
    ''' </summary>
    Public Sub CommitAllChanges() Implements Rest.Desktop.IFileDocumentHost.CommitAllChanges

        If Not EnsureUpToDate() Then Throw New Rest.Desktop.CancelException

    End Sub

    ''' <summary>
    ''' Runs after the document's file changes. It detaches from the previous results, forces the
    ''' next UpdateResults to render, and empties the editors until the selector supplies genes
    ''' again.
    ''' </summary>
    Private Sub _Document_FileChanged(ByVal source As Object, ByVal e As System.EventArgs) Handles _Document.FileChanged

        'Stop tracking on changes in results
        If ObservingResults Then RemoveHandler _Document.Genes.Results.ResultsChanged, AddressOf FlagForUpdate
        ObservingResults = False

        'Force an update
        ResultsDirty = True

        'Clear these controls
        gensGene.Gene = Nothing
        gendGenes.Genes = Nothing
        genRG.Gene = Nothing

        'Update title
        Me.Text = String.Format("{1} - REST 2009 V{0}", RestApplication.ProductVersion, _Document.FileDocument.DisplayFilename)

    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click

        ' The save only runs once the editors have been committed successfully.
        If Not EnsureUpToDate() Then Exit Sub

        'Save normally
        Try
            _Document.FileDocument.Save()
        Catch ex As Desktop.CancelException
            Exit Sub
        End Try

    End Sub

#End Region

#Region "Help"

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click

        ' Opens the compiled help file from the application directory.
        System.Windows.Forms.Help.ShowHelp(Me, System.IO.Path.Combine(Globals.AppDir.FullName, "Rest.chm"))

    End Sub

#End Region

#Region "ctlGeneData"

    Private Sub tabGeneData_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabGeneData.Enter

        ' The data grid is rebound to the document's genes each time its tab is entered, so it
        ' reflects edits made on other tabs.
        gendGenes.Genes = _Document.Genes

    End Sub

#End Region

#Region "Results"

    ''' <summary>
    ''' Only marks the results stale. The actual redraw waits for the next UpdateResults.
    ''' </summary>
    Private Sub FlagForUpdate(ByVal Sender As Object, ByVal e As System.EventArgs)

        'Signal for the next update
        ResultsDirty = True

    End Sub

#End Region

#Region "Options"

    ''' <summary>
    ''' Recalculation is forced only when the dialog returns OK and the iteration count differs from
    ''' the value read before the dialog opened.
    ''' </summary>
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click

        With New frmOptions

            'Get old iterations
            Dim OldIterations As Long = Globals.GetIterations

            'Get dialog
            If .ShowDialog = DialogResult.OK Then
                If GetIterations <> OldIterations Then

                    'If iterations changed then things need to be recalculated
                    _Document.Genes.Results.FlagForUpdate(Me, New System.EventArgs)
                    ResultsDirty = True
                    EnsureUpToDate()
                    UpdateResults()

                End If

            End If
        End With

    End Sub

#End Region

#Region "Mode menu"

    ''' <summary>
    ''' Acts only when the mode actually changes and the user agrees to lose the data. NewFile may
    ''' raise CancelException, for example from the save prompt.
    ''' </summary>
    Private Sub mnuModeStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModeStandard.Click

        Try
            'Change mode
            If _Document.Genes.Mode <> RESTMode.REST_Standard Then
                If UserAccepts() Then
                    Globals.SetDefaultMode(RESTMode.REST_Standard)
                    _Document.FileDocument.NewFile()
                    SetUIMode()
                End If
            End If
        Catch ex As Desktop.CancelException
            Exit Sub
        End Try

    End Sub

    Private Sub mnuModeRG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModeRG.Click

        Try
            'Change mode
            If _Document.Genes.Mode <> RESTMode.REST_RG Then
                If UserAccepts() Then
                    Globals.SetDefaultMode(RESTMode.REST_RG)
                    _Document.FileDocument.NewFile()
                    SetUIMode()
                End If
            End If

        Catch ex As Desktop.CancelException
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Only an answer of Yes counts as acceptance. Closing the box counts as No.
    ''' </summary>
    Private Function UserAccepts() As Boolean

        Return MsgBox("This will clear all existing data. Continue?", MsgBoxStyle.YesNo, "Change mode") = MsgBoxResult.Yes

    End Function

#End Region

#Region "ctlGeneSelector (Standard)"

    ''' <summary>
    ''' After a rename, both standard editors reload so they show the new label.
    ''' </summary>
    Private Sub genselStandard_AfterLabelEdit() Handles genselStandard.AfterLabelEdit

        gensGene.ReloadObject()
        gendGenes.ReloadObjects()

    End Sub

    ''' <summary>
    ''' Each Before event saves both editors first, so edits reach the current gene before the list
    ''' adds, renames or changes selection.
    ''' </summary>
    Private Sub genselStandard_BeforeAdd() Handles genselStandard.BeforeAdd

        gensGene.Save()
        gendGenes.Save()

    End Sub

    Private Sub genselStandard_BeforeLabelEdit() Handles genselStandard.BeforeLabelEdit

        gensGene.Save()
        gendGenes.Save()

    End Sub

    Private Sub genselStandard_BeforeSelect() Handles genselStandard.BeforeSelect

        gensGene.Save()
        gendGenes.Save()

    End Sub

    ''' <summary>
    ''' The selector supplies the newly selected gene to the single-gene editor.
    ''' </summary>
    Private Sub genselStandard_GeneChanged(ByVal Gene As Rest.Gene) Handles genselStandard.GeneChanged

        gensGene.Gene = Gene

    End Sub

    ''' <summary>
    ''' Clears the editor when the list has no selection, and reloads the notes text from the
    ''' document.
    ''' </summary>
    Private Sub genselStandard_ListUpdated(ByVal NothingSelected As Boolean) Handles genselStandard.ListUpdated

        'Clear gene if nothing is selected
        If NothingSelected Then
            gensGene.Gene = Nothing
        End If

        'Update notes
        txtNotes.Text = _Document.Genes.Notes

    End Sub

#End Region

#Region "ctlGeneSelector (RG)"

    ''' <summary>
    ''' The RG handlers mirror the standard ones, but with the single RG editor.
    ''' </summary>
    Private Sub genselRG_AfterLabelEdit() Handles genselRG.AfterLabelEdit

        genRG.ReloadObject()

    End Sub

    ''' <summary>
    ''' Saves the RG editor so pending edits reach the current gene before a new one is added.
    ''' </summary>
    Private Sub genselRG_BeforeAdd() Handles genselRG.BeforeAdd

        genRG.Save()

    End Sub

    Private Sub genselRG_BeforeLabelEdit() Handles genselRG.BeforeLabelEdit

        genRG.Save()

    End Sub

    Private Sub genselRG_BeforeSelect() Handles genselRG.BeforeSelect

        genRG.Save()

    End Sub

    ''' <summary>
    ''' The RG editor is pointed at whichever gene the RG selector now has selected.
    ''' </summary>
    Private Sub genselRG_GeneChanged(ByVal Gene As Rest.Gene) Handles genselRG.GeneChanged

        genRG.Gene = Gene

    End Sub

    ''' <summary>
    ''' Clears the RG editor when nothing is selected and refreshes the notes from the document.
    ''' </summary>
    Private Sub genselRG_ListUpdated(ByVal NothingSelected As Boolean) Handles genselRG.ListUpdated

        'Clear gene if nothing is selected
        If NothingSelected Then
            genRG.Gene = Nothing
        End If

        'Update notes
        txtNotes.Text = _Document.Genes.Notes

    End Sub

#End Region

#Region "Window"

    ''' <summary>
    ''' NewFile doubles as the close prompt. It offers to save a changed file, and its
    ''' CancelException keeps the window open.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Mono validates every child before closing, and the graph's Max box vetoes while it is 0.
        e.Cancel = False

        'Prompt to close etc, if the current file has changed
        Try
            _Document.FileDocument.NewFile()

        Catch ex As Rest.Desktop.CancelException
            e.Cancel = True

        End Try

    End Sub

#End Region

#Region "Links"

    Private Sub mnuZenvetixWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZenvetixWebsite.Click

        Utility.ShowZenvetixRESTLink()

    End Sub

    Private Sub mnuGeneQuantWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGeneQuantWebsite.Click

        Utility.ShowGeneQuantLink()

    End Sub

    Private Sub mnuSupportWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSupportWebsite.Click

        Utility.ShowSupportLink()

    End Sub

#End Region

#Region "Graph"

    ''' <summary>
    ''' Toggles between linear and log scale. For example, SC_LinScale becomes SC_LogScale, and the
    ''' button then reads "Linear Scale".
    ''' </summary>
    Private Sub tsbtnGraphScaleMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnGraphScaleMode.Click

        'Swap scale mode
        _Document.ScaleMode = CInt(IIf(_Document.ScaleMode = Globals.ScaleConstants.SC_LinScale, Globals.ScaleConstants.SC_LogScale, Globals.ScaleConstants.SC_LinScale))

        'Update graph tab
        UpdateGraphTab()

    End Sub

    ''' <summary>
    ''' Redraws the chart before the spinners are set, so an automatic range computed by the
    ''' renderer is what the spinners show. The spinners are disabled while the default scale is on.
    ''' </summary>
    Private Sub UpdateGraphTab()

        'Update button
        tsbtnGraphScaleMode.Text = CStr(IIf(_Document.ScaleMode = Globals.ScaleConstants.SC_LinScale, "Log. Scale", "Linear Scale"))

        'Make graph
        tschkGraphScale.Checked = DefaultScale
        RedrawGraph()

        'Update controls
        tsnumGraphMin.Enabled = Not DefaultScale
        ' Each value must lie within the spinner's Minimum and Maximum, or NumericUpDown throws on
        ' assignment.
        tsnumGraphMin.Value = CType(YAxisMin, Decimal)
        tsnumGraphMax.Enabled = Not DefaultScale
        tsnumGraphMax.Value = CType(YAxisMax, Decimal)

        'Show if not already
        teeChart.Visible = True

    End Sub

    ''' <summary>
    ''' With the default scale, the renderer chooses the range and its limits are copied back.
    ''' Otherwise, the user's YAxisMin and YAxisMax are passed through unchanged.
    ''' </summary>
    Private Sub RedrawGraph()

        Dim CR As New ChartRenderer(_Document.Genes.Results, teeChart, _Document.ScaleMode, DefaultScale, YAxisMin, YAxisMax)
        CR.Render(True)
        If DefaultScale Then
            YAxisMax = CR.YAxisMax
            YAxisMin = CR.YAxisMin
        End If

    End Sub

    Private Sub tschkGraphScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tschkGraphScale.CheckedChanged

        ' Switching the default scale back on lets the next redraw replace the user's limits with
        ' automatic ones.
        DefaultScale = tschkGraphScale.Checked
        UpdateGraphTab()

    End Sub

    ''' <summary>
    ''' Keeps the minimum strictly below the maximum. For example, with a maximum of 100, a minimum
    ''' of 100 is refused and focus stays in the box.
    ''' </summary>
    Private Sub tsnumGraphMin_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tsnumGraphMin.Validating

        If CDbl(tsnumGraphMin.Value) >= YAxisMax Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Keeps the maximum strictly above the minimum. For example, with a minimum of 0, a maximum of
    ''' 0 is refused.
    ''' </summary>
    Private Sub tsnumGraphMax_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tsnumGraphMax.Validating

        If CDbl(tsnumGraphMax.Value) <= YAxisMin Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Once validated, the spinner's value becomes the axis limit and the chart is redrawn.
    ''' </summary>
    Private Sub tsnumGraphMin_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsnumGraphMin.Validated

        YAxisMin = CDbl(tsnumGraphMin.Value)
        RedrawGraph()

    End Sub

    Private Sub tsnumGraphMax_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsnumGraphMax.Validated

        YAxisMax = CDbl(tsnumGraphMax.Value)
        RedrawGraph()

    End Sub

    Private Sub tsnumGraphMin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsnumGraphMin.ValueChanged

        ' A minimum at or above the maximum is left to Validating, which refuses it.
        If CDbl(tsnumGraphMin.Value) >= YAxisMax Then Exit Sub
        YAxisMin = CDbl(tsnumGraphMin.Value)
        RedrawGraph()

    End Sub

    ''' <summary>
    ''' Redraws live as the maximum changes. A value at or below the minimum is left to Validating,
    ''' which refuses it.
    ''' </summary>
    Private Sub tsnumGraphMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsnumGraphMax.ValueChanged

        If CDbl(tsnumGraphMax.Value) <= YAxisMin Then Exit Sub
        YAxisMax = CDbl(tsnumGraphMax.Value)
        RedrawGraph()

    End Sub

    ''' <summary>
    ''' A right click on the chart opens the chart's own export dialog for saving it as a picture.
    ''' </summary>
    Private Sub teeChart_OnMouseDown(ByVal sender As Object, ByVal e As AxTeeChart.ITChartEvents_OnMouseDownEvent) Handles teeChart.OnMouseDown

        'Export chart as picture on right click
        If e.button = Global.TeeChart.EMouseButton.mbRight Then
            teeChart.Export.ShowExport()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' When True, the chart chooses its own axis range. SetUIMode sets it for each newly loaded or
    ''' created document.
    ''' </summary>
    Private DefaultScale As Boolean = False
    ''' <summary>
    ''' These starting limits are overwritten by the renderer whenever DefaultScale is on.
    ''' </summary>
    Private YAxisMin As Double = 0
    Private YAxisMax As Double = 100

    Private Sub tsbtnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnHelp.Click

        ' Opens the help file at the topic selected by the "::/" suffix.
        System.Windows.Forms.Help.ShowHelp(Me, System.IO.Path.Combine(Globals.AppDir.FullName, "Rest.chm") & "::/whisker_boxplots.htm")

    End Sub

End Class
