''' <summary>
''' Code-behind for the record view of CompanySocialNetwork. All work is delegated to the nested
''' cCompanySocialNetwork_view object; the compiled page class renders the record.
''' </summary>
Public Class CompanySocialNetworkview
    Inherits AspNetMaker9_Travel_System_Centralized

    ' Page object
    Public CompanySocialNetwork_view As cCompanySocialNetwork_view

    ' Page_Load
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        CompanySocialNetwork_view = New cCompanySocialNetwork_view(Me)
        CurrentPage = CompanySocialNetwork_view
        CompanySocialNetwork_view.Page_Init()

        ' Page main processing
        Response.Buffer = True
        ew_Header(False)
        CompanySocialNetwork_view.Page_Main()
    End Sub

    ' Page_Unload
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If CompanySocialNetwork_view IsNot Nothing Then CompanySocialNetwork_view.Dispose()
    End Sub

''' <summary>
''' Page logic for the record view: it checks sign-in and the view permission, then loads the
''' record of the key in the query string.
''' </summary>
Public Class cCompanySocialNetwork_view
    Inherits AspNetMaker9_Travel_System_Centralized.AspNetMakerPage
    Implements IDisposable

    ' Export options (printer-friendly link)
    Public ExportOptions As New cListOptions()

    Public Sub ShowMessage()
        Dim sMessage As String = Message
        Message_Showing(sMessage, "")
        If ew_NotEmpty(sMessage) Then
            ew_Write("<p class=""ewMessage"">" & sMessage & "</p>")
            ew_Session("Travel_System_Centralized_Message") = "" ' Clear message in Session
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

    ' Show Page Header
    Public Sub ShowPageHeader()
        Dim sHeader As String = ""
        Page_DataRendering(sHeader)
        If ew_NotEmpty(sHeader) Then ew_Write("<p class=""aspnetmaker"">" & sHeader & "</p>")
    End Sub

    ' Show Page Footer
    Public Sub ShowPageFooter()
        Dim sFooter As String = ""
        Page_DataRendered(sFooter)
        If ew_NotEmpty(sFooter) Then ew_Write("<p class=""aspnetmaker"">" & sFooter & "</p>")
    End Sub

    ' Page URL
    Public ReadOnly Property PageUrl As String
        Get
            Return ew_CurrentPage() & "?"
        End Get
    End Property

    ' URL with the key of the loaded record appended
    Private Function KeyUrl(ByVal url As String) As String
        Return url & "SocialNetworkID=" & HttpUtility.UrlEncode(Convert.ToString(CompanySocialNetwork.SocialNetworkID.CurrentValue))
    End Function

    Public ReadOnly Property ListUrl As String
        Get
            Return "CompanySocialNetworklist.aspx"
        End Get
    End Property

    Public ReadOnly Property AddUrl As String
        Get
            Return "CompanySocialNetworkadd.aspx"
        End Get
    End Property

    Public ReadOnly Property EditUrl As String
        Get
            Return KeyUrl("CompanySocialNetworkedit.aspx?")
        End Get
    End Property

    Public ReadOnly Property DeleteUrl As String
        Get
            Return KeyUrl("CompanySocialNetworkdelete.aspx?")
        End Get
    End Property

    ' Table object (CompanySocialNetwork)
    Public Property CompanySocialNetwork As AspNetMaker9_Travel_System_Centralized.cCompanySocialNetwork
        Get
            Return ParentPage.CompanySocialNetwork
        End Get
        Set(ByVal v As AspNetMaker9_Travel_System_Centralized.cCompanySocialNetwork)
            ParentPage.CompanySocialNetwork = v
        End Set
    End Property

    ' Users
    Public Property Users As AspNetMaker9_Travel_System_Centralized.cUsers
        Get
            Return ParentPage.Users
        End Get
        Set(ByVal v As AspNetMaker9_Travel_System_Centralized.cUsers)
            ParentPage.Users = v
        End Set
    End Property

    Public Sub New(ByRef APage As AspNetMaker9_Travel_System_Centralized)
        m_ParentPage = APage
        m_Page = Me

        ' Initialize
        m_PageID = "view"
        m_PageObjName = "CompanySocialNetwork_view"
        m_PageObjTypeName = "cCompanySocialNetwork_view"

        ' Language object
        If Language Is Nothing Then Language = New cLanguage(Me)

        ' Table object (CompanySocialNetwork)
        If CompanySocialNetwork Is Nothing Then CompanySocialNetwork = New cCompanySocialNetwork(Me)

        ' Table object (Users)
        If Users Is Nothing Then Users = New cUsers(Me)

        ' Connect to database
        If Conn Is Nothing Then Conn = New cConnection()
    End Sub

    Public Sub Page_Init()

        ' Security, for this page's table
        Security = New cAdvancedSecurity(Me)
        Security.CurrentTableName = CompanySocialNetwork.TableName

        ' Call Page Loading event
        Me.ParentPage.Page_Loading()

        ' Page Load event
        Page_Load()
    End Sub

    ' Page Unload (End of page)
    Public Sub Dispose() Implements IDisposable.Dispose
        Page_Terminate("")
    End Sub

    ' Unload events, close the connection, then go to url if it is not empty
    Public Sub Page_Terminate(ByVal url As String)
        Page_Unload()
        Me.ParentPage.Page_Unloaded()
        Page_Redirecting(url)
        Conn.Dispose()
        Users.Dispose()
        If ew_NotEmpty(url) Then
            HttpContext.Current.Response.Clear()
            HttpContext.Current.Response.Redirect(url)
        End If
    End Sub

    '
    ' Page_Main
    '
    Public Sub Page_Main()

        ' Security: sign in by cookie, then the permissions of the user's level
        If Not Security.IsLoggedIn() Then Security.AutoLogin()
        Security.LoadUserLevel()
        If Not Security.IsLoggedIn() Then Page_Terminate("login.aspx")
        If Not Security.CanView Then
            FailureMessage = Language.Phrase("NoPermission")
            Page_Terminate("default.aspx")
        End If

        ' Load the record of the key, or go back to the list
        If Not CompanySocialNetwork.LoadRow(HttpContext.Current.Request.QueryString("SocialNetworkID")) Then
            Message = Language.Phrase("NoRecord")
            Page_Terminate(ListUrl)
        End If

        ' Export options: the printer-friendly link, not while exporting
        ExportOptions.Items.Add("<a href=""" & KeyUrl(PageUrl & "export=print&amp;") & """>" & Language.Phrase("PrinterFriendly") & "</a>")
        ExportOptions.Visible = ew_Empty(CompanySocialNetwork.Export)
    End Sub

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

    ' Page Data Rendering event
    Public Sub Page_DataRendering(ByRef header As String)

    End Sub

    ' Page Data Rendered event
    Public Sub Page_DataRendered(ByRef footer As String)

    End Sub

End Class

End Class

Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' Table object of CompanySocialNetwork: its fields and the row that the view shows.
    ''' </summary>
    Public Class cCompanySocialNetwork
        Public TableName As String = "CompanySocialNetwork"
        Public TableCaption As String = "Company Social Network"
        Public RowAttributes As String = ""
        Public SocialNetworkID As New cField("SocialNetworkID")
        Public SocialURL As New cField("SocialURL")
        Public Show As New cField("Show")
        Public Sort As New cField("Sort")
        Public UserID_Add As New cField("UserID_Add")
        Public Date_Add As New cField("Date_Add")
        Public UserID_Edit As New cField("UserID_Edit")
        Public Date_Edit As New cField("Date_Edit")
        Private Fields As cField() = {SocialNetworkID, SocialURL, Show, Sort, UserID_Add, Date_Add, UserID_Edit, Date_Edit}
        Private m_Page As AspNetMakerPage

        Public Sub New(ByVal APage As AspNetMakerPage)
            m_Page = APage
        End Sub

        ' "print" for the printer-friendly view, empty for the normal one
        Public ReadOnly Property Export As String
            Get
                Return HttpContext.Current.Request.QueryString("export")
            End Get
        End Property

        ' Load the row of the key into the fields; False if the key is empty or has no row
        Public Function LoadRow(ByVal Key As String) As Boolean
            If ew_Empty(Key) Then Return False
            Using dr As DbDataReader = m_Page.Conn.GetDataReader("SELECT * FROM [CompanySocialNetwork] WHERE [SocialNetworkID] = @p0", Key)
                If Not dr.Read() Then Return False
                For Each fld As cField In Fields
                    fld.CurrentValue = dr(fld.FldName)
                    fld.ViewValue = fld.CurrentValue
                Next
            End Using
            Return True
        End Function
    End Class

End Class
