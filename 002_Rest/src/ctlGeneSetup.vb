' Edits one Gene: its efficiency text, its reference and use-calculated flags, and a grid of
' standards. Grid column 1 holds CP values and column 2 holds concentrations, each keyed by grid
' row. Assigning Gene fills the controls with _LoadingObject set, so the change handlers stay
' quiet. After that, edits to the grid or the use-calculated box write everything back through
' Save and refresh the calculated efficiency. The Validating handlers keep focus on a field
' holding non-numeric text.
Imports FlexCell.Grid


Partial Public Class ctlGeneSetup
    Inherits System.Windows.Forms.UserControl
#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Private Members"

    Private _Gene As Gene
    ''' <summary>
    ''' True while ReloadObject fills controls from the gene; the change handlers return early so
    ''' half-loaded controls are not saved back.
    ''' </summary>
    Private _LoadingObject As Boolean = False
    ''' <summary>
    ''' The last refusal shown: under Mono the focus comes back after the message box and leaves
    ''' again, so Validating runs again and would show it without end.
    ''' </summary>
    Private _RefusedMessage As String = ""

#End Region

#Region "Public Members"
    Public Class InvalidStandardsException
        Inherits System.Exception
        Public Sub New()

        End Sub
    End Class
#End Region

#Region "Form Members"
    Private Sub ctlGeneSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then Exit Sub
        ' Column 0 is hidden by zero width and row 0 holds headers, so data starts at row 1,
        ' column 1.
        wrkStandards.Column(0).Width = 0
        wrkStandards.Column(1).Alignment = AlignmentEnum.CenterCenter
        wrkStandards.Cell(0, 1).Text = "Std. CP"
        wrkStandards.Cell(0, 2).Text = "Std. Concentration"
        wrkStandards.Column(2).Width = 120
        wrkStandards.Column(2).Alignment = AlignmentEnum.CenterCenter
    End Sub
#End Region

