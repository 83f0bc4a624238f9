Imports System.IO
Imports System.Web
Imports System.Web.Hosting
Imports Passwordstate
Imports Xunit

' Runs in the site's own application domain, so that the page runs as ASP.NET joins it
Public Class Host
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Fakes a request for the declined page, adding an optional raw Cookie header.
    ''' </summary>
    Private Class Request
        Inherits SimpleWorkerRequest

        Private ReadOnly Cookie As String

        Public Sub New(ByVal Query As String, ByVal Cookie As String, ByVal Output As TextWriter)
            MyBase.New("passwords_handshake_declined.aspx", Query, Output)
            Me.Cookie = Cookie
        End Sub

        ''' <summary>
        ''' When Cookie is Nothing, no cookie header is sent, so the page sees a fresh visitor.
        ''' </summary>
        Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
            If index = HeaderCookie Then Return Cookie
            Return MyBase.GetKnownRequestHeader(index)
        End Function

    End Class

    ''' <summary>
    ''' Runs one request through the ASP.NET pipeline and returns the text the page wrote. Calls
    ''' from the test domain cross over because Host derives from MarshalByRefObject.
    ''' </summary>
    Public Function Open(ByVal Query As String, ByVal Cookie As String) As String
        Dim Output As New StringWriter()
        HttpRuntime.ProcessRequest(New Request(Query, Cookie, Output))
        Return Output.ToString()
    End Function

    ''' <summary>
    ''' Builds a throwaway context only to reach the application state that every request in this
    ''' domain shares, so Entry reads and writes what pages see.
    ''' </summary>
    Private Function Application() As HttpApplicationState
        Return New HttpContext(New Request("", Nothing, TextWriter.Null)).Application
    End Function

    Public Property Entry(ByVal Name As String) As String
        Get
            Return Application()(Name)
        End Get
        Set(ByVal Value As String)
            Application()(Name) = Value
        End Set
    End Property

End Class

Public Class PageTests

    ''' <summary>
    ''' Shared, so the site starts once for all tests.
    ''' </summary>
    Private Shared ReadOnly Site As Host = StartSite()

    Private Shared Function StartSite() As Host
        Dim Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src"))
        ' Puts this assembly in the site's bin folder so the new domain can load Host.
        File.Copy(GetType(Host).Assembly.Location, Path.Combine(Root, "bin", "Tests.dll"), True)
        Dim Started As Host = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/", Root), Host)
        ' The first request starts the application before any test touches its state.
        Started.Open("", Nothing) ' starts the application
        Return Started
    End Function

    <Fact>
    Public Sub DeclinedPageShowsNoticeAndResetsTheRequest()
        ' Each test uses its own request ID, here 7, so entries never collide between tests.
        Site.Entry("7HR_Approver1Approved") = "True"
        Dim Page As String = Site.Open("HandshakeRequestID=7", Nothing)
        Assert.Contains(Common.ReturnCSSStyling(), Page)
        Assert.Contains("declined", Page)
        Assert.Equal("False", Site.Entry("7HR_Approver1Approved"))
    End Sub

    <Fact>
    Public Sub StaleSessionIsToldItExpiredAndChangesNothing()
        Site.Entry("8HR_Approver1Approved") = "True"
        ' The cookie is sent, but the session is new, so the expiry path ends the request before
        ' the entry is reset.
        Dim Page As String = Site.Open("HandshakeRequestID=8", "ASP.NET_SessionId=ABCDEF0123456789ABCDEF01")
        Assert.Contains("has expired", Page)
        Assert.Equal("True", Site.Entry("8HR_Approver1Approved"))
    End Sub

End Class
