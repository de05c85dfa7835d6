''' <summary>
''' Shows a Genes collection as two grids, one for control values and one for sample values, with
''' one column per gene and one row per cycle point. Setting Genes clears both grids and refills
''' them through LoadList, and Save validates both grids before writing each column back into the
''' matching gene's lists. Column 0 is left for cycle numbers, so gene n in enumeration order sits
''' in column n. Load and save both depend on the collection keeping the same order in between.
''' </summary>
Public Class ctlGeneData
    Private _Genes As Genes
    ''' <summary>
    ''' True only while ReloadObjects runs; the Finally block resets it even when the method exits
    ''' early.
    ''' </summary>
    Private _LoadingObject As Boolean = False
    Private Const STOP_EVENTS As String = "STOP"
    Private Const ALLOW_EVENTS As String = ""
#Region " Exception Classes "
    Public Class InvalidStandardsException : Inherits System.Exception
        Public Sub New()

        End Sub
    End Class
#End Region
#Region "EventHandlers"
    Private Sub ctlGeneData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then
            Exit Sub
        End If
        SetEnterKeyMoveTo(New ctlFlexCellGrid() {wrkControl, wrkSample})

    End Sub
    Private Sub ctlGeneData_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Stretches the control grid to the bottom of the group box, leaving a 10-pixel margin,
        ' and gives the sample grid the same height.
        wrkControl.Height = (grpValues.Height - wrkControl.Top - 10)
        wrkSample.Height = wrkControl.Height
    End Sub
    ''' <summary>
    ''' Enter moves down a gene's column.
    ''' </summary>
    Private Sub SetEnterKeyMoveTo(ByVal Grids() As ctlFlexCellGrid)
        For Each Grid As ctlFlexCellGrid In Grids
            Grid.EnterKeyMoveTo = FlexCell.Grid.MoveToEnum.Down
        Next
    End Sub
#End Region
#Region "Loading the Genes Object"
    Public Property Genes() As Genes
        Get
            Return _Genes
        End Get
        Set(ByVal value As Genes)
            _Genes = value
            ReloadObjects()
        End Set
    End Property
    Public Sub ReloadObjects()
        Try
            _LoadingObject = True
            ' The group is enabled only when Genes is set and holds at least one gene.
            grpValues.Enabled = (_Genes Is Nothing = False)
            If _Genes Is Nothing = False Then grpValues.Enabled = (_Genes.Count > 0)
            ' Clearing is skipped in the designer; in that case the grids keep whatever content
            ' they already had.
            If Me.DesignMode = False Then ClearAllData()
            If _Genes Is Nothing Then Exit Sub
            If _Genes.Count = 0 Then Exit Sub
            LoadAllGeneData()
        Finally
            _LoadingObject = False
        End Try
    End Sub
    Private Sub ClearAllData()
        'Clearing the Cycle Curve Data
        wrkSample.Range(0, 0, wrkSample.Rows - 1, wrkSample.Cols - 1).ClearText()
        wrkSample.Cols = 1
        wrkControl.Range(0, 0, wrkControl.Rows - 1, wrkControl.Cols - 1).ClearText()
        wrkControl.Cols = 1
    End Sub
    Private Sub LoadAllGeneData()
        ' Both grids are hidden while they are filled and shown again once every gene column is
        ' written.
        wrkSample.Visible = False
        wrkControl.Visible = False

        ClearAllData()

        ' Column 0 holds cycle numbers, so the first gene goes in column 1.
        Dim GenePosition As Integer = 1 'Because the first column is used for the cycle numbers
        For Each gene As Gene In _Genes
            'Loading the Data on the worksheets
            LoadList(wrkSample, gene.SampleCps, gene.Name, GenePosition)
            LoadList(wrkControl, gene.ControlCps, gene.Name, GenePosition)
            GenePosition += 1
        Next

        wrkSample.Visible = True
        wrkControl.Visible = True

        wrkSample.Range(1, 1, 1, 1).SelectCells()
        wrkControl.Range(1, 1, 1, 1).SelectCells()
    End Sub
    Private Sub LoadList(ByVal Sheet As ctlFlexCellGrid, ByVal CPList As RestList, ByVal GeneName As String, ByVal GenePosition As Integer)
        ' ClearAllData resets Cols to 1, so each call adds exactly one column. For example, the
        ' first gene raises Cols to 2, which makes column 1 available for it.
        Sheet.Cols += 1
        Sheet.Column(GenePosition).Alignment = CType(12, FlexCell.Grid.AlignmentEnum)
        Sheet.Cell(0, GenePosition).Text = GeneName
        Sheet.Cell(0, GenePosition).Alignment = CType(10, FlexCell.Grid.AlignmentEnum)
        ' Each key in the list is used directly as the row index, so cycle point 5 is written to
        ' row 5.
        For Each CyclePointPosition As Integer In CPList.Rows
            Sheet.Cell(CyclePointPosition, GenePosition).Text = CStr(CPList.Item(CyclePointPosition))
        Next
    End Sub
#End Region
#Region "Saving the Genes Object"
    Public Sub Save()
        If _Genes Is Nothing Then Exit Sub
        ' Both grids are checked before any gene is changed, so one bad cell stops the save with
        ' no partial writes.
        ValidateWorksheet(wrkControl)
        ValidateWorksheet(wrkSample)
        Dim GenePosition As Integer = 1
        For Each gene As Gene In _Genes
            SaveWorksheet(wrkControl, gene.ControlCps, GenePosition)
            SaveWorksheet(wrkSample, gene.SampleCps, GenePosition)
            GenePosition += 1
        Next
    End Sub
#Region "Private Save Methods"
    Private Sub ValidateWorksheet(ByVal Worksheet As ctlFlexCellGrid)
        Dim I, J As Integer
        For I = 1 To Worksheet.Rows - 1
            For J = 1 To Worksheet.Cols - 1
                ' Empty cells are allowed. Text such as "abc" throws with the message "abc is not
                ' a valid value."
                If Worksheet.Cell(I, J).Text <> "" And IsNumeric(Worksheet.Cell(I, J).Text) = False Then
                    Throw New Exception(Worksheet.Cell(I, J).Text & " is not a valid value.")
                End If
            Next
        Next
    End Sub
    Private Sub SaveWorksheet(ByVal Worksheet As ctlFlexCellGrid, ByVal Target As RestList, ByVal GenePosition As Integer)
        Dim Result As New RestList
        Dim TempCell As FlexCell.Cell
        Dim CyclePointPosition As Integer
        ' Row 0 holds gene names and is skipped. Only non-empty cells are collected, each keyed by
        ' its row number, and the target list is overwritten only when the collected values differ
        ' from it.
        For CyclePointPosition = 1 To Worksheet.Rows - 1
            TempCell = Worksheet.Cell(CyclePointPosition, GenePosition)
            If TempCell Is Nothing = False Then
                If TempCell.Text <> "" Then
                    Result.Add(CyclePointPosition, TempCell.DoubleValue)
                End If
            End If
        Next
        'Changing the Data Only if the Data are different
        If Target.Equals(Result) = False Then
            Result.CopyTo(Target)
        End If
    End Sub
#End Region
#End Region
End Class