#Region "Public Members"
    Public Property Gene() As Gene
        Get
            Return _Gene
        End Get
        Set(ByVal Value As Gene)
            _Gene = Value
            grpValues.Enabled = _Gene IsNot Nothing
            ReloadObject()
        End Set
    End Property


    ''' <summary>
    ''' Clears every control first so a Nothing gene leaves a blank form; the Exit Sub inside Try
    ''' still runs Finally, which resets the loading flag.
    ''' </summary>
    Public Sub ReloadObject()
        Try
            _LoadingObject = True
            If Not Me.DesignMode Then wrkStandards.Range(1, 1, wrkStandards.Rows - 1, wrkStandards.Cols - 1).ClearText()
            grpValues.Enabled = _Gene IsNot Nothing
            txtEfficiency.Text = ""
            chkReference.Checked = False
            grpValues.Text = ""
            lblEfficiencyWarning.Visible = False
            ReloadReactionEfficiency()

            If _Gene Is Nothing Then Exit Sub
            ' Zero shows as blank; otherwise 1.9 shows as 1.9 and 1.87654 as 1.8765.
            txtEfficiency.Text = IIf(_Gene.ReactionEfficiency = 0, "", Format(_Gene.ReactionEfficiency, "0.0###"))

            chkReference.Checked = _Gene.Reference
            chkUseCalculated.Checked = _Gene.UseCalculatedEfficiency
            grpValues.Text = "Values for " & Me.Gene.Name & ":"
            LoadLists(wrkStandards, _Gene.StandardCps, _Gene.StandardConcentrations)
        Finally
            _LoadingObject = False
        End Try
    End Sub

    Private Sub ReloadReactionEfficiency()
        If _Gene IsNot Nothing Then
            lblReactionEfficiency.Text = IIf(_Gene.CalculatedReactionEfficiencyValid, Format(_Gene.CalculatedReactionEfficiency, "0.000"), "N/A")
            If chkUseCalculated.Checked Then txtEfficiency.Text = Format(_Gene.ReactionEfficiency, "0.0###")
        Else
            lblReactionEfficiency.Text = ""
        End If
        ' Reads the flag from the gene, not the check box, so it relies on Save having copied the
        ' box to the gene first, as RecalculateEfficiency does.
        txtEfficiency.Enabled = Not ((_Gene IsNot Nothing) AndAlso (_Gene.UseCalculatedEfficiency))
    End Sub

    ''' <summary>
    ''' List i fills column i+1, and each key from Rows is the grid row, so a CP under key 3 lands
    ''' in row 3. The final CellChange call does nothing under ReloadObject because the loading flag
    ''' is set.
    ''' </summary>
    Private Sub LoadLists(ByVal Sheet As ctlFlexCellGrid, ByVal ParamArray CPLists() As RestList)
        Sheet.Visible = False
        Sheet.Range(1, 1, Sheet.Rows - 1, Sheet.Cols - 1).ClearText()
        Dim CPList As RestList, CP As Long
        For i As Integer = 0 To CPLists.Length - 1
            CPList = CPLists(i)
            For Each CP In CPList.Rows
                Sheet.Cell(CP, i + 1).Text = CPList.Item(CP)
            Next
        Next
        Sheet.Visible = True
        Sheet.Range(1, 1, 1, 1).SelectCells()
        wrkStandards_CellChange(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' ValidateWorksheet throws before anything is written, so an invalid cell leaves the gene
    ''' untouched. Blank efficiency text stores 0.
    ''' </summary>
    Public Sub Save()
        If _Gene Is Nothing Then Exit Sub
        ValidateWorksheet(wrkStandards)
        SaveWorksheet(wrkStandards, _Gene.StandardCps, _Gene.StandardConcentrations)
        _Gene.UserEfficiency = IIf(txtEfficiency.Text = "", 0, txtEfficiency.Text)
        _Gene.UseCalculatedEfficiency = chkUseCalculated.Checked
        _Gene.Reference = chkReference.Checked
    End Sub

    Private Sub ValidateWorksheet(ByVal Worksheet As ctlFlexCellGrid)
        For Row As Integer = 1 To Worksheet.Rows - 1
            For Col As Integer = 1 To Worksheet.Cols - 1
                If Worksheet.Cell(Row, Col).Text <> "" And Not IsNumeric(Worksheet.Cell(Row, Col).Text) Then
                    Throw New System.Exception(Worksheet.Cell(Row, Col).Text & " is not a valid value.")
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds each target from its column, skipping blanks; for example, only rows 1 and 3 filled
    ''' gives a list keyed 1 and 3. The target is replaced only when Equals reports a difference.
    ''' </summary>
    Private Sub SaveWorksheet(ByVal Worksheet As ctlFlexCellGrid, ByVal ParamArray Targets() As RestList)
        Dim List As RestList
        Dim Target As RestList
        Dim Cell As FlexCell.Cell
        For Index As Integer = 0 To Targets.Length - 1
            Target = Targets(Index)
            List = New RestList()
            For Row As Integer = 1 To Worksheet.Rows - 1
                Cell = Worksheet.Cell(Row, Index + 1)
                If Cell.Text <> "" Then
                    List.Add(Row, Cell.DoubleValue)
                End If
            Next
            If Not List.Equals(Target) Then
                List.CopyTo(Target)
            End If
        Next
    End Sub
#End Region

#Region "Form Events"
    Private Sub txtEfficiency_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEfficiency.TextChanged
        Try
            ' Blank counts as 0. Text that cannot convert throws, and the Catch shows the label
            ' still holding its previous message.
            Dim Efficiency As Double = IIf(txtEfficiency.Text <> "", txtEfficiency.Text, 0)
            lblEfficiencyWarning.Visible = Not (Efficiency >= MIN_EFFICIENCY_WARNING And Efficiency <= MAX_EFFICIENCY_WARNING)
            lblEfficiencyWarning.Text = Efficiency & " is an invalid efficiency. Must be between " & MIN_EFFICIENCY_WARNING & " and " & MAX_EFFICIENCY_WARNING & "."
        Catch
            lblEfficiencyWarning.Visible = True
        End Try
    End Sub

    Private Sub lblEfficiencyWarning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblEfficiencyWarning.Click
        MsgBox("Reaction Efficiency specifies the efficiency of the PCR reaction, ranging from 0.0, indicating reaction failure, to 1.0" & _
               ", indicating a 100% efficiency in the amplification. Reaction amplification values range between 1.0 and 2.0, and can" & _
               " be converted to efficiency values by subtracting 1.", MsgBoxStyle.Information)
    End Sub

    Private Sub wrkStandards_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles wrkStandards.CellChange
        If _LoadingObject Then Exit Sub
        RecalculateEfficiency()
    End Sub

    ''' <summary>
    ''' Saving first puts the current grid and check box into the gene, so its calculated efficiency
    ''' reflects them. Any exception, such as from a non-numeric cell, just shows N/A.
    ''' </summary>
    Private Sub RecalculateEfficiency()
        Try
            Save()
            ReloadReactionEfficiency()
        Catch ex As System.Exception
            lblReactionEfficiency.Text = "N/A"
        End Try
    End Sub
    Private Sub chkUseCalculated_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseCalculated.CheckedChanged
        If _LoadingObject Then Exit Sub
        RecalculateEfficiency()
    End Sub

    Private Sub txtEfficiency_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEfficiency.Validating
        If txtEfficiency.Text <> "" And Not IsNumeric(txtEfficiency.Text) Then
            MsgBox("Please enter a valid efficiency.", MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub wrkStandards_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles wrkStandards.Validating
        Try
            ValidateWorksheet(wrkStandards)
            _RefusedMessage = ""
        Catch ex As System.Exception
            ' Focus is held on every failure; only the message box is skipped when the same
            ' refusal repeats. A passing check clears the stored message, so a later identical
            ' error is shown again.
            If ex.Message <> _RefusedMessage Then MsgBox(ex.Message, MsgBoxStyle.Information)
            _RefusedMessage = ex.Message
            e.Cancel = True
        End Try
    End Sub

#End Region

End Class
