' Drives the logon page on each load: it reads the session's SessionFacade, records whether the
' request is a postback, reads the SessionSource query parameter, hides the panel and re-runs the
' client logon click on postback, resets the spinner, and reads API credentials from application
' settings. Status text goes to StatusLabel through ShowError and ShowSuccessMessage, and
' showLoadingImage and hideLoadingImage switch the spinner and the logon button together.
' Page_Load's order matters because SetupScreenByRequest reads the postback flag that
' InitializeRequestParameters sets.
Imports BSID

Partial Public Class passwords_auth_safenet
    Inherits System.Web.UI.Page

    Private T As systemTransaction
    Private useLogging As Boolean
    Private requestID As String

    Private usernameElementName As String
    Private passcodeElementName As String

    Private apiUsername As String
    Private apiPassword As String

    Private authenticateByProfile As Boolean
    Private profileUsername As String
    Private profilePassword As String
    Private profileDomain As String

    Private apiResponse As String

    Private errorMessage As String
    Private successMessage As String

    Private isPagePostBack As Boolean
    Private theClient As Client

    Private currentLogin As Login

    Private operationComplete As Boolean

    Private SF As SessionFacade

    Private sessionSource As String
    Private loginSource As String

    Private runningOnMobileDevice As Boolean

    Private isLoginsManager As Boolean

    Private welcomeMessage As String

    Private favorites As List(Of String)
    Private navHistory As List(Of String)

    Private showScreenOptions As Boolean
    Private ThemeName As String

#Region "Page Methods"

    ''' <summary>
    ''' Splits on "&amp;", keeps only pairs whose "=" sits after at least one character, and
    ''' URL-decodes both sides. A later duplicate replaces an earlier one, and a missing key returns
    ''' Nothing. Example: "a=1&amp;=x&amp;SessionSource=Mobile&amp;a=2" gives "2" for "a" and skips
    ''' "=x".
    ''' </summary>
    Public Shared Function getParameterByKey(ByVal queryString As String, ByVal key As String) As String
        Dim pHash As New System.Collections.Specialized.NameValueCollection
        Dim sName As String = ""
        Dim sValue As String = ""

        Dim index As Integer = 0

        If queryString Is Nothing Then queryString = ""

        For Each pair As String In queryString.Split("&"c)
            index = pair.IndexOf("="c)
            If index > 0 Then
                sName = System.Web.HttpUtility.UrlDecode(pair.Substring(0, index))
                sValue = System.Web.HttpUtility.UrlDecode(pair.Substring(index + 1))
                pHash(sName) = sValue
            End If
        Next

        Return pHash(key)

    End Function

#End Region

#Region "Page Events"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        SF = CType(Session("SessionFacade"), SessionFacade)

        T = New systemTransaction()

        InitializeRequestParameters()

        SetupScreenByRequest()

        Translate()
        hideLoadingImage()
        LoadOptions()

    End Sub

    Private Sub Translate()

    End Sub

    ''' <summary>
    ''' A local SF shadows the field and re-reads the session, so the message reports whether the
    ''' session entry is still present.
    ''' </summary>
    Private Sub CheckForLogout()

        If (SF.UserSession.User Is Nothing) Then
            ' Depends on Global.asax, where it detects SessionFacade to be nothing
            ' and redirects to Timeout.aspx

            Dim SessionCleared As Boolean
            SessionCleared = True

            Dim SF As SessionFacade
            SF = CType(Session("SessionFacade"), SessionFacade)
            If Not (SF Is Nothing) Then
                SessionCleared = False
            End If

            ShowError(ResourcesText.loggedOut & ": " & Session.SessionID & ", " & SessionCleared)
            DisableControls()
        End If

    End Sub

    Private Sub DisableControls()

        LogonButton.Enabled = False

    End Sub

    Private Sub LoadOptions()

        authenticateByProfile = True
        ' A setting missing from the configuration leaves the field Nothing.
        apiUsername = System.Configuration.ConfigurationManager.AppSettings("API_USERNAME")
        apiPassword = System.Configuration.ConfigurationManager.AppSettings("API_PASSWORD")

    End Sub

    Private Sub SetupScreenByRequest()

        theClient = Nothing
        isLoginsManager = False

        sessionSource = getParameterByKey(Request.QueryString.ToString(), "SessionSource")
        ' In Visual Basic, Nothing = "" is True, so a missing parameter also becomes "Browser".
        If sessionSource = "" Then sessionSource = "Browser"

        runningOnMobileDevice = (sessionSource = "Mobile")

        Dim scriptBlock As String = "clickLogonButton();"

        If isPagePostBack Then

            ' Hides the panel by editing the exact "display: block" text that the page class
            ' writes into ScreenOptions' style.
            ScreenOptions.Attributes.Item("style") = ScreenOptions.Attributes.Item("style").Replace("display: block", "display: none")

            ScriptManager.RegisterClientScriptBlock(Me, Page.GetType(), "OnLoadScriptBlock", scriptBlock, True)

        End If

    End Sub

    Private Sub InitializeRequestParameters()

        Session("SignONVar") = "0" '0 means do not redirect back to SignON.asp, and use the user's and passcode current values (from the textboxes)
        Session("login_screen_loaded") = "false"

        isPagePostBack = IsPostBack

    End Sub

#End Region

    Private Sub ShowError(ByVal theErrorMessage As String)

        StatusLabel.Visible = True

        StatusLabel.Text = theErrorMessage

        StatusLabel.CssClass = "notification error"

    End Sub

    Private Sub ShowSuccessMessage(ByVal theSuccessMessage As String)

        StatusLabel.Visible = True

        StatusLabel.Text = theSuccessMessage

        StatusLabel.CssClass = "notification success"

    End Sub

    Private Sub DisplayError()

        ' Sometimes the error message has some javascript code attached to it if it's a user ID problem.

    End Sub

    Sub ToggleAdvancedLogonPanel(ByVal sender As Object, ByVal args As EventArgs)

        ' Deprecated

    End Sub

    Private Sub hideLoadingImage()

        ' The script text already carries its own script tags, so it is registered with
        ' addScriptTags False; the button is re-enabled together with hiding the spinner.
        Const script = "<script type=""text/javascript"" language=""javascript"">$(""#LoadingImage"").hide();</script>"
        ScriptManager.RegisterStartupScript(Me, Page.GetType(), "hideLoadingImage", script, False)

        LogonButton.Enabled = True

    End Sub

    Private Sub showLoadingImage()

        Const script = "<script type=""text/javascript"" language=""javascript"">$(""#LoadingImage"").show();</script>"
        ScriptManager.RegisterStartupScript(Me, Page.GetType(), "showLoadingImage", script, False)
        ' The registration keys differ, so if both methods run in one request, both scripts are
        ' emitted in call order.
        LogonButton.Enabled = False

    End Sub

End Class
