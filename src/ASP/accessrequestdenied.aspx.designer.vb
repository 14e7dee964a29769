Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Telerik.Web.UI

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope>
    Public Class passwords_shared_accessrequestdenied_aspx
        Inherits Global.passwords_shared_accessrequestdenied

        Private Shared _initialized As Boolean
        Private Shared _fileDependencies As Object

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/passwords/shared/accessrequestdenied.aspx"
            If Not _initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/passwords/shared/accessrequestdenied.aspx"
                dependencies(1) = "~/passwords/shared/accessrequestdenied.aspx.vb"
                _fileDependencies = GetWrappedFileDependencies(dependencies)
                _initialized = True
            End If
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function BuildDocumentStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
            Return literal
        End Function

        Private Function BuildStylesheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        Private Function BuildScriptInclude() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function BuildTitle() As HtmlTitle
            Dim title As New HtmlTitle()
            Return title
        End Function

        Private Function BuildLitHead() As Literal
            Dim literal As New Literal()
            litHead = literal
            literal.ID = "litHead"
            Return literal
        End Function

        Private Function BuildHeadStyle() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<style type=""text/css"">" & vbCrLf &
                "    html,body,form " & vbCrLf &
                "    { " & vbCrLf &
                "    /* We need to change the autoflow here compare to stylesheet-7000.css as we are using a table to wrap all content so the Password Strength image will scroll with the page. " & vbCrLf &
                "        To ensure the image scrolls we need 'position: absolute' on the wrapping table */" & vbCrLf &
                "    overflow: auto; " & vbCrLf &
                "    padding: 0;" & vbCrLf &
                "    margin: 0;" & vbCrLf &
                "    height: 100%; " & vbCrLf &
                "} " & vbCrLf &
                "</style>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function BuildHeadScript() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<script type=""text/javascript"">" & vbCrLf & vbCrLf &
                "    $(document).ready(function(){" & vbCrLf &
                "        document.getElementById(""AccessDeniedNotes"").focus();" & vbCrLf &
                "    });" & vbCrLf & vbCrLf &
                "    function Close_Window() {" & vbCrLf &
                "            top.location.href = '/';" & vbCrLf &
                "    }" & vbCrLf &
                vbTab & vbCrLf &
                vbTab & "</script>" & vbCrLf & vbTab)
            Return literal
        End Function

        Private Function BuildRadCodeBlock1() As RadCodeBlock
            Dim codeBlock As New RadCodeBlock()
            RadCodeBlock1 = codeBlock
            codeBlock.ID = "RadCodeBlock1"
            Dim script As LiteralControl = BuildHeadScript()
            Dim parser As IParserAccessor = codeBlock
            parser.AddParsedSubObject(script)
            Return codeBlock
        End Function

        Private Function BuildHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim link As HtmlLink = BuildStylesheetLink()
            Dim scriptInclude As LiteralControl
            Dim title As HtmlTitle
            Dim headLiteral As Literal
            Dim style As LiteralControl
            Dim codeBlock As RadCodeBlock
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(link)
            scriptInclude = BuildScriptInclude()
            parser.AddParsedSubObject(scriptInclude)
            title = BuildTitle()
            parser.AddParsedSubObject(title)
            headLiteral = BuildLitHead()
            parser.AddParsedSubObject(headLiteral)
            style = BuildHeadStyle()
            parser.AddParsedSubObject(style)
            codeBlock = BuildRadCodeBlock1()
            parser.AddParsedSubObject(codeBlock)
            Return head
        End Function

        Private Function BuildBodyStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function BuildFormStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf)
            Return literal
        End Function

        Private Function BuildRadScriptManager1() As RadScriptManager
            Dim scriptManager As New RadScriptManager()
            RadScriptManager1 = scriptManager
            scriptManager.ID = "RadScriptManager1"
            scriptManager.AsyncPostBackTimeout = 3600
            Return scriptManager
        End Function

        Private Function BuildManagerSpacer() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    ")
            Return literal
        End Function

        Private Function BuildRadAjaxManager1() As RadAjaxManager
            Dim ajaxManager As New RadAjaxManager()
            RadAjaxManager1 = ajaxManager
            ajaxManager.ApplyStyleSheetSkin(Me)
            ajaxManager.ID = "RadAjaxManager1"
            DirectCast(ajaxManager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            Return ajaxManager
        End Function

        Private Function BuildOuterContainerStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "        ")
            Return literal
        End Function

        Private Function BuildPanelStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "        <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf &
                "     <div id=""paddingContainer"" class=""paddingContainer"">" & vbCrLf &
                "    <div class=""title"">")
            Return literal
        End Function

        Private Function BuildImage2() As Image
            Dim titleImage As New Image()
            Image2 = titleImage
            titleImage.ApplyStyleSheetSkin(Me)
            titleImage.ID = "Image2"
            titleImage.ImageUrl = "~/images/black-request-access-16.png"
            titleImage.ImageAlign = ImageAlign.Baseline
            Return titleImage
        End Function

        Private Function BuildInstructions() As LiteralControl
            Dim literal As New LiteralControl("&nbsp;Access Request Denied</div> " & vbCrLf &
                "    <div class=""line"" style=""width: 200px;""></div>  " & vbCrLf &
                "        <div style=""padding: 10px; padding-top: 20px;"">" & vbCrLf &
                "                Please specify a reason below as to why you are denying the access request. This <br />reason will be emailed to the user." & vbCrLf &
                "                <br /><br />" & vbCrLf &
                "                ")
            Return literal
        End Function

        Private Function BuildAccessDeniedNotes() As TextBox
            Dim notes As New TextBox()
            AccessDeniedNotes = notes
            notes.ApplyStyleSheetSkin(Me)
            notes.ID = "AccessDeniedNotes"
            notes.Width = New Unit(500.0, UnitType.Pixel)
            notes.Height = New Unit(120.0, UnitType.Pixel)
            notes.MaxLength = 8000
            notes.TextMode = TextBoxMode.MultiLine
            notes.Rows = 3
            notes.AutoPostBack = False
            notes.CausesValidation = False
            Return notes
        End Function

        Private Function BuildButtonContainerStart() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & vbTab & vbTab & "</div>          " & vbCrLf &
                "    <div style=""text-align: right; width: 517px; margin-top: 5px;"">" & vbCrLf &
                "        ")
            Return literal
        End Function

        Private Function BuildCloseButton() As LinkButton
            Dim button As New LinkButton()
            CloseButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "CloseButton"
            button.CssClass = "stLink2"
            button.Text = "Save"
            Return button
        End Function

        Private Function BuildPanelEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "    ")
            Return literal
        End Function

        Private Function BuildMainPanel() As RadAjaxPanel
            Dim panel As New RadAjaxPanel()
            MainPanel = panel
            panel.ApplyStyleSheetSkin(Me)
            panel.ID = "MainPanel"
            panel.CssClass = "mainPanel"
            Dim panelStart As LiteralControl = BuildPanelStart()
            Dim titleImage As Image
            Dim instructions As LiteralControl
            Dim notes As TextBox
            Dim buttonContainer As LiteralControl
            Dim button As LinkButton
            Dim panelEnd As LiteralControl
            Dim parser As IParserAccessor = panel
            parser.AddParsedSubObject(panelStart)
            titleImage = BuildImage2()
            parser.AddParsedSubObject(titleImage)
            instructions = BuildInstructions()
            parser.AddParsedSubObject(instructions)
            notes = BuildAccessDeniedNotes()
            parser.AddParsedSubObject(notes)
            buttonContainer = BuildButtonContainerStart()
            parser.AddParsedSubObject(buttonContainer)
            button = BuildCloseButton()
            parser.AddParsedSubObject(button)
            panelEnd = BuildPanelEnd()
            parser.AddParsedSubObject(panelEnd)
            Return panel
        End Function

        Private Function BuildFormEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "    </div>" & vbCrLf)
            Return literal
        End Function

        Private Function BuildForm1() As HtmlForm
            Dim form As New HtmlForm()
            form1 = form
            form.ID = "form1"
            Dim formStart As LiteralControl = BuildFormStart()
            Dim scriptManager As RadScriptManager
            Dim spacer As LiteralControl
            Dim ajaxManager As RadAjaxManager
            Dim outerStart As LiteralControl
            Dim panel As RadAjaxPanel
            Dim formEnd As LiteralControl
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(formStart)
            scriptManager = BuildRadScriptManager1()
            parser.AddParsedSubObject(scriptManager)
            spacer = BuildManagerSpacer()
            parser.AddParsedSubObject(spacer)
            ajaxManager = BuildRadAjaxManager1()
            parser.AddParsedSubObject(ajaxManager)
            outerStart = BuildOuterContainerStart()
            parser.AddParsedSubObject(outerStart)
            panel = BuildMainPanel()
            parser.AddParsedSubObject(panel)
            formEnd = BuildFormEnd()
            parser.AddParsedSubObject(formEnd)
            Return form
        End Function

        Private Function BuildDocumentEnd() As LiteralControl
            Dim literal As New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
            Return literal
        End Function

        Private Sub BuildControlTree(ByVal page As passwords_shared_accessrequestdenied_aspx)
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim documentStart As LiteralControl = BuildDocumentStart()
            Dim head As HtmlHead
            Dim bodyStart As LiteralControl
            Dim form As HtmlForm
            Dim documentEnd As LiteralControl
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(documentStart)
            head = BuildHead1()
            parser.AddParsedSubObject(head)
            bodyStart = BuildBodyStart()
            parser.AddParsedSubObject(bodyStart)
            form = BuildForm1()
            parser.AddParsedSubObject(form)
            documentEnd = BuildDocumentEnd()
            parser.AddParsedSubObject(documentEnd)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(_fileDependencies)
            Request.ValidateInput()
        End Sub

        Public Overrides Function GetTypeHashCode() As Integer
            Return -82665954
        End Function

        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
