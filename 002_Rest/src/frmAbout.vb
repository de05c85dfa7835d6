''' <summary>
''' About dialog that appends " V" and the product version to the name label on load, opens a web
''' link when the link label is clicked, and closes on the Close button.
''' </summary>
Public Class frmAbout

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text += " V" & RestApplication.ProductVersion
    End Sub

    Private Sub linklblRest_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklblRest.LinkClicked
        Utility.ShowZenvetixRESTLink()
    End Sub
End Class
