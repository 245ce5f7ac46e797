Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Web.Hosting
Imports System.Web.SessionState
Imports Xunit

' Runs the page inside an ASP.NET host made over a copy of site/ (web.config and bin/), with this assembly in its bin/.
Public Class PageHost
    Inherits MarshalByRefObject

    ''' <summary>
    ''' Poses as a request to the handshake page: a GET when no form is given, otherwise a
    ''' urlencoded POST. It also records the status code that the runtime sends.
    ''' </summary>
    Private Class PageRequest
        Inherits SimpleWorkerRequest
        ''' <summary>
        ''' Stays Nothing for a GET. Every override below checks it to choose between GET and POST
        ''' behaviour.
        ''' </summary>
        Private ReadOnly _body As Byte()
        ''' <summary>
        ''' Last code passed to SendStatus. Fetch reads it after the runtime has processed the
        ''' request.
        ''' </summary>
        Public Status As Integer

        Public Sub New(query As String, form As String, output As TextWriter)
            MyBase.New("default.aspx", query, output)
            ' ASCII is enough because callers pass form text that is already percent-escaped, as
            ' the postback test does with Uri.EscapeDataString.
            If form IsNot Nothing Then _body = Text.Encoding.ASCII.GetBytes(form)
        End Sub

        Public Overrides Function GetUriPath() As String
            ' The fixed path overrides the "default.aspx" page given to the base constructor, so
            ' the runtime maps the request to passwords/handshake/default.aspx.
            Return "/passwords/handshake/default.aspx"
        End Function

        Public Overrides Function GetFilePath() As String
            Return GetUriPath()
        End Function

        Public Overrides Function GetHttpVerbName() As String
            Return If(_body Is Nothing, "GET", "POST")
        End Function

        Public Overrides Function GetKnownRequestHeader(index As Integer) As String
            ' Content-Type and Content-Length are reported only for a POST. They let the runtime
            ' parse the preloaded body as form fields.
            If _body Is Nothing Then Return MyBase.GetKnownRequestHeader(index)
            If index = HeaderContentType Then Return "application/x-www-form-urlencoded"
            If index = HeaderContentLength Then Return _body.Length.ToString()
            Return MyBase.GetKnownRequestHeader(index)
        End Function

        ''' <summary>
        ''' Hands over the whole body at once as the preloaded entity body.
        ''' </summary>
        Public Overrides Function GetPreloadedEntityBody() As Byte()
            Return _body
        End Function

        Public Overrides Sub SendStatus(statusCode As Integer, statusDescription As String)
            ' Keeps the code before passing it on, so a 500 from a failed postback can be
            ' asserted.
            Status = statusCode
            MyBase.SendStatus(statusCode, statusDescription)
        End Sub
    End Class

    ' A request through the host's pipeline: the web.config mapping picks the handler, the session module serves it.
    Public Function Fetch(query As String, form As String, ByRef status As Integer) As String
        Dim output As New StringWriter()
        Dim request As New PageRequest(query, form, output)
        HttpRuntime.ProcessRequest(request)
        ' Status and output are read from the request and writer as they stand once ProcessRequest
        ' returns.
        status = request.Status
        Return output.ToString()
    End Function

    ' The page with the session and application values that the site's login and request pages set.
    Public Function RenderAs(requestID As String, approver1UserID As String, userID As String, passiveNode As Boolean) As String
        Dim output As New StringWriter()
        ' The request ID travels in the query string, as it does for Fetch, but this context never
        ' enters the pipeline.
        Dim context As New HttpContext(New HttpRequest("", "http://127.0.0.1/passwords/handshake/default.aspx", "HandshakeRequestID=" & requestID), New HttpResponse(output))
        Dim items As New SessionStateItemCollection()
        items("UserID") = userID
        items("PassiveNode") = passiveNode
        ' No session module runs on this path, so the session is built by hand from the UserID and
        ' PassiveNode items.
        SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer("test", items, Nothing, 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
        ' Key and value both start with the request ID. For requestID "7" and approver "42", the
        ' key "7HR_Approver1UserID" holds "742".
        context.Application(requestID & "HR_Approver1UserID") = requestID & approver1UserID
        ' Page code that reads HttpContext.Current sees this hand-built context.
        HttpContext.Current = context
        ' Creates the compiled page class directly, skipping the web.config handler mapping that
        ' Fetch relies on.
        Call New ASP.passwords_handshake_default_aspx().ProcessRequest(context)
        Return output.ToString()
    End Function

    Public Shared Function Create() As PageHost
        ' A fresh folder per host keeps separate test runs from sharing copied files.
        Dim site As String = Path.Combine(Path.GetTempPath(), "handshake-" & Guid.NewGuid().ToString("N"))
        Dim built As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "site")
        Directory.CreateDirectory(Path.Combine(site, "bin"))
        File.Copy(Path.Combine(built, "web.config"), Path.Combine(site, "web.config"))
        For Each dll As String In Directory.GetFiles(Path.Combine(built, "bin"), "*.dll")
            File.Copy(dll, Path.Combine(site, "bin", Path.GetFileName(dll)))
        Next
        ' The test assembly is copied in because the host's domain must load PageHost from its own
        ' bin/.
        File.Copy(GetType(PageHost).Assembly.Location, Path.Combine(site, "bin", "Tests.dll"))
        ' The result is a proxy, since PageHost is a MarshalByRefObject; Fetch and RenderAs run
        ' inside the host's domain.
        Return CType(ApplicationHost.CreateApplicationHost(GetType(PageHost), "/", site), PageHost)
    End Function
End Class

Public Class PageTests
    ''' <summary>
    ''' Shared, so a single host and its temp site serve every test in the class.
    ''' </summary>
    Private Shared ReadOnly Host As PageHost = PageHost.Create()
    Private Const Request7 As String = "HandshakeRequestID=7"

    <Fact>
    Public Sub OpensTheRequestWithItsStatusFrameAndButtons()
        Dim status As Integer
        Dim html As String = Host.Fetch(Request7, Nothing, status)
        Assert.Equal(200, status)
        Assert.Contains(">Handshake Access Request</div>", html)
        Assert.Contains("src=""/passwords/handshake/inlinestatus.aspx?handshakerequestid=7""", html)
        Assert.Contains("<input type=""submit"" name=""StartTimerButton"" value=""Start Timer"" disabled=""disabled"" id=""StartTimerButton"" />", html)
        Assert.Contains("<input type=""submit"" name=""PostponeButton"" value=""Postpone Approval"" id=""PostponeButton"" />", html)
        Assert.Contains("<input type=""submit"" name=""ApproveButton"" value=""Approve"" disabled=""disabled"" id=""ApproveButton"" />", html)
        Assert.Contains("<input type=""submit"" name=""DeclineButton"" value=""Decline"" id=""DeclineButton"" />", html)
        Assert.DoesNotContain("Hidden_", html)
        ' The query breaks out of the attribute with an escaped quote. The test checks that the
        ' page HTML-encodes it inside the iframe src.
        html = Host.Fetch("HandshakeRequestID=7%22%20title=%22x", Nothing, status)
        Assert.Contains("handshakerequestid=7&quot; title=&quot;x""", html)
    End Sub

    <Fact>
    Public Sub StartTimerIsEnabledOnlyForApprover1OnAnActiveNode()
        Const Line As String = "StartTimerButton.set_enabled(true);"
        ' Only user 42 matching approver 42 on an active node enables the button. User 43, or a
        ' passive node, does not.
        Assert.Contains(Line, Host.RenderAs("7", "42", "42", False))
        Assert.DoesNotContain(Line, Host.RenderAs("7", "42", "43", False))
        Assert.DoesNotContain(Line, Host.RenderAs("7", "42", "42", True))
    End Sub

    <Fact>
    Public Sub PostponePostsBackWithTheViewState()
        Dim status As Integer
        Dim page As String = Host.Fetch(Request7, Nothing, status)
        Dim form As String = "PostponeButton=" & Uri.EscapeDataString("Postpone Approval")
        ' Gathers the hidden "__" fields, such as the view state, HTML-decoding and then
        ' URL-escaping each value so the postback carries them unchanged.
        For Each field As Match In Regex.Matches(page, "name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form &= "&" & field.Groups(1).Value & "=" & Uri.EscapeDataString(HttpUtility.HtmlDecode(field.Groups(2).Value))
        Next
        Dim html As String = Host.Fetch(Request7, form, status)
        Assert.Equal(200, status)
        Assert.Contains(">Handshake Access Request</div>", html)
        Assert.Contains("<div id=""ButtonPanel""", html)
        ' Altering the view state must make the postback fail with status 500.
        Host.Fetch(Request7, form.Replace("__VIEWSTATE=", "__VIEWSTATE=x"), status)
        Assert.Equal(500, status)
    End Sub
End Class
