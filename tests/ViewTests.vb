''' <summary>
''' Checks the record view against the seeded rows: the fields and links a full view renders, the
''' print view, a view-only level, keys with no row and the sign-in and permission redirects.
''' </summary>
<Collection("site")>
Public Class ViewTests

    <Fact>
    Public Sub ViewShowsRecordWithScriptAndLinks()
        Dim page = New Visitor("admin", "secret").Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7")
        Assert.Equal(200, page.Status)
        Assert.Matches("<script[^>]*>\s*<!--[^<]*CompanySocialNetwork_view.ValidateRequired = true;[^<]*//-->\s*</script>", page.Body)
        ' One row for each of the eight fields of the table object.
        Assert.Equal(8, Regex.Matches(page.Body, "<tr id=""r_").Count)
        For Each value In {"https://example.org/travel", "<div>3</div>", "<div>11</div>", "<div>12</div>", "2026 10:00:00", "2026 11:30:00", "value=""1"" checked"}
            Assert.Contains(value, page.Body)
        Next
        For Each link In {"CompanySocialNetworklist.aspx", "CompanySocialNetworkadd.aspx", "CompanySocialNetworkedit.aspx?SocialNetworkID=7",
                          "CompanySocialNetworkdelete.aspx?SocialNetworkID=7", "CompanySocialNetworkview.aspx?export=print&amp;SocialNetworkID=7"}
            Assert.Contains("<a href=""" & link & """>", page.Body)
        Next
    End Sub

    <Fact>
    Public Sub PrintViewHasValuesWithoutScriptsOrLinks()
        ' With export=print, Export is not empty, so ExportOptions is hidden.
        Dim page = New Visitor("admin", "secret").Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7&export=print")
        Assert.Contains("https://example.org/travel", page.Body)
        Assert.DoesNotContain("<script", page.Body)
        Assert.DoesNotContain("<a ", page.Body)
    End Sub

    <Fact>
    Public Sub LevelThatMayOnlyViewGetsNoAddEditDeleteLinks()
        ' Row 8 has Show 0, so its checkbox is rendered with value 0.
        Dim page = New Visitor("viewer", "pw").Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=8")
        Assert.Contains("<input type=""checkbox"" value=""0"" onclick", page.Body)
        Assert.Contains("CompanySocialNetworklist.aspx", page.Body)
        Assert.DoesNotContain("CompanySocialNetworkadd.aspx", page.Body)
        Assert.DoesNotContain("CompanySocialNetworkedit.aspx", page.Body)
        Assert.DoesNotContain("CompanySocialNetworkdelete.aspx", page.Body)
    End Sub

    <Fact>
    Public Sub MissingOrUnknownKeyGoesToListWithNoRecord()
        Dim admin As New Visitor("admin", "secret")
        Assert.Equal("/Admin/CompanySocialNetworklist.aspx", admin.Fetch("CompanySocialNetworkview.aspx").Location)
        Assert.Equal("/Admin/CompanySocialNetworklist.aspx", admin.Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=99").Location)
        ' An empty key and key 99 both make LoadRow return False, and each sets NoRecord;
        ' KeepMessage joins the two with <br />, and ShowMessage writes them here.
        Assert.Contains("<p class=""ewMessage"">No records found<br />No records found</p>", admin.Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7").Body)
    End Sub

    <Fact>
    Public Sub NotSignedInGoesToLoginAndNoViewPermissionToDefault()
        Assert.Equal("/Admin/login.aspx", New Visitor().Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7").Location)
        ' Level 3 has only the list bit (8), so CanView fails and the page goes to default.aspx.
        Assert.Equal("/Admin/default.aspx", New Visitor("lister", "pw").Fetch("CompanySocialNetworkview.aspx?SocialNetworkID=7").Location)
    End Sub

End Class
