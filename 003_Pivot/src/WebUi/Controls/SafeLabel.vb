Imports System.Web.HttpUtility

Namespace WebUi.Controls

    ''' <summary>
    ''' Renders user input html encoded, with line breaks kept as html line breaks.
    ''' </summary>
    Public Class SafeLabel
        Inherits System.Web.UI.WebControls.Label

        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
            Dim Text As String = Me.Text()
            Try
                Me.Text = HtmlEncode(Me.Text)
                ' Done after encoding so the inserted tags stay markup; only CRLF pairs are
                ' converted, not a lone LF.
                Me.Text = Replace(Me.Text, vbCrLf, "<br>")
                MyBase.Render(writer)
            Finally
                ' Restores the raw text so a later Render does not encode it twice.
                Me.Text = Text
            End Try
        End Sub
    End Class

End Namespace
