' Builds the logon page's whole control tree in code: the doctype and html opening, a head with
' stylesheet, script includes, inline CSS and client script, and a form holding the AJAX managers,
' a disabled timer and a panel with username and passcode boxes and a logon link.
' FrameworkInitialize calls BuildControlTree, which appends each piece through IParserAccessor, so
' the order of AddParsedSubObject calls is the order of the rendered HTML. Each Build method that
' creates a named control also stores it in the matching field of the inherited class, which is
' how the code-behind reaches LogonButton, StatusLabel and ScreenOptions. Literal fragments open
' HTML tags that later literals close, so their markup must stay balanced across methods.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page class for the app-relative path set in the constructor; it inherits the code-behind
    ''' class, fills that class's control fields, and implements IRequiresSessionState so the
    ''' code-behind's Session reads and writes work.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class passwords_auth_safenet_aspx
        Inherits Global.passwords_auth_safenet
        Implements System.Web.SessionState.IRequiresSessionState

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/passwords/auth/safenet.aspx"
            ' Server.ScriptTimeout is measured in seconds and applies to requests served by this
            ' page instance.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False stops the framework from wiring handlers such as Page_Load by name, so
        ''' the code-behind attaches its load handler with Handles Me.Load instead.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Starts the output with two line breaks and an XHTML Transitional doctype; this literal
        ''' must stay the first child added to the page.
        ''' </summary>
        Private Function BuildDocTypeLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf & vbCrLf &
                "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf &
                vbCrLf)
        End Function

        Private Function BuildHtmlOpenLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf & vbCrLf &
                "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
        End Function

        ''' <summary>
        ''' The "~" in Href is resolved to an application-relative URL when the link renders; rel
        ''' and type are written as raw attributes.
        ''' </summary>
        Private Function BuildStyleSheetLink() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "~/App_Themes/stylesheet-8000.css"
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' jQuery is included here, ahead of RadCodeBlock1's script and the startup scripts
        ''' registered by the code-behind, because those scripts call $("#LoadingImage").
        ''' </summary>
        Private Function BuildScriptIncludesLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/jquery-1.9.1.min.js""></script>" & vbCrLf &
                "<script type=""text/javascript"" src=""/App_JScript/cs_library-8397.min.js""></script>" & vbCrLf &
                "    ")
        End Function

        ''' <summary>
        ''' An empty HtmlTitle, so the head still renders a title element that can be set later.
        ''' </summary>
        Private Function BuildPageTitle() As HtmlTitle
            Return New HtmlTitle()
        End Function

        ''' <summary>
        ''' The literal is stored in the inherited litHead field, giving the page class a handle for
        ''' writing extra markup into the head.
        ''' </summary>
        Private Function BuildLitHead() As Literal
            Dim headLiteral As New Literal()
            litHead = headLiteral
            headLiteral.ID = "litHead"
            Return headLiteral
        End Function

        ''' <summary>
        ''' html, body and form take full height with overflow hidden, so the page never scrolls.
        ''' For #centered, top and left at 50% with margins of -210px and -260px: -260 is half of
        ''' the 520px width, so the box is horizontally centred, while -210 is 60px more than half
        ''' of the 300px height, so the box sits 60px above the vertical centre.
        ''' </summary>
        Private Function BuildStyleLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "    <style type=""text/css"">" & vbCrLf &
                "    html, body, form" & vbCrLf &
                "    {" & vbCrLf &
                "        height: 100%;" & vbCrLf &
                "        margin: 0;" & vbCrLf &
                "        padding: 0;" & vbCrLf &
                "        overflow: hidden;" & vbCrLf &
                "    }" & vbCrLf &
                "    " & vbCrLf &
                "    #centered" & vbCrLf &
                "    {" & vbCrLf &
                "        width: 520px;" & vbCrLf &
                "        height: 300px;" & vbCrLf &
                "        position: absolute;" & vbCrLf &
                "        top: 50%;" & vbCrLf &
                "        left: 50%;" & vbCrLf &
                "        margin: -210px auto auto -260px; /* text-align: center; */" & vbCrLf &
                "    }" & vbCrLf &
                "   " & vbCrLf &
                "</style>" & vbCrLf)
        End Function

        ''' <summary>
        ''' pageLoad is run by the ASP.NET AJAX client after each full or partial load and calls the
        ''' shell frame's HideLoadingPanel only if find reports a top-level frame with that name and
        ''' the function exists. clickLogonButton assigns the LinkButton's href, which is a
        ''' javascript: postback URL, to window.location, so it performs the same postback as a
        ''' click. The "#LoadingImage" selector matches the plain img written in
        ''' BuildLoadingImageLiteral.
        ''' </summary>
        Private Function BuildClientScriptLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "<script type=""text/javascript"" language=""javascript"">" & vbCrLf &
                vbCrLf &
                "    function pageLoad() {" & vbCrLf &
                "        //Hide the loading panel" & vbCrLf &
                "        if (find('shell_frame'))" & vbCrLf &
                "            if (typeof top.frames['shell_frame'].HideLoadingPanel == 'function')" & vbCrLf &
                "                top.frames['shell_frame'].HideLoadingPanel();" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function find(what) {" & vbCrLf &
                "        for (var i = 0; i < top.frames.length; i++) {" & vbCrLf &
                "            if (top.frames[i].name == what)" & vbCrLf &
                "                return true;" & vbCrLf &
                "        }" & vbCrLf &
                "        return false;" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function clickLogonButton() {" & vbCrLf &
                "        showLoadingImage();" & vbCrLf &
                "        window.location.href = document.getElementById('LogonButton').href; //.click() doesn't work in Firefox and Chrome, so had to replace with this" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                vbCrLf &
                "    function showLoadingImage() {" & vbCrLf &
                "        $(""#LoadingImage"").show();" & vbCrLf &
                "    }" & vbCrLf &
                vbCrLf &
                "    function hideLoadingImage() {" & vbCrLf &
                "        $(""#LoadingImage"").hide();" & vbCrLf &
                "    }" & vbCrLf &
                "</script>" & vbCrLf)
        End Function

        ''' <summary>
        ''' Wraps the client script literal in a RadCodeBlock, stored in the inherited RadCodeBlock1
        ''' field, so it sits inside the head as one child.
        ''' </summary>
        Private Function BuildRadCodeBlock1() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock1 = codeBlock
            codeBlock.ID = "RadCodeBlock1"
            Dim parser As IParserAccessor = codeBlock
            parser.AddParsedSubObject(BuildClientScriptLiteral())
            Return codeBlock
        End Function

        ''' <summary>
        ''' Head children are added in render order: stylesheet, script includes, title, litHead,
        ''' inline styles, then client script, so the includes load before the inline script that
        ''' uses them.
        ''' </summary>
        Private Function BuildHead1() As HtmlHead
            Dim head As New HtmlHead("head")
            Head1 = head
            head.ID = "Head1"
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(BuildStyleSheetLink())
            parser.AddParsedSubObject(BuildScriptIncludesLiteral())
            parser.AddParsedSubObject(BuildPageTitle())
            parser.AddParsedSubObject(BuildLitHead())
            parser.AddParsedSubObject(BuildStyleLiteral())
            parser.AddParsedSubObject(BuildRadCodeBlock1())
            Return head
        End Function

        ''' <summary>
        ''' Timeout values are in seconds, so 3600 allows partial postbacks up to an hour. This
        ''' manager must be added to the form before Timer1, because a Timer needs a script manager
        ''' already on the page.
        ''' </summary>
        Private Function BuildRadScriptManager1() As Telerik.Web.UI.RadScriptManager
            Dim manager As New Telerik.Web.UI.RadScriptManager()
            RadScriptManager1 = manager
            manager.ID = "RadScriptManager1"
            manager.AsyncPostBackTimeout = 3600
            Return manager
        End Function

        ''' <summary>
        ''' Interval is in milliseconds, so an enabled timer ticks once a second. It starts
        ''' disabled, so it causes no postbacks until server code sets Enabled.
        ''' </summary>
        Private Function BuildTimer1() As System.Web.UI.Timer
            Dim pageTimer As New System.Web.UI.Timer()
            Timer1 = pageTimer
            pageTimer.ID = "Timer1"
            pageTimer.Interval = 1000
            pageTimer.Enabled = False
            Return pageTimer
        End Function

        ''' <summary>
        ''' Shared helper that wraps a control ID as an AJAX update target; the ID string must match
        ''' a control's ID exactly.
        ''' </summary>
        Private Function BuildUpdatedControl(ByVal controlID As String) As Telerik.Web.UI.AjaxUpdatedControl
            Dim updated As New Telerik.Web.UI.AjaxUpdatedControl()
            updated.ControlID = controlID
            Return updated
        End Function

        ''' <summary>
        ''' A Timer1 tick refreshes only StatusLabel, which lets status text change without
        ''' redrawing the panel.
        ''' </summary>
        Private Function BuildTimerAjaxSetting() As Telerik.Web.UI.AjaxSetting
            Dim setting As New Telerik.Web.UI.AjaxSetting()
            setting.AjaxControlID = "Timer1"
            setting.UpdatedControls.Add(BuildUpdatedControl("StatusLabel"))
            Return setting
        End Function

        ''' <summary>
        ''' A logon postback refreshes StatusLabel and the LoadingImage region, so the status text
        ''' and spinner state reach the browser without a full page reload.
        ''' </summary>
        Private Function BuildLogonButtonAjaxSetting() As Telerik.Web.UI.AjaxSetting
            Dim setting As New Telerik.Web.UI.AjaxSetting()
            setting.AjaxControlID = "LogonButton"
            setting.UpdatedControls.Add(BuildUpdatedControl("StatusLabel"))
            setting.UpdatedControls.Add(BuildUpdatedControl("LoadingImage"))
            Return setting
        End Function

        ''' <summary>
        ''' AJAX settings refer to controls only by ID strings ("Timer1", "LogonButton",
        ''' "StatusLabel"), so renaming any of those IDs means updating these settings too. The skin
        ''' is applied before ID and settings are set.
        ''' </summary>
        Private Function BuildRadAjaxManager1() As Telerik.Web.UI.RadAjaxManager
            Dim manager As New Telerik.Web.UI.RadAjaxManager()
            RadAjaxManager1 = manager
            manager.ApplyStyleSheetSkin(Me)
            manager.ID = "RadAjaxManager1"
            DirectCast(manager, IAttributeAccessor).SetAttribute("AsyncPostBackTimeout", "3600")
            manager.AjaxSettings.Add(BuildTimerAjaxSetting())
            manager.AjaxSettings.Add(BuildLogonButtonAjaxSetting())
            Return manager
        End Function

        ''' <summary>
        ''' Opens the decorative corner spans, three nested divs and two nested tables that end in
        ''' an open title div. The tags opened here are closed step by step by the header,
        ''' loading-image and bottom literals.
        ''' </summary>
        Private Function BuildPanelTopLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "        <span class=""corner_tr""></span><span class=""corner_tl""></span><span class=""corner_br"">" & vbCrLf &
                "        </span><span class=""corner_bl""></span><span class=""knob"" style=""left: 20px; display: none;"">" & vbCrLf &
                "        </span>" & vbCrLf &
                "        <div class=""bd"">" & vbCrLf &
                "            <div class=""colmask blogstyle"" style=""padding: 5px; padding-left: 15px;"">" & vbCrLf &
                "                <div style=""margin-top: 5px; margin-left: 20px;"">" & vbCrLf &
                "                    <table style=""width: 450px;"">" & vbCrLf &
                "                        <tr>" & vbCrLf &
                "                            <td>" & vbCrLf &
                "                                <table style=""width: 450px;"">" & vbCrLf &
                "                                <tr>" & vbCrLf &
                "                                    <td style=""text-align: right; vertical-align: top;"">" & vbCrLf &
                "                                        <div style=""float: right;"" class=""title"">" & vbCrLf &
                "                                        ")
        End Function

        ''' <summary>
        ''' Logo image with an empty alt and no border, kept in the inherited Logo field.
        ''' </summary>
        Private Function BuildLogo() As HtmlImage
            Dim logoImage As New HtmlImage()
            Logo = logoImage
            logoImage.ID = "Logo"
            logoImage.Src = "/images/logos/dialog_logo.png"
            logoImage.Alt = ""
            logoImage.Border = 0
            Return logoImage
        End Function

        ''' <summary>
        ''' Closes the title div and cell opened in BuildPanelTopLiteral, then opens the 15px-high
        ''' row that holds RadCodeBlock3.
        ''' </summary>
        Private Function BuildHeaderTextLiteral() As LiteralControl
            Return New LiteralControl(
                "<br />" & vbCrLf &
                "                                        SafeNet Two-Factor Authentication</div>" & vbCrLf &
                "                                    </td>" & vbCrLf &
                "                                </tr>" & vbCrLf &
                "                                <tr>" & vbCrLf &
                "                                    <td valign=""top"" style=""height: 15px;"">" & vbCrLf &
                "                                       ")
        End Function

        ''' <summary>
        ''' Sets no image URL, so the title image shows nothing until server code assigns one.
        ''' </summary>
        Private Function BuildTitleImage() As WebControls.Image
            Dim titleImg As New WebControls.Image()
            TitleImage = titleImg
            titleImg.ApplyStyleSheetSkin(Me)
            titleImg.ID = "TitleImage"
            titleImg.ImageAlign = ImageAlign.Baseline
            Return titleImg
        End Function

        Private Function BuildTitleLabel() As Label
            Dim titleLbl As New Label()
            TitleLabel = titleLbl
            titleLbl.ApplyStyleSheetSkin(Me)
            titleLbl.ID = "TitleLabel"
            Return titleLbl
        End Function

        ''' <summary>
        ''' Groups the title image, a two-space gap and the title label inside one "title" div, so
        ''' the image and text line up on the baseline.
        ''' </summary>
        Private Function BuildRadCodeBlock3() As Telerik.Web.UI.RadCodeBlock
            Dim codeBlock As New Telerik.Web.UI.RadCodeBlock()
            RadCodeBlock3 = codeBlock
            codeBlock.ID = "RadCodeBlock3"
            Dim parser As IParserAccessor = codeBlock
            parser.AddParsedSubObject(New LiteralControl(
                vbCrLf &
                "                                                <div class=""title"">" & vbCrLf &
                "                                                    "))
            parser.AddParsedSubObject(BuildTitleImage())
            parser.AddParsedSubObject(New LiteralControl("&nbsp;&nbsp;"))
            parser.AddParsedSubObject(BuildTitleLabel())
            parser.AddParsedSubObject(New LiteralControl(
                "</div>" & vbCrLf &
                "                                            "))
            Return codeBlock
        End Function

        ''' <summary>
        ''' Draws the dotted divider and opens the left-aligned div that holds the description and
        ''' the form table; BuildLoadingImageLiteral closes it.
        ''' </summary>
        Private Function BuildDividerLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "                                        <div class=""horizontal_dotted_line"" style=""width: 400px;""></div>" & vbCrLf &
                "                                        <div style=""text-align: left; padding-top: 5px; padding-left: 0px;"">" & vbCrLf &
                "                                            ")
        End Function

        Private Function BuildDescriptionLabel() As Label
            Dim descriptionLbl As New Label()
            DescriptionLabel = descriptionLbl
            descriptionLbl.ApplyStyleSheetSkin(Me)
            descriptionLbl.ID = "DescriptionLabel"
            Return descriptionLbl
        End Function

        ''' <summary>
        ''' Three line breaks of spacing, then opens the two-column table whose first row holds the
        ''' Username caption; the next literal closes that row.
        ''' </summary>
        Private Function BuildUsernameRowLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "                                            <br />" & vbCrLf &
                "                                            <br />" & vbCrLf &
                "                                            <br />" & vbCrLf &
                "                                            <table cellpadding=""0"" cellspacing=""0"">" & vbCrLf &
                "                                                <tr>" & vbCrLf &
                "                                                <td style=""width: 75px; height: 30px;"">" & vbCrLf &
                "                                                    <strong>Username</strong>&nbsp;:&nbsp;" & vbCrLf &
                "                                                </td>" & vbCrLf &
                "                                                <td>" & vbCrLf &
                "                                                    ")
        End Function

        ''' <summary>
        ''' Both text boxes are 260px wide, so the input columns line up.
        ''' </summary>
        Private Function BuildUsername() As TextBox
            Dim usernameBox As New TextBox()
            Username = usernameBox
            usernameBox.ApplyStyleSheetSkin(Me)
            usernameBox.ID = "Username"
            usernameBox.Width = New Unit(260.0, UnitType.Pixel)
            usernameBox.TextMode = TextBoxMode.SingleLine
            Return usernameBox
        End Function

        ''' <summary>
        ''' Closes the username cell and row, then opens the passcode row, leaving its input cell
        ''' open for the passcode box, logon link and spinner.
        ''' </summary>
        Private Function BuildPasscodeRowLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "                                                </td>" & vbCrLf &
                "                                            </tr>" & vbCrLf &
                "                                            <tr>" & vbCrLf &
                "                                                <td style=""height: 30px;""><strong>Passcode : </strong></td>" & vbCrLf &
                "                                                <td>")
        End Function

        ''' <summary>
        ''' Password mode keeps the typed passcode from being sent back into the box after a
        ''' postback.
        ''' </summary>
        Private Function BuildPasscode() As TextBox
            Dim passcodeBox As New TextBox()
            Passcode = passcodeBox
            passcodeBox.ApplyStyleSheetSkin(Me)
            passcodeBox.ID = "Passcode"
            passcodeBox.Width = New Unit(260.0, UnitType.Pixel)
            passcodeBox.TextMode = TextBoxMode.Password
            ' Autocomplete is turned off both through the typed property and as a raw attribute.
            passcodeBox.AutoCompleteType = AutoCompleteType.Disabled
            DirectCast(passcodeBox, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' Key code 13 is Enter: it runs clickLogonButton to post back through the logon link
            ' and returns false, which stops the browser's own form submit.
            DirectCast(passcodeBox, IAttributeAccessor).SetAttribute("onkeydown", "if (event.keyCode == 13) { clickLogonButton(); return false; }")
            Return passcodeBox
        End Function

        ''' <summary>
        ''' OnClientClick shows the spinner before the link's postback runs. clickLogonButton reads
        ''' this link's href, so the link must keep the ID "LogonButton".
        ''' </summary>
        Private Function BuildLogonButton() As LinkButton
            Dim logonLink As New LinkButton()
            LogonButton = logonLink
            logonLink.ApplyStyleSheetSkin(Me)
            logonLink.ID = "LogonButton"
            logonLink.CssClass = "stLink2"
            logonLink.Text = "Logon"
            logonLink.OnClientClick = "showLoadingImage();"
            DirectCast(logonLink, IAttributeAccessor).SetAttribute("style", "margin-top: 0px;")
            Return logonLink
        End Function

        ''' <summary>
        ''' The spinner is a plain img, hidden by inline style, that the client and startup scripts
        ''' show and hide by its id. The literal then closes the form table, the left-aligned div
        ''' and the outer cell, and opens the centred cell that holds StatusLabel.
        ''' </summary>
        Private Function BuildLoadingImageLiteral() As LiteralControl
            Return New LiteralControl(
                "&nbsp;" & vbCrLf &
                "                                                <img id=""LoadingImage"" src=""/images/loading2.gif"" style=""display: none;"" /></td>" & vbCrLf &
                "                                            </tr>" & vbCrLf &
                "                                            </table>" & vbCrLf &
                "                                            <br />" & vbCrLf &
                "                                        </div>" & vbCrLf &
                "                                    </td>" & vbCrLf &
                "                                </tr>" & vbCrLf &
                "                                <tr>" & vbCrLf &
                "                                    <td valign=""top"" style=""text-align: center; padding-top: 15px;"">" & vbCrLf &
                "                                        ")
        End Function

        ''' <summary>
        ''' Text is cleared first, and the parsed literal child then becomes the label's initial
        ''' text, so the label starts as "Status: Awaiting Login" until ShowError or
        ''' ShowSuccessMessage replaces it.
        ''' </summary>
        Private Function BuildStatusLabel() As Label
            Dim statusLbl As New Label()
            StatusLabel = statusLbl
            statusLbl.ApplyStyleSheetSkin(Me)
            statusLbl.ID = "StatusLabel"
            statusLbl.Visible = True
            statusLbl.Text = ""
            statusLbl.Height = New Unit(15.0, UnitType.Pixel)
            Dim parser As IParserAccessor = statusLbl
            parser.AddParsedSubObject(New LiteralControl("Status: Awaiting Login"))
            Return statusLbl
        End Function

        ''' <summary>
        ''' Closes the status cell and every tag still open from BuildPanelTopLiteral, ending the
        ''' panel markup inside ScreenOptions.
        ''' </summary>
        Private Function BuildPanelBottomLiteral() As LiteralControl
            Return New LiteralControl(
                vbCrLf &
                "                                    </td>" & vbCrLf &
                "                                </tr>" & vbCrLf &
                "                                </table>" & vbCrLf &
                "                        </td>" & vbCrLf &
                "                    </tr>" & vbCrLf &
                "                    </table>" & vbCrLf &
                "                </div>" & vbCrLf &
                "            </div>" & vbCrLf &
                "        </div>" & vbCrLf &
                "    ")
        End Function

        ''' <summary>
        ''' The style must contain the exact text "display: block", because on postback the
        ''' code-behind hides the panel by swapping that substring for "display: none"; if the
        ''' spacing changes, the swap finds nothing and the panel stays visible.
        ''' </summary>
        Private Function BuildScreenOptions() As HtmlGenericControl
            Dim optionsDiv As New HtmlGenericControl("div")
            ScreenOptions = optionsDiv
            optionsDiv.ID = "ScreenOptions"
            DirectCast(optionsDiv, IAttributeAccessor).SetAttribute("style", "margin-left: 20px; display: block; width: 500px; height: 320px;")
            Dim parser As IParserAccessor = optionsDiv
            parser.AddParsedSubObject(BuildPanelTopLiteral())
            ' Children go in page order: logo, header, title block, divider, description, username
            ' row, passcode row, logon link, spinner, status label, closing markup.
            parser.AddParsedSubObject(BuildLogo())
            parser.AddParsedSubObject(BuildHeaderTextLiteral())
            parser.AddParsedSubObject(BuildRadCodeBlock3())
            parser.AddParsedSubObject(BuildDividerLiteral())
            parser.AddParsedSubObject(BuildDescriptionLabel())
            parser.AddParsedSubObject(BuildUsernameRowLiteral())
            parser.AddParsedSubObject(BuildUsername())
            parser.AddParsedSubObject(BuildPasscodeRowLiteral())
            parser.AddParsedSubObject(BuildPasscode())
            parser.AddParsedSubObject(New LiteralControl(
                "&nbsp;&nbsp; " & vbCrLf &
                "                                                "))
            parser.AddParsedSubObject(BuildLogonButton())
            parser.AddParsedSubObject(BuildLoadingImageLiteral())
            parser.AddParsedSubObject(BuildStatusLabel())
            parser.AddParsedSubObject(BuildPanelBottomLiteral())
            Return optionsDiv
        End Function

        ''' <summary>
        ''' The script manager comes first in the form, followed by the timer, the AJAX manager and
        ''' then the panel, so every AJAX control finds its manager already present.
        ''' </summary>
        Private Function BuildForm1() As HtmlForm
            Dim pageForm As New HtmlForm()
            form1 = pageForm
            pageForm.ID = "form1"
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildRadScriptManager1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            parser.AddParsedSubObject(BuildTimer1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "       "))
            parser.AddParsedSubObject(BuildRadAjaxManager1())
            parser.AddParsedSubObject(New LiteralControl(
                vbCrLf &
                "    <br />" & vbCrLf &
                "    <br />" & vbCrLf &
                "        "))
            parser.AddParsedSubObject(BuildScreenOptions())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return pageForm
        End Function

        ''' <summary>
        ''' View-state encryption is set and the culture is initialised before any control is added,
        ''' so controls are created under the request's culture. The root children follow the
        ''' document order: doctype, html, head, body, form, closing tags.
        ''' </summary>
        Private Sub BuildControlTree(ByVal page As passwords_auth_safenet_aspx)
            page.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Always
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(BuildDocTypeLiteral())
            parser.AddParsedSubObject(BuildHtmlOpenLiteral())
            parser.AddParsedSubObject(BuildHead1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            parser.AddParsedSubObject(BuildForm1())
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        ''' <summary>
        ''' The base initialisation runs first; building the tree here gives the page its controls
        ''' before Init and Load, so Page_Load in the code-behind can use the control fields.
        ''' </summary>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
        End Sub

        ''' <summary>
        ''' Returns a fixed integer as this page type's hash code.
        ''' </summary>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1257660848
        End Function

    End Class

End Namespace
