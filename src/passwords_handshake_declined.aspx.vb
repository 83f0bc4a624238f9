Imports System.Web.UI
Imports Passwordstate

Partial Class passwords_handshake_declined
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Work is done only on the first GET; a postback of this page leaves the handshake state
        ' untouched.
        If Not Page.IsPostBack Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' Application state is shared by every session, so these keys are the request ID from
            ' the query string plus a suffix; the timer, online and approval flags for this
            ' declined request are reset to "False".
            Application(Request.QueryString("HandshakeRequestID") & "HR_TimerStarted") = "False"
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver1Online") = "False"
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver2Online") = "False"
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver1Approved") = "False"
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver2Approved") = "False"
            ' The approver user IDs are emptied too.
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver1UserID") = ""
            Application(Request.QueryString("HandshakeRequestID") & "HR_Approver2UserID") = ""

        End If

    End Sub

End Class
