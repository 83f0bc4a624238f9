Imports System.Web

Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Writes a plain-text expiry notice and ends the response when ASP.NET has just created a
        ''' session but the request still sent a session cookie. Response.End stops the page, so
        ''' none of the caller's later work runs; the stale-session test relies on this to leave
        ''' application state unchanged.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal PagePath As String)

            Dim Context As HttpContext = HttpContext.Current

            ' A new session for a request that still carries a session cookie: the old session has timed out
            If Context.Session.IsNewSession AndAlso Context.Request.Cookies("ASP.NET_SessionId") IsNot Nothing Then
                Context.Response.ContentType = "text/plain"
                Context.Response.Write("Your session for " & PagePath & " has expired.")
                Context.Response.End()
            End If

        End Sub

        ''' <summary>
        ''' Returns one fixed style block. The tests look for this exact string in page output.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String

            Return "<style type=""text/css"">" & Environment.NewLine &
                "body { font-family: Arial; font-size: 13px; }" & Environment.NewLine &
                "#MainPanel { margin: 20px; border: 1px solid #ccc; }" & Environment.NewLine &
                "#RadButton1 { padding: 4px; background: #eee; }" & Environment.NewLine &
                "</style>"

        End Function

    End Class

End Namespace
