Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class CompanyBranchmaster
    Inherits Global.CompanyBranchmaster

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/CompanyBranchmaster.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyBranchmaster)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.CompanyID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.CompanyID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyBranch.CompanyID.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyBranch.CompanyID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.CountryID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.CountryID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyBranch.CountryID.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyBranch.CountryID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.CityID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.CityID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyBranch.CityID.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyBranch.CityID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.Name_Unused.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.Name_Unused.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyBranch.Name_Unused.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyBranch.Name_Unused.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.Show.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.Show.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(CompanyBranch.Show.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(CompanyBranch.Show.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(CompanyBranch.Show.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyBranch.Sort.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyBranch.Sort.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyBranch.Sort.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyBranch.Sort.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<br />" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
