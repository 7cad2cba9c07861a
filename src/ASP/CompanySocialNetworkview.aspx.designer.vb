Option Strict On
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Web
Imports System.Web.UI

Namespace ASP
    <CompilerGlobalScope()>
    Public Class CompanySocialNetworkview
        Inherits Global.CompanySocialNetworkview

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanySocialNetworkview.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies As String() = New String(5) {}
                dependencies(0) = "~/Admin/CompanySocialNetworkview.aspx"
                dependencies(1) = "~/Admin/ewmenu.ascx"
                dependencies(2) = "~/Admin/ewmenu.ascx.vb"
                dependencies(3) = "~/Admin/masterpage.master"
                dependencies(4) = "~/Admin/masterpage.master.vb"
                dependencies(5) = "~/Admin/CompanySocialNetworkview.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlContent(ByVal __ctrl As Control)
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
            __w.Write(vbCrLf)
            If ew_Empty(CompanySocialNetwork.Export) Then
                Me.WriteUTF8ResourceString(__w, 15705, 607, True)
                __w.Write(vbCrLf & "CompanySocialNetwork_view.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                Me.WriteUTF8ResourceString(__w, 16312, 360, True)
            End If
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("View"))
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanySocialNetwork.TableCaption)
            __w.Write(vbCrLf & "&nbsp;&nbsp;")
            CompanySocialNetwork_view.ExportOptions.Render("body")
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            If ew_Empty(CompanySocialNetwork.Export) Then
                __w.Write(vbCrLf & "<p class=""aspnetmaker"">" & vbCrLf & "<a href=""")
                __w.Write(CompanySocialNetwork_view.ListUrl)
                __w.Write(""">")
                __w.Write(Language.Phrase("BackToList"))
                __w.Write("</a>&nbsp;" & vbCrLf)
                If Security.CanAdd Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanySocialNetwork_view.AddUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageAddLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanEdit Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanySocialNetwork_view.EditUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageEditLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
                If Security.CanDelete Then
                    __w.Write(vbCrLf & "<a href=""")
                    __w.Write(CompanySocialNetwork_view.DeleteUrl)
                    __w.Write(""">")
                    __w.Write(Language.Phrase("ViewPageDeleteLink"))
                    __w.Write("</a>&nbsp;" & vbCrLf)
                End If
            End If
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            CompanySocialNetwork_view.ShowPageHeader()
            CompanySocialNetwork_view.ShowMessage()
            __w.Write(vbCrLf & "<p />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable"">" & vbCrLf)
            If CompanySocialNetwork.SocialNetworkID.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_SocialNetworkID""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.SocialNetworkID.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.SocialNetworkID.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.SocialNetworkID.ViewAttributes)
                __w.Write(">" & vbCrLf)
                If ew_NotEmpty(CompanySocialNetwork.SocialNetworkID.LinkAttributes) Then
                    __w.Write(vbCrLf & "<a")
                    __w.Write(CompanySocialNetwork.SocialNetworkID.LinkAttributes)
                    __w.Write(">")
                    __w.Write(CompanySocialNetwork.SocialNetworkID.ViewValue)
                    __w.Write("</a>" & vbCrLf)
                Else
                    __w.Write(CompanySocialNetwork.SocialNetworkID.ViewValue)
                    __w.Write(vbCrLf)
                End If
                __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.SocialURL.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_SocialURL""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.SocialURL.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.SocialURL.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.SocialURL.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.SocialURL.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.Show.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Show""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.Show.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.Show.CellAttributes)
                __w.Write(">" & vbCrLf)
                If Convert.ToString(CompanySocialNetwork.Show.CurrentValue) = "1" Then
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanySocialNetwork.Show.ViewValue)
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                Else
                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                    __w.Write(CompanySocialNetwork.Show.ViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                End If
                __w.Write("</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.Sort.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Sort""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.Sort.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.Sort.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.Sort.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.Sort.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.UserID_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Add""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.UserID_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.UserID_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.UserID_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.UserID_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.Date_Add.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Add""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.Date_Add.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.Date_Add.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.Date_Add.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.Date_Add.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.UserID_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_UserID_Edit""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.UserID_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.UserID_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.UserID_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.UserID_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            If CompanySocialNetwork.Date_Edit.Visible Then
                __w.Write(vbCrLf & vbTab & "<tr id=""r_Date_Edit""")
                __w.Write(CompanySocialNetwork.RowAttributes)
                __w.Write(">" & vbCrLf & vbTab & vbTab & "<td class=""ewTableHeader"">")
                __w.Write(CompanySocialNetwork.Date_Edit.FldCaption)
                __w.Write("</td>" & vbCrLf & vbTab & vbTab & "<td")
                __w.Write(CompanySocialNetwork.Date_Edit.CellAttributes)
                __w.Write(">" & vbCrLf & "<div")
                __w.Write(CompanySocialNetwork.Date_Edit.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanySocialNetwork.Date_Edit.ViewValue)
                __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            __w.Write(vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<p />" & vbCrLf)
            CompanySocialNetwork_view.ShowPageFooter()
            If ew_Empty(CompanySocialNetwork.Export) Then
                __w.Write(vbCrLf & "<script language=""JavaScript"" type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf & "// Write your table-specific startup script here" & vbCrLf & "// document.write(""page loaded"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanySocialNetworkview)
            __ctrl.CodePage = 65001
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 129015297
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
