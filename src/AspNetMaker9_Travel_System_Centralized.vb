''' <summary>
''' Base class of the site's pages. It holds the objects of the current request and the shared
''' ew_ helpers; the pages are served as handlers, so it asks for session state itself.
''' </summary>
Partial Public Class AspNetMaker9_Travel_System_Centralized
    Inherits Page
    Implements IRequiresSessionState

    ' Objects of the current request
    Public Language As cLanguage
    Public Security As cAdvancedSecurity
    Public Conn As cConnection
    Public Users As cUsers
    Public CompanySocialNetwork As cCompanySocialNetwork
    Public CurrentPage As AspNetMakerPage

    ' Global Page Loading event
    Public Sub Page_Loading()

    End Sub

    ' Global Page Unloaded event
    Public Sub Page_Unloaded()

    End Sub

    ' Session value by name
    Public Shared Property ew_Session(ByVal name As String) As Object
        Get
            Return HttpContext.Current.Session(name)
        End Get
        Set(ByVal v As Object)
            HttpContext.Current.Session(name) = v
        End Set
    End Property

    ' Append a message to msg, one per line
    Public Shared Sub ew_AddMessage(ByRef msg As String, ByVal add As String)
        If ew_Empty(add) Then Return
        If ew_NotEmpty(msg) Then msg &= "<br />"
        msg &= add
    End Sub

    ' Nothing, DBNull and "" are empty
    Public Shared Function ew_Empty(ByVal value As Object) As Boolean
        Return value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToString(value) = ""
    End Function

    Public Shared Function ew_NotEmpty(ByVal value As Object) As Boolean
        Return Not ew_Empty(value)
    End Function

    ' Write to the response
    Public Shared Sub ew_Write(ByVal value As Object)
        HttpContext.Current.Response.Write(value)
    End Sub

    ' File name of the current page
    Public Shared Function ew_CurrentPage() As String
        Return IO.Path.GetFileName(HttpContext.Current.Request.FilePath)
    End Function

    ' Response headers: no caching unless cache is set
    Public Shared Sub ew_Header(ByVal cache As Boolean)
        If Not cache Then HttpContext.Current.Response.Cache.SetCacheability(HttpCacheability.NoCache)
    End Sub

    ''' <summary>
    ''' Base of the page objects: the request's objects are those of the parent page.
    ''' </summary>
    Public Class AspNetMakerPage
        Public m_ParentPage As AspNetMaker9_Travel_System_Centralized
        Public m_Page As AspNetMakerPage
        Public m_PageID As String
        Public m_PageObjName As String
        Public m_PageObjTypeName As String

        Public ReadOnly Property ParentPage As AspNetMaker9_Travel_System_Centralized
            Get
                Return m_ParentPage
            End Get
        End Property

        Public Property Language As cLanguage
            Get
                Return ParentPage.Language
            End Get
            Set(ByVal v As cLanguage)
                ParentPage.Language = v
            End Set
        End Property

        Public Property Security As cAdvancedSecurity
            Get
                Return ParentPage.Security
            End Get
            Set(ByVal v As cAdvancedSecurity)
                ParentPage.Security = v
            End Set
        End Property

        Public Property Conn As cConnection
            Get
                Return ParentPage.Conn
            End Get
            Set(ByVal v As cConnection)
                ParentPage.Conn = v
            End Set
        End Property

        ' Messages kept in session until ShowMessage writes them
        Public Property Message As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Message"))
            End Get
            Set(ByVal v As String)
                KeepMessage("Travel_System_Centralized_Message", v)
            End Set
        End Property

        Public Property FailureMessage As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Failure_Message"))
            End Get
            Set(ByVal v As String)
                KeepMessage("Travel_System_Centralized_Failure_Message", v)
            End Set
        End Property

        Public Property SuccessMessage As String
            Get
                Return CStr(ew_Session("Travel_System_Centralized_Success_Message"))
            End Get
            Set(ByVal v As String)
                KeepMessage("Travel_System_Centralized_Success_Message", v)
            End Set
        End Property

        ' Add v to the message kept in session under key
        Private Shared Sub KeepMessage(ByVal key As String, ByVal v As String)
            Dim msg As String = Convert.ToString(ew_Session(key))
            ew_AddMessage(msg, v)
            ew_Session(key) = msg
        End Sub
    End Class

    ''' <summary>
    ''' Phrases of the site, read from lang/english.xml.
    ''' </summary>
    Public Class cLanguage
        Private Phrases As New Dictionary(Of String, String)

        Public Sub New(ByVal APage As AspNetMakerPage)
            Dim doc As New XmlDocument()
            doc.Load(HttpContext.Current.Server.MapPath("~/lang/english.xml"))
            For Each node As XmlElement In doc.SelectNodes("//phrase")
                Phrases(node.GetAttribute("id")) = node.GetAttribute("value")
            Next
        End Sub

        Public Function Phrase(ByVal Id As String) As String
            Dim value As String = Nothing
            Phrases.TryGetValue(Id, value)
            Return value
        End Function
    End Class

    ''' <summary>
    ''' The open connection to the database named Travel_System_Centralized in web.config.
    ''' </summary>
    Public Class cConnection
        Implements IDisposable

        Private Conn As DbConnection

        Public Sub New()
            Dim cs As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Travel_System_Centralized")
            Conn = DbProviderFactories.GetFactory(cs.ProviderName).CreateConnection()
            Conn.ConnectionString = cs.ConnectionString
            Conn.Open()
        End Sub

        ' Reader of Sql, with Values bound to @p0, @p1, ...
        Public Function GetDataReader(ByVal Sql As String, ByVal ParamArray Values() As Object) As DbDataReader
            Dim cmd As DbCommand = Conn.CreateCommand()
            cmd.CommandText = Sql
            For i As Integer = 0 To Values.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = Values(i)
                cmd.Parameters.Add(p)
            Next
            Return cmd.ExecuteReader()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Conn.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Table object of Users, which sign-in reads.
    ''' </summary>
    Public Class cUsers
        Implements IDisposable

        Private m_Page As AspNetMakerPage

        Public Sub New(ByVal APage As AspNetMakerPage)
            m_Page = APage
        End Sub

        ' User level of the user with this name and password, Nothing if there is none
        Public Function GetUserLevel(ByVal UserName As String, ByVal Password As String) As Object
            Using dr As DbDataReader = m_Page.Conn.GetDataReader("SELECT [UserLevelID] FROM [Users] WHERE [UserName] = @p0 AND [Password] = @p1", UserName, Password)
                If dr.Read() Then Return dr("UserLevelID")
            End Using
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Page = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Sign-in state in session and the permissions of the signed-in user's level.
    ''' Permission bits: 1 add, 2 delete, 4 edit, 8 list, 32 view.
    ''' </summary>
    Public Class cAdvancedSecurity
        Private m_Page As AspNetMakerPage
        Private Permissions As New Dictionary(Of String, Integer)

        ' Table whose permissions CanView, CanAdd, CanEdit and CanDelete give
        Public CurrentTableName As String

        Public Sub New(ByVal APage As AspNetMakerPage)
            m_Page = APage
        End Sub

        Public Function IsLoggedIn() As Boolean
            Return Convert.ToString(ew_Session("Travel_System_Centralized_Status")) = "login"
        End Function

        ' Sign in with the user name and password of the auto-login cookie
        Public Function AutoLogin() As Boolean
            Dim cookie As HttpCookie = HttpContext.Current.Request.Cookies("Travel_System_Centralized")
            If cookie Is Nothing OrElse cookie("AutoLogin") <> "autologin" Then Return False
            Dim level As Object = m_Page.ParentPage.Users.GetUserLevel(cookie("Username"), cookie("Password"))
            If level Is Nothing Then Return False
            ew_Session("Travel_System_Centralized_Status") = "login"
            ew_Session("Travel_System_Centralized_Status_UserName") = cookie("Username")
            ew_Session("Travel_System_Centralized_Status_UserLevel") = level
            Return True
        End Function

        ' Load the permissions of the signed-in user's level
        Public Sub LoadUserLevel()
            Permissions.Clear()
            If Not IsLoggedIn() Then Return
            Using dr As DbDataReader = m_Page.Conn.GetDataReader("SELECT [TableName], [Permission] FROM [UserLevelPermissions] WHERE [UserLevelID] = @p0", ew_Session("Travel_System_Centralized_Status_UserLevel"))
                While dr.Read()
                    Permissions(Convert.ToString(dr("TableName"))) = Convert.ToInt32(dr("Permission"))
                End While
            End Using
        End Sub

        Private Function Allow(ByVal TableName As String, ByVal Bit As Integer) As Boolean
            Dim perm As Integer
            Return Permissions.TryGetValue(TableName, perm) AndAlso (perm And Bit) = Bit
        End Function

        Public Function AllowList(ByVal TableName As String) As Boolean
            Return Allow(TableName, 8)
        End Function

        Public ReadOnly Property CanView As Boolean
            Get
                Return Allow(CurrentTableName, 32)
            End Get
        End Property

        Public ReadOnly Property CanAdd As Boolean
            Get
                Return Allow(CurrentTableName, 1)
            End Get
        End Property

        Public ReadOnly Property CanEdit As Boolean
            Get
                Return Allow(CurrentTableName, 4)
            End Get
        End Property

        Public ReadOnly Property CanDelete As Boolean
            Get
                Return Allow(CurrentTableName, 2)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Options written in a row, such as the export links of a page.
    ''' </summary>
    Public Class cListOptions
        Public Items As New List(Of String)
        Public Visible As Boolean = True

        Public Sub Render(ByVal Part As String)
            If Visible Then ew_Write(String.Join("&nbsp;&nbsp;", Items.ToArray()))
        End Sub
    End Class

    ''' <summary>
    ''' A field of a table object: its value and how the view renders it.
    ''' </summary>
    Public Class cField
        Public FldName As String
        Public FldCaption As String
        Public Visible As Boolean = True
        Public CellAttributes As String = ""
        Public ViewAttributes As String = ""
        Public LinkAttributes As String = ""
        Public CurrentValue As Object
        Public ViewValue As Object

        Public Sub New(ByVal Name As String)
            FldName = Name
            FldCaption = Name
        End Sub
    End Class

End Class
