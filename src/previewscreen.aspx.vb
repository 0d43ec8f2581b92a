' Builds and renders a preview page for a password reset portal as a fixed control tree: a doctype
' literal, a head, a body-opening literal, a form and a closing literal. The head and the form
' render through delegates that mix fixed markup, slices of a shared string resource and
' per-request values: two session entries give a background image name and a color stylesheet
' file, and a Mobile query value picks the logo size. The constructor fills the shared fields
' once, and FrameworkInitialize reads them for every instance. The head's render delegate finds
' its children by index, so their add order must match it.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class admin_passwordresetportal_systemsettings_previewscreen_aspx
        Inherits Global.admin_passwordresetportal_systemsettings_previewscreen

        ''' <summary>
        ''' Set only after both other shared fields are assigned, so a True value means they are
        ''' ready to use.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' The page's string resource; the render delegates write slices of it by offset and length
        ''' once SetStringResourcePointer has attached it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page and its code file, re-registered on every instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/passwordresetportal/systemsettings/previewscreen.aspx"
            ' Only the first construction reads the resource and builds the dependency list; later
            ' instances reuse the shared values.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' A VB bound of 1 gives two slots, one per dependency path.
                Dim dependencies(1) As String
                dependencies(0) = "~/admin/passwordresetportal/systemsettings/previewscreen.aspx"
                dependencies(1) = "~/admin/passwordresetportal/systemsettings/previewscreen.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' Runs on every construction, not only the first; ScriptTimeout is in seconds.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                ' False stops the framework from binding page event handlers by method name for
                ' this page.
                Return False
            End Get
        End Property

        <DebuggerNonUserCode>
        Private Function __BuildControl__control2() As LiteralControl
            Return New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html lang=""en"">" & vbCrLf)
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' HtmlMeta has no charset property, so the attribute is set through IAttributeAccessor
            ' and renders as charset="utf-8".
            DirectCast(meta, IAttributeAccessor).SetAttribute("charset", "utf-8")
            Return meta
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control4() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "description"
            meta.Content = "bootstrap material admin template"
            Return meta
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control5() As HtmlMeta
            Dim meta As New HtmlMeta()
            meta.Name = "viewport"
            meta.Content = "width=device-width, initial-scale=1.0, user-scalable=0, minimal-ui"
            Return meta
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control7() As LiteralControl
            Return New LiteralControl("Password Reset Portal Preview")
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control6() As HtmlTitle
            Dim title As New HtmlTitle()
            Dim titleText As LiteralControl = __BuildControl__control7()
            Dim parser As IParserAccessor = title
            ' Added as a parsed child, so the text renders between the title tags.
            parser.AddParsedSubObject(titleText)
            Return title
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control8() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "assets/css/global/iconstyle.css"
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control9() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "assets/css/global/bootstrap.min.css"
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control10() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            link.Href = "assets/css/global/style.css"
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control11() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "assets/css/login-page/form.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlHead1() As HtmlHead
            ' Also kept in Head1 so the rest of the page code can reach the head control.
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim charsetMeta As HtmlMeta = __BuildControl__control3()
            Dim descriptionMeta, viewportMeta As HtmlMeta
            Dim title As HtmlTitle
            Dim iconLink, bootstrapLink, styleLink, formLink As HtmlLink
            Dim parser As IParserAccessor = head
            ' Children go in at indices 0 to 7: charset, description, viewport, title, then the
            ' icon, bootstrap, style and form links. __RenderHead1 uses these indices, so adding
            ' or reordering children here shifts what it writes.
            parser.AddParsedSubObject(charsetMeta)
            descriptionMeta = __BuildControl__control4()
            parser.AddParsedSubObject(descriptionMeta)
            viewportMeta = __BuildControl__control5()
            parser.AddParsedSubObject(viewportMeta)
            title = __BuildControl__control6()
            parser.AddParsedSubObject(title)
            iconLink = __BuildControl__control8()
            parser.AddParsedSubObject(iconLink)
            bootstrapLink = __BuildControl__control9()
            parser.AddParsedSubObject(bootstrapLink)
            styleLink = __BuildControl__control10()
            parser.AddParsedSubObject(styleLink)
            formLink = __BuildControl__control11()
            parser.AddParsedSubObject(formLink)
            ' The delegate takes over rendering of the head's contents, so the children above are
            ' written only where __RenderHead1 places them.
            head.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderHead1))
            Return head
        End Function

        Private Sub __RenderHead1(__w As HtmlTextWriter, parameterContainer As Control)
            parameterContainer.Controls(0).RenderControl(__w)
            parameterContainer.Controls(1).RenderControl(__w)
            parameterContainer.Controls(2).RenderControl(__w)
            parameterContainer.Controls(3).RenderControl(__w)
            ' Writes 632 characters of the string resource from offset 0. The text written after
            ' the session value begins with a closing parenthesis and CSS declarations, so that
            ' value lands inside a style rule the resource slice opens.
            Me.WriteUTF8ResourceString(__w, 0, 632, True)
            ' Written as stored; when the session has no entry, Write receives Nothing and writes
            ' nothing.
            __w.Write(Session("ImageName"))
            __w.Write("); background-repeat: no-repeat; background-position: top center; opacity: 0.6;}" & vbCrLf & vbCrLf & "            .control-label{" & vbCrLf & "                 color:white;" & vbCrLf & "            }" & vbCrLf & "        </style>" & vbCrLf & vbCrLf & vbTab & vbTab & "<!-- Google Fonts -->" & vbCrLf & vbTab & vbTab & "<!-- Icon CSS -->" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(4).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<!-- Global plugin CSS -->" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(5).RenderControl(__w)
            __w.Write(vbCrLf & vbTab & vbTab & "<!--  Global Template CSS -->" & vbCrLf & vbTab & vbTab)
            parameterContainer.Controls(6).RenderControl(__w)
            __w.Write(vbCrLf & "        <link rel=""stylesheet"" href=""assets/css/colors/")
            ' Completes the href under assets/css/colors/, so the session value picks the color
            ' stylesheet that loads after the global template CSS.
            __w.Write(Session("CSSFile"))
            __w.Write(""" />" & vbCrLf & vbTab & vbTab & "<!-- Page CSS -->" & vbCrLf & vbTab & vbTab)
            ' Index 7 is the form.css link, so it comes after the session-chosen color stylesheet.
            parameterContainer.Controls(7).RenderControl(__w)
            ' The next slice starts at 632, where the first one ended, and runs 587 characters to
            ' offset 1219.
            Me.WriteUTF8ResourceString(__w, 632, 587, True)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control12() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & "<body class=""login-form page-login-image"">" & vbCrLf & "        ")
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlform1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            ' The form renders through __Renderform1 and has no child controls of its own.
            form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Renderform1))
            Return form
        End Function

        Private Sub __Renderform1(__w As HtmlTextWriter, parameterContainer As Control)
            __w.Write(vbCrLf & vbTab & vbTab & "<div class=""main-login-form"">" & vbCrLf & vbTab & vbTab & vbTab & "<div class=""content-login"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login-page"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""logo-title"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<!-- Template Logo -->" & vbCrLf & "                        ")
            ' Only the exact string "True" chooses the 90% width. A missing value or any other
            ' casing gets the fixed 395 by 75 pixel logo.
            If Request.QueryString("Mobile") = "True" Then
                __w.Write(vbCrLf & "                        <img alt=""logo"" src=""assets/images/logo.png"" style=""width: 90%;"">" & vbCrLf & "                        ")
            Else
                __w.Write(vbCrLf & "                        <img alt=""logo"" src=""assets/images/logo.png"" style=""width: 395px; height: 75px;"">" & vbCrLf & "                        ")
            End If
            ' Starts at 1219 (632 + 587), so the three resource slices join up in order across the
            ' head and the form.
            Me.WriteUTF8ResourceString(__w, 1219, 1049, True)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control13() As LiteralControl
            Return New LiteralControl(vbCrLf & vbTab & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(__ctrl As admin_passwordresetportal_systemsettings_previewscreen_aspx)
            ' Always encrypts view state for this page, whatever the application's default setting
            ' is.
            __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            ' Runs before any controls are created, so culture settings are in place while the
            ' tree is built.
            InitializeCulture()
            Dim doctypeLiteral As LiteralControl = __BuildControl__control2()
            Dim head As HtmlHead
            Dim bodyStartLiteral As LiteralControl
            Dim form As HtmlForm
            Dim bodyEndLiteral As LiteralControl
            Dim parser As IParserAccessor = __ctrl
            ' The add order here is the page's output order: doctype, head, body start, form, body
            ' end.
            parser.AddParsedSubObject(doctypeLiteral)
            head = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            bodyStartLiteral = __BuildControl__control12()
            parser.AddParsedSubObject(bodyStartLiteral)
            form = __BuildControlform1()
            parser.AddParsedSubObject(form)
            bodyEndLiteral = __BuildControl__control13()
            parser.AddParsedSubObject(bodyEndLiteral)
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Must come before the tree is built and rendered, because the render delegates read
            ' their slices through this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Switches on request validation, so collections such as QueryString are checked when
            ' they are read, including the Mobile lookup during rendering.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value the framework uses to identify this page type.
            Return 372158432
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
