Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class Companymaster
    Inherits Global.Companymaster

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/Companymaster.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As Companymaster)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.Name_Unused.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.Name_Unused.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.Name_Unused.ViewAttributes)
        __w.Write(">" & vbCrLf)
        If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(Company.Name_Unused.LinkAttributes) Then
            __w.Write(vbCrLf & "<a")
            __w.Write(Company.Name_Unused.LinkAttributes)
            __w.Write(">")
            __w.Write(Company.Name_Unused.ListViewValue)
            __w.Write("</a>" & vbCrLf)
        Else
            __w.Write(Company.Name_Unused.ListViewValue)
            __w.Write(vbCrLf)
        End If
        __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.CompanyCode.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.CompanyCode.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.CompanyCode.ViewAttributes)
        __w.Write(">" & vbCrLf)
        If AspNetMaker9_Travel_System_Centralized.ew_NotEmpty(Company.CompanyCode.LinkAttributes) Then
            __w.Write(vbCrLf & "<a")
            __w.Write(Company.CompanyCode.LinkAttributes)
            __w.Write(">")
            __w.Write(Company.CompanyCode.ListViewValue)
            __w.Write("</a>" & vbCrLf)
        Else
            __w.Write(Company.CompanyCode.ListViewValue)
            __w.Write(vbCrLf)
        End If
        __w.Write(vbCrLf & "</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.CountryID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.CountryID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.CountryID.ViewAttributes)
        __w.Write(">")
        __w.Write(Company.CountryID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.CityID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.CityID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.CityID.ViewAttributes)
        __w.Write(">")
        __w.Write(Company.CityID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.HotLine.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.HotLine.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.HotLine.ViewAttributes)
        __w.Write(">")
        __w.Write(Company.HotLine.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Company.Phone.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Company.Phone.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Company.Phone.ViewAttributes)
        __w.Write(">")
        __w.Write(Company.Phone.ListViewValue)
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
