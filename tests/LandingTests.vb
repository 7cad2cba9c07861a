''' <summary>
''' Checks where default.aspx sends a visitor by sign-in state, using the shared Site of the site
''' collection. Messages kept in session by one request appear on the next page the same Visitor
''' fetches.
''' </summary>
<Collection("site")>
Public Class LandingTests

    <Fact>
    Public Sub AutoLoginGoesToFirstListInOrderThatTheLevelMayList()
        ' Level 1 may list CompanySocialNetwork and Users; CompanySocialNetwork comes first
        Assert.Equal("/Admin/CompanySocialNetworklist.aspx", New Visitor("admin", "secret").Fetch("default.aspx").Location)
        Assert.Equal("/Admin/Userslist.aspx", New Visitor("lister", "pw").Fetch("default.aspx").Location)
    End Sub

    <Fact>
    Public Sub NoCookieOrWrongPasswordGoesToLogin()
        Assert.Equal("/Admin/login.aspx", New Visitor().Fetch("default.aspx").Location)
        ' GetUserLevel finds no row for a wrong password, so AutoLogin fails and the request is
        ' redirected with 302.
        Dim wrong = New Visitor("admin", "wrong").Fetch("default.aspx")
        Assert.Equal(302, wrong.Status)
        Assert.Equal("/Admin/login.aspx", wrong.Location)
    End Sub

    <Fact>
    Public Sub SignedInWithNoListStaysAndNoPermissionIsShownOnce()
        Dim viewer As New Visitor("viewer", "pw")
        Dim landing = viewer.Fetch("default.aspx")
        Assert.Equal(200, landing.Status)
        ' Signed in by session from here on, without the cookie
        viewer.AutoLogin = Nothing
        ' The failure message kept in session is written here by ShowMessage, which then clears
        ' it, so the next fetch lacks it.
        Assert.Contains("You do not have permission to access this page.<br /><br /><a href=""logout.aspx"">", viewer.Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7").Body)
        Dim again = viewer.Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7")
        Assert.Equal(200, again.Status)
        Assert.DoesNotContain("You do not have permission", again.Body)
    End Sub

End Class
