Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class CompanyFAQmaster
    Inherits Global.CompanyFAQmaster

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/CompanyFAQmaster.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyFAQmaster)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyFAQ.CompanyID.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyFAQ.CompanyID.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyFAQ.CompanyID.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyFAQ.CompanyID.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyFAQ.Sort.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyFAQ.Sort.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(CompanyFAQ.Sort.ViewAttributes)
        __w.Write(">")
        __w.Write(CompanyFAQ.Sort.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(CompanyFAQ.Show.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(CompanyFAQ.Show.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(CompanyFAQ.Show.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(CompanyFAQ.Show.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(CompanyFAQ.Show.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<br />" & vbCrLf)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
    End Sub
End Class
End Namespace
