''' <summary>
''' Runs the preview page in process against a hand-built HttpContext and checks its HTML: the
''' session's background image and colour stylesheet, the logo size chosen by the Mobile query
''' value, and that the label and button sit inside the form. The shared constructor points Mono at
''' the application before any Page is built. Render attaches the given session only when the page
''' implements IRequiresSessionState, so the tests rely on that interface.
''' </summary>
Public Class PreviewScreenTests
    Shared Sub New()
        ' Mono's Page constructor reads the configuration of the application that these name.
        AppDomain.CurrentDomain.SetData(".appPath", AppDomain.CurrentDomain.BaseDirectory)
        AppDomain.CurrentDomain.SetData(".appVPath", "/")
    End Sub

    ''' <summary>Makes and runs the page as the host does, with this query string and session.</summary>
    Private Shared Function Render(query As String, session As SessionStateItemCollection) As String
        Dim output As New StringWriter()
        ' The third argument is the query string the page reads through Request.QueryString.
        Dim request As New HttpRequest("previewscreen.aspx", "http://localhost/admin/passwordresetportal/systemsettings/previewscreen.aspx?" & query, query)
        Dim context As New HttpContext(request, New HttpResponse(output))
        HttpContext.Current = context
        Dim page As New ASP.admin_passwordresetportal_systemsettings_previewscreen_aspx()
        ' As the host's session module does, the page gets a session only when it asks for one.
        If TypeOf page Is IRequiresSessionState Then
            SessionStateUtility.AddHttpSessionStateToContext(context, New HttpSessionStateContainer("test", session, Nothing, 20, True, HttpCookieMode.UseCookies, SessionStateMode.InProc, False))
        End If
        page.ProcessRequest(context)
        Return output.ToString()
    End Function

    <Fact>
    Public Sub RendersThePreviewWithTheSessionImageAndThemeForMobile()
        Dim session As New SessionStateItemCollection()
        session("ImageName") = "assets/images/background.jpg"
        session("CSSFile") = "blue.css"
        Dim html As String = Render("Mobile=True", session)
        Assert.Contains("url(assets/images/background.jpg); background-repeat", html)
        Assert.Contains("<link rel=""stylesheet"" href=""assets/css/colors/blue.css"" />", html)
        Assert.Contains("style=""width: 90%;""", html)
        Dim formStart As Integer = html.IndexOf("<form")
        Dim label As Integer = html.IndexOf("class=""control-label""")
        Dim button As Integer = html.IndexOf("<button")
        ' A missing label or button gives IndexOf -1, which falls outside the range and fails.
        Assert.InRange(label, formStart, button)
        Assert.InRange(button, label, html.IndexOf("</form>"))
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("Mobile=true")>
    Public Sub RendersTheDesktopLogoUnlessMobileIsExactlyTrueAndNothingForAbsentSessionKeys(query As String)
        ' Both cases get the desktop size, so only Mobile=True, with that casing, selects mobile.
        Dim html As String = Render(query, New SessionStateItemCollection())
        Assert.Contains("style=""width: 395px; height: 75px;""", html)
        Assert.DoesNotContain("width: 90%", html)
        ' Absent session keys render as empty strings inside the url() and href values.
        Assert.Contains("url(); background-repeat", html)
        Assert.Contains("href=""assets/css/colors/"" />", html)
    End Sub

    <Fact>
    Public Sub RejectsADangerousMobileValue()
        Dim thrown As Exception = Assert.ThrowsAny(Of Exception)(Function() Render("Mobile=%3Cscript%3E", New SessionStateItemCollection()))
        ' ProcessRequest may wrap the validation error, so the innermost exception is checked.
        Assert.IsType(Of HttpRequestValidationException)(thrown.GetBaseException())
    End Sub
End Class
