''' <summary>
''' Edits the number of randomisation iterations, kept by Globals.SetIterations on OK.
''' </summary>
Public Class frmOptions

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        numIterations.Minimum = MIN_ITERATIONS
        numIterations.Maximum = MAX_ITERATIONS
        ' The stored count is a string. It is clamped into Minimum..Maximum before being assigned,
        ' since NumericUpDown.Value throws on values outside that range.
        numIterations.Value = Math.Max(MIN_ITERATIONS, Math.Min(MAX_ITERATIONS, CLng(GetIterations())))
        lblWarning.Text = "More than " & ITERATIONS_TIME_WARNING & " iterations may take a long time to calculate."
        ' Sets the warning's visibility for the loaded value, after its text is in place.
        UpdateWarning()
    End Sub

    Private Sub UpdateWarning()
        lblWarning.Visible = numIterations.Value > ITERATIONS_TIME_WARNING
    End Sub

    Private Sub numIterations_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numIterations.ValueChanged
        UpdateWarning()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Kept as the decimal's string form: a value of 7000 is read back as "7000".
        SetIterations(CStr(numIterations.Value))
        DialogResult = DialogResult.OK
    End Sub

End Class
