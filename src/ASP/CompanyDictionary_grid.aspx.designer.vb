Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Partial Public Class CompanyDictionarygrid

        Public CompanyDictionary_grid As cCompanyDictionary_grid

#Region "Page class"

        '
        '  Page class: the names of a company per language
        '
        Public Class cCompanyDictionary_grid
            Inherits cGridPage

            Public Sub New(ByVal APage As AspNetMaker9_Travel_System_Centralized)
                If Language Is Nothing Then Language = New cLanguage(Me)
                If APage.CompanyDictionary Is Nothing Then APage.CompanyDictionary = New cCompanyDictionary(Me)
                Init(APage, APage.CompanyDictionary, "Company", APage.CompanyDictionary.CompanyID)
            End Sub
        End Class

#End Region

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanyDictionary_grid.aspx"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyDictionarygrid)
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            CompanyDictionary_grid.Recordset = CompanyDictionary_grid.LoadRecordset()
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyDictionary.TableCaption)
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            CompanyDictionary_grid.ShowMessage()
            __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyDictionary.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyDictionary.LanguageID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyDictionary.Name.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody>" & vbCrLf)
            While CompanyDictionary_grid.Recordset.Read()
                CompanyDictionary_grid.LoadRowValues(CompanyDictionary_grid.Recordset)
                CompanyDictionary.RowType = EW_ROWTYPE_VIEW
                CompanyDictionary_grid.RenderRow()
                __w.Write(vbTab & "<tr>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyDictionary.CompanyID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyDictionary.CompanyID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyDictionary.CompanyID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyDictionary.LanguageID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyDictionary.LanguageID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyDictionary.LanguageID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyDictionary.Name.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyDictionary.Name.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyDictionary.Name.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & "</tr>" & vbCrLf)
            End While
            CompanyDictionary_grid.Recordset.Close()
            __w.Write("</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 5381
        End Function
    End Class
End Namespace
