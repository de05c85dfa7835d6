' Keeps a hidden form value across postbacks. Render has the page emit a hidden input named by
' ClientID, and LoadPostData copies the posted value into ViewState through Value. OnInit
' registers the control for postback data and adds a shared script.
Imports System.Web

Namespace WebUi.Controls

    Public Class HiddenField
        Inherits System.Web.UI.WebControls.WebControl
        Implements System.Web.UI.IPostBackDataHandler


        Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
            MyBase.OnInit(e)
            Me.Visible = True
            If Not Page Is Nothing Then
                ' The posted field is keyed by ClientID rather than UniqueID, so without this
                ' registration the page would not route it to LoadPostData.
                Page.RegisterRequiresPostBack(Me)
                ' Because the key is fixed, the page includes the script once however many of
                ' these controls it holds.
                Page.RegisterStartupScript("AddIdToHiddenInputs_Script", _
                    "<script language=""javascript"" src=""" & AppPath() & _
                        "PivotControls/AddIdToHiddenInputs.js""></script>")
            End If
        End Sub

        Private Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As System.Collections.Specialized.NameValueCollection) As Boolean _
             Implements System.Web.UI.IPostBackDataHandler.LoadPostData
            If Not postCollection(ClientID) Is Nothing Then
                Value = postCollection(ClientID)
            End If
            ' Returning False means the page never calls RaisePostDataChangedEvent.
            Return False ' Doesn't raise an event.
        End Function

        Public Property Value() As String
            Get
                ' Joining with "" turns a missing view state entry into an empty string.
                Return "" & ViewState("Value")
            End Get
            Set(ByVal Value As String)
                ViewState("Value") = Value
            End Set
        End Property

        Public Sub RaisePostDataChangedEvent() Implements System.Web.UI.IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
            If Not Page Is Nothing Then
                Page.RegisterHiddenField(ClientID, Value.ToString())
            End If
            If System.Web.HttpContext.Current Is Nothing Then 'Non-web environment (useful at design-time at least).
                writer.Write("[Hidden Field " & ID & "]")
            End If
        End Sub
    End Class

End Namespace
