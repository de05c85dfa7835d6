''' <summary>
''' Edits one Gene's control and sample values in two grids, take-off in column 1 and amplification
''' in column 2 with one row per entry, and shows the gene's reaction efficiency. Assigning Gene
''' runs ReloadObject, which fills the grids while _LoadingObject holds back the cell-change
''' handler. Each later edit saves both grids into the gene and redisplays the efficiency, or N/A if
''' a cell is not numeric. Validating keeps focus in a grid while any cell holds non-numeric text.
''' </summary>
Public Class ctlGeneRG
    Private _Gene As Gene
    ''' <summary>
    ''' True while ReloadObject fills the grids, so the CellChange handler, including the direct
    ''' call from LoadLists, does not save half-loaded data into the gene.
    ''' </summary>
    Private _LoadingObject As Boolean = False
    ''' <summary>
    ''' The last refusal shown: under Mono the focus comes back after the message box and leaves
    ''' again, so Validating runs again and would show it without end.
    ''' </summary>
    Private _RefusedMessage As String = ""

    Public Property Gene() As Gene
        Get
            Return _Gene
        End Get
        Set(ByVal value As Gene)
            _Gene = value
            grpValues.Enabled = (Not (_Gene Is Nothing))

            ReloadObject()

        End Set
    End Property
    Public Sub ReloadObject()
        Try
            ' The Finally block clears the flag on every way out, including the early Exit Sub
            ' when no gene is set.
            _LoadingObject = True


            If Not Me.DesignMode Then
                wrkControl.Range(1, 1, wrkControl.Rows - 1, wrkControl.Cols - 1).ClearText()
                wrkSample.Range(1, 1, wrkSample.Rows - 1, wrkSample.Cols - 1).ClearText()
            End If

            grpValues.Enabled = (Not (_Gene Is Nothing))
            txtEfficiency.Text = ""
            chkReference.Checked = False
            grpValues.Text = ""

            lblEfficiencyWarning.Visible = False

            ReloadReactionEfficiency()
            If _Gene Is Nothing Then
                Exit Sub
            End If
            ' Overrides the text ReloadReactionEfficiency just wrote, so an efficiency of 0 shows
            ' blank here; 2 shows "2.0" and 1.234567 shows "1.2346".
            txtEfficiency.Text = IIf(_Gene.ReactionEfficiency = 0, "", Format(_Gene.ReactionEfficiency, "0.0###"))
            chkReference.Checked = _Gene.Reference
            grpValues.Text = "Values for " & Me.Gene.Name & ":"

            LoadLists(wrkControl, _Gene.ControlCps, _Gene.RGControlAmps)

            LoadLists(wrkSample, _Gene.SampleCps, _Gene.RGSampleAmps)

        Finally
            _LoadingObject = False


        End Try
    End Sub

    Private Sub ReloadReactionEfficiency()
        If _Gene Is Nothing Then Exit Sub
        txtEfficiency.Text = Format(_Gene.ReactionEfficiency, "0.0###")
    End Sub


    ''' <summary>
    ''' The list at position Lst fills grid column Lst + 1, and each entry's key is its grid row.
    ''' </summary>
    Private Sub LoadLists(ByVal Sheet As ctlFlexCellGrid, ByVal ParamArray CPLists() As RestList)
        Sheet.Visible = False
        Sheet.Range(1, 1, Sheet.Rows - 1, Sheet.Cols - 1).ClearText()
        For Lst As Integer = 0 To CPLists.Length - 1
            Dim CPList As RestList = CPLists(Lst)
            Dim RowNumber As Long
            For Each RowNumber In CPList.Rows
                Sheet.Cell(RowNumber, Lst + 1).Text = CPList.Item(RowNumber)
            Next
        Next
        Sheet.Visible = True

        Sheet.Range(1, 1, 1, 1).SelectCells()
        ' Recalculates as if a cell had changed; when called from ReloadObject the loading flag
        ' makes it return at once.
        wrkRGData_CellChange(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' Both grids are validated before either is written, so one non-numeric cell leaves the gene
    ''' unchanged and the exception reaches the caller.
    ''' </summary>
    Public Sub Save()
        If _Gene Is Nothing Then Exit Sub

        ValidateWorksheet(wrkControl)
        ValidateWorksheet(wrkSample)

        SaveWorksheet(wrkControl, _Gene.ControlCps, _Gene.RGControlAmps)
        SaveWorksheet(wrkSample, _Gene.SampleCps, _Gene.RGSampleAmps)

        _Gene.Reference = chkReference.Checked
    End Sub

    Private Sub ValidateWorksheet(ByVal Worksheet As ctlFlexCellGrid)
        ' Skips header row 0 and column 0, and throws on the first non-empty, non-numeric cell
        ' found row by row.
        For Row As Integer = 1 To Worksheet.Rows - 1
            For Col As Integer = 1 To Worksheet.Cols - 1
                If (Not Worksheet.Cell(Row, Col).Text = "") And Not IsNumeric(Worksheet.Cell(Row, Col).Text) Then _
                    Throw New Exception(Worksheet.Cell(Row, Col).Text & " is not a valid value.")
            Next
        Next
    End Sub


    ''' <summary>
    ''' A blank cell leaves its row out of the rebuilt list, so clearing a cell drops that entry;
    ''' the target is overwritten only when Equals reports a difference.
    ''' </summary>
    Private Sub SaveWorksheet(ByVal Worksheet As ctlFlexCellGrid, ByVal ParamArray Targets() As RestList)
        For RGListNo As Integer = 0 To Targets.Length - 1
            Dim Target As RestList = Targets(RGListNo)
            Dim RGList As New RestList
            For Row As Integer = 1 To Worksheet.Rows - 1
                Dim SheetCell As FlexCell.Cell = Worksheet.Cell(Row, RGListNo + 1)
                If Not SheetCell.Text = "" Then _
                    RGList.Add(Row, SheetCell.DoubleValue)
            Next
            If Not Target.Equals(RGList) Then _
                    RGList.CopyTo(Target)
        Next
    End Sub

    Private Sub ctlGeneRG_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then
            Exit Sub
        End If

        wrkControl.Column(1).Alignment = FlexCell.Grid.AlignmentEnum.Center
        wrkControl.Cell(0, 1).Text = "Take Off"
        wrkControl.Cell(0, 2).Text = "Amplification"
        wrkControl.Column(2).Width = 120
        wrkControl.Column(2).Alignment = FlexCell.Grid.AlignmentEnum.Center

        wrkSample.Column(1).Alignment = FlexCell.Grid.AlignmentEnum.Center
        wrkSample.Cell(0, 1).Text = "Take Off"
        wrkSample.Cell(0, 2).Text = "Amplification"
        wrkSample.Column(2).Width = 120
        wrkSample.Column(2).Alignment = FlexCell.Grid.AlignmentEnum.Center

    End Sub

    Private Sub wrkRGData_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles wrkControl.CellChange, wrkSample.CellChange
        If _LoadingObject Then Exit Sub
        RecalculateEfficiency()
    End Sub

    Private Sub RecalculateEfficiency()
        Try
            Save()
            ReloadReactionEfficiency()
        Catch ex As Exception
            ' Any exception from Save, such as a non-numeric cell, becomes N/A here instead of
            ' reaching the user.
            txtEfficiency.Text = "N/A"
        End Try
    End Sub

    Private Sub wrkRGData_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles wrkControl.Validating, wrkSample.Validating
        Try
            ValidateWorksheet(wrkControl)
            ValidateWorksheet(wrkSample)
            _RefusedMessage = ""
        Catch ex As Exception
            ' A repeated refusal is not shown again, but focus is still kept; a passing check
            ' clears the memory so a later identical error shows again.
            If ex.Message <> _RefusedMessage Then MsgBox(ex.Message, MsgBoxStyle.Information)
            _RefusedMessage = ex.Message
            e.Cancel = True
        End Try
    End Sub
End Class
