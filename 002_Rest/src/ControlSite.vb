' A borderless 1×1 form kept off the taskbar. BeginHostControl adds a control and shows the form
' so the control is created, and EndHostControl hides the form again.
Option Strict On
Option Explicit On 
Public Class ControlSite

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

  Public Sub BeginHostControl(ByVal Control As Control)
    Me.Controls.Add(Control)
    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
    Me.Width = 1
    Me.Height = 1
    Me.ShowInTaskbar = False
    Me.Show()
  End Sub

  Public Sub EndHostControl()
    Me.Hide()
  End Sub

End Class
