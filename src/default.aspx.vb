Imports System.Collections.Specialized
Imports System.Data.Common
Imports System.Web

''' <summary>
''' Code-behind for the landing page. All work is delegated to the nested cindex object.
''' </summary>
Public Class _default
    Inherits AspNetMaker9_Travel_System_Centralized ' DO NOT CHANGE THIS LINE OR YOUR OPTIONS AND CODE WILL BE LOST!!!

    ' Page object
    Public index As cindex

    ' Page_Load
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        index = New cindex(Me)
        CurrentPage = index
        ' Page_Init creates Security, which Page_Main needs, so it must run first.
        index.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ' Buffering must be on before any output so a later redirect can clear the response.
        ew_Header(False)
        index.Page_Main()
    End Sub

    ' Page_Unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' index is Nothing if Page_Load failed before creating it.
        If index IsNot Nothing Then index.Dispose()
    End Sub

''' <summary>
''' Page logic for the landing page. It signs the user in if possible, then redirects to the first
''' list they may view.
''' </summary>
Public Class cindex
    Inherits AspNetMaker9_Travel_System_Centralized.AspNetMakerPage
    Implements IDisposable

    Private RsWrk As ArrayList ' Data table
    Private drWrk As DbDataReader ' Data reader
    Private sSqlWrk As String ' SQL string
    Private sWhereWrk As String ' Where string
    Private sFilterWrk As String ' Filter string
    Private arwrk As String() ' Array
    Private alwrk As ArrayList
    Private odwrk As OrderedDictionary
    Private armultiwrk As String()

#Region "Page class ID"

    Public Shadows Property Message As String
        Get
            Return CStr(ew_Session("Travel_System_Centralized_Message"))
        End Get
        Set(ByVal v As String)
            ' Convert.ToString turns a missing session value into "", so the first message starts
            ' from an empty string. The getter uses CStr and returns Nothing in that case.
            Dim _Message As String = Convert.ToString(ew_Session("Travel_System_Centralized_Message"))
            ' ew_AddMessage merges the new text into the stored one, so assigning this property
            ' adds a message instead of overwriting it.
            ew_AddMessage(_Message, v)
            ew_Session("Travel_System_Centralized_Message") = _Message
        End Set
    End Property

    Public Shadows Property FailureMessage As String
        Get
            Return CStr(ew_Session("Travel_System_Centralized_Failure_Message"))
        End Get
        Set(ByVal v As String)
            Dim _FailureMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Failure_Message"))
            ew_AddMessage(_FailureMessage, v)
            ew_Session("Travel_System_Centralized_Failure_Message") = _FailureMessage
        End Set
    End Property

    Public Shadows Property SuccessMessage As String
        Get
            Return CStr(ew_Session("Travel_System_Centralized_Success_Message"))
        End Get
        Set(ByVal v As String)
            Dim _SuccessMessage As String = Convert.ToString(ew_Session("Travel_System_Centralized_Success_Message"))
            ew_AddMessage(_SuccessMessage, v)
            ew_Session("Travel_System_Centralized_Success_Message") = _SuccessMessage
        End Set
    End Property

    Public Sub ShowMessage()
        Dim sMessage As String = Message
        ' Message_Showing takes the text by reference and can rewrite it. If it leaves the text
        ' empty, nothing is written and the stored message stays in session.
        Message_Showing(sMessage, "")
        If ew_NotEmpty(sMessage) Then
            ' Messages are written as-is because they may carry markup, such as the no-permission
            ' link.
            ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
            ' The message is cleared only after it is written, so each one is shown once.
            ew_Session("Travel_System_Centralized_Message") = ""
        End If

        Dim sSuccessMessage As String = SuccessMessage
        Message_Showing(sSuccessMessage, "success")
        If ew_NotEmpty(sSuccessMessage) Then
            ew_Write("<p class=""ewSuccessMessage"">" & sSuccessMessage & "</p>")
            ew_Session("Travel_System_Centralized_Success_Message") = "" ' Clear message in Session
        End If

        Dim sFailureMessage As String = FailureMessage
        Message_Showing(sFailureMessage, "failure")
        If ew_NotEmpty(sFailureMessage) Then
            ew_Write("<p class=""ewErrorMessage"">" & sFailureMessage & "</p>")
            ew_Session("Travel_System_Centralized_Failure_Message") = "" ' Clear message in Session
        End If
    End Sub

    ' Page URL
    Public ReadOnly Property PageUrl As String
        Get
            ' Ends in "?" so callers can append query pairs directly, e.g. "default.aspx?" &
            ' "cmd=reset".
            Return ew_CurrentPage() & "?"
        End Get
    End Property

    ' Page object
    Public Shadows ReadOnly Property AspNetPage As _default
        Get
            Return m_ParentPage
        End Get
    End Property

    ' Users
    Public Property Users As AspNetMaker9_Travel_System_Centralized.cUsers
        Get
            ' Users is held by the parent page, so it outlives this object and is disposed in
            ' Page_Terminate.
            Return ParentPage.Users
        End Get
        Set(ByVal v As AspNetMaker9_Travel_System_Centralized.cUsers)
            ParentPage.Users = v
        End Set
    End Property

    ''' <summary>
    ''' Language, Users and Conn are created only if missing, so objects already set up for this
    ''' request are reused rather than replaced.
    ''' </summary>
    Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
        m_ParentPage = APage
        m_Page = Me

        ' Initialize
        m_PageID = "index"
        m_PageObjName = "index"
        m_PageObjTypeName = "cindex"

        ' Language object
        If Language Is Nothing Then Language = New cLanguage(Me)

        ' Table object (Users)
        If Users Is Nothing Then Users = New cUsers(Me)

        ' Connect to database
        If Conn Is Nothing Then Conn = New cConnection()

    End Sub

#End Region

    '
    ' Page_Init
    '
    Public Sub Page_Init()

        ' Security
        Security = New cAdvancedSecurity(Me)

        ' Call Page Loading event
        Me.ParentPage.Page_Loading()

        ' Page Load event
        Page_Load()

    End Sub

    ' Page Unload (End of page)
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Page Unload event
        Page_Terminate("")
    End Sub

#Region "Page_Terminate"

    ''' <summary>
    ''' Page_Redirecting receives url by reference, so a handler can change or blank it before the
    ''' redirect. An empty url only runs the unload steps and disposes the connection and Users.
    ''' </summary>
    Public Sub Page_Terminate(ByVal url As String)

        ' Page Unload event
        Page_Unload()

        ' Global page unloaded event
        Me.ParentPage.Page_Unloaded()

        ' Page Redirecting event
        Page_Redirecting(url)

        ' Close connection
        Conn.Dispose()

        ' Dispose Users
        Users.Dispose()

        ' Go to URL if specified
        If ew_NotEmpty(url) Then
            ' Response.Buffer is on, so Clear drops any output written so far and only the
            ' redirect is sent.
            HttpContext.Current.Response.Clear()
            ' Redirect(url) ends the response by throwing ThreadAbortException, so no code after a
            ' Page_Terminate call with a URL runs.
            HttpContext.Current.Response.Redirect(url)
        End If
    End Sub
#End Region

#Region "Page Main Class"
    '
    ' Page_Main
    '
    Public Sub Page_Main()

        ' Security
        If Not Security.IsLoggedIn() Then Security.AutoLogin()
        ' User levels must load after the auto-login attempt, or a user just signed in by cookie
        ' would be checked with no permissions. Each AllowList check below runs in order and the
        ' first allowed table wins, because Page_Terminate redirects and the redirect ends the
        ' request. Reordering the checks changes the landing page.
        Security.LoadUserLevel()

        ' Redirect to first object
        If (Security.AllowList("Application")) Then Page_Terminate("Applicationlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ApplicationServices")) Then Page_Terminate("ApplicationServiceslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("BookingClients")) Then Page_Terminate("BookingClientslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("BookingClientsContacts")) Then Page_Terminate("BookingClientsContactslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Client")) Then Page_Terminate("Clientlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ClientCompany")) Then Page_Terminate("ClientCompanylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ClientContact")) Then Page_Terminate("ClientContactlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ClientContactType")) Then Page_Terminate("ClientContactTypelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Company")) Then Page_Terminate("Companylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Company_About")) Then Page_Terminate("Company_Aboutlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Company_AboutDictionary")) Then Page_Terminate("Company_AboutDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyApplicationServices")) Then Page_Terminate("CompanyApplicationServiceslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyApplicationServices_Archive")) Then Page_Terminate("CompanyApplicationServices_Archivelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyAwards")) Then Page_Terminate("CompanyAwardslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyAwardsDictionary")) Then Page_Terminate("CompanyAwardsDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyBranch")) Then Page_Terminate("CompanyBranchlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyBranchDictionary")) Then Page_Terminate("CompanyBranchDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyDictionary")) Then Page_Terminate("CompanyDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyFAQ")) Then Page_Terminate("CompanyFAQlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyFAQDictionary")) Then Page_Terminate("CompanyFAQDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyRequestRegeister")) Then Page_Terminate("CompanyRequestRegeisterlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanySocialNetwork")) Then Page_Terminate("CompanySocialNetworklist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyTerms")) Then Page_Terminate("CompanyTermslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyTermsDictionary")) Then Page_Terminate("CompanyTermsDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyVideos")) Then Page_Terminate("CompanyVideoslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyVideosType")) Then Page_Terminate("CompanyVideosTypelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("FlightCompany")) Then Page_Terminate("FlightCompanylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("FlightCompanyDictionary")) Then Page_Terminate("FlightCompanyDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("LogUsers")) Then Page_Terminate("LogUserslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("SocialNetwork")) Then Page_Terminate("SocialNetworklist.aspx")

        ' Redirect to first object
        If (Security.AllowList("TransportCompany")) Then Page_Terminate("TransportCompanylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("UploadFiles")) Then Page_Terminate("UploadFileslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("UserLanguage")) Then Page_Terminate("UserLanguagelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("UserLevelPermissions")) Then Page_Terminate("UserLevelPermissionslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("UserLevels")) Then Page_Terminate("UserLevelslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Users")) Then Page_Terminate("Userslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("UserType")) Then Page_Terminate("UserTypelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Agents")) Then Page_Terminate("Agentslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("AgentsDictionary")) Then Page_Terminate("AgentsDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("City")) Then Page_Terminate("Citylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CityDictionary")) Then Page_Terminate("CityDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Country")) Then Page_Terminate("Countrylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CountryDictionary")) Then Page_Terminate("CountryDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Currency")) Then Page_Terminate("Currencylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CurrencyDictionary")) Then Page_Terminate("CurrencyDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Language")) Then Page_Terminate("zLanguagelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Cus_View_Users")) Then Page_Terminate("Cus_View_Userslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("View_Cus_Country_Activation")) Then Page_Terminate("View_Cus_Country_Activationlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Cus_View_CompanyApplicationServices")) Then Page_Terminate("Cus_View_CompanyApplicationServiceslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ApplicationServicesType")) Then Page_Terminate("ApplicationServicesTypelist.aspx")

        ' Redirect to first object
        If (Security.AllowList("CompanyBranchContactDictionary")) Then Page_Terminate("CompanyBranchContactDictionarylist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ApplicationDetails")) Then Page_Terminate("ApplicationDetailslist.aspx")

        ' Redirect to first object
        If (Security.AllowList("ApplicationPhoto")) Then Page_Terminate("ApplicationPhotolist.aspx")

        ' Redirect to first object
        If (Security.AllowList("HomeSection")) Then Page_Terminate("HomeSectionlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("Main_Slider")) Then Page_Terminate("Main_Sliderlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("SiteManagement")) Then Page_Terminate("SiteManagementlist.aspx")

        ' Redirect to first object
        If (Security.AllowList("WebsiteInfo")) Then Page_Terminate("WebsiteInfolist.aspx")

        ' Redirect to first object
        If (Security.AllowList("WebsiteInfoSocialNetwork")) Then Page_Terminate("WebsiteInfoSocialNetworklist.aspx")

        ' Redirect to first object
        If (Security.AllowList("MailingList")) Then Page_Terminate("MailingListlist.aspx")

        ' Output your welcome message here
        If Security.IsLoggedIn() Then
            ' The setter appends to any message already in session rather than replacing it. The
            ' text is an HTML fragment with a logout link and stays in session until ShowMessage
            ' writes and clears it.
            FailureMessage = Language.Phrase("NoPermission") & "<br /><br /><a href=""logout.aspx"">" & Language.Phrase("BackToLogin") & "</a>"
        Else
            ' Reached only when no list was allowed and the user is still not signed in after the
            ' auto-login attempt.
            Page_Terminate("login.aspx") ' Exit and go to login page
        End If
    End Sub
#End Region

    ' Page_Load
    Public Sub Page_Load()

    End Sub

    ' Page_Unload
    Public Sub Page_Unload()

    End Sub

    ' Page Redirecting event
    Public Sub Page_Redirecting(ByRef url As String)

    End Sub

    ' Message Showing event
    Public Sub Message_Showing(ByRef msg As String, ByVal [type] As String)

    End Sub

End Class

End Class

Namespace ASP

    Public Class _default
        Inherits Global._default

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Admin/default.aspx"
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' 65001 is the UTF-8 code page, so responses from this page are encoded as UTF-8.
            Me.CodePage = 65001
            ' The page renders inside masterpage.master. The master page must exist at this
            ' relative path.
            Me.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
        End Sub

    End Class

End Namespace
