Option Strict On
Option Explicit On

Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyApplicationServicesmaster
        Inherits Global.CompanyApplicationServicesmaster

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanyApplicationServicesmaster.ascx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                __initialized = True
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyApplicationServicesmaster)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.CompanyID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.CompanyID.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.CompanyID.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.ApplicationID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.ApplicationID.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.ApplicationID.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.ApplicationServiceID.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.ApplicationServiceID.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.ApplicationServiceID.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.ApplicationServiceID.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.FromDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.FromDate.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.FromDate.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.FromDate.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.ToDate.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.ToDate.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.ToDate.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.ToDate.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.IsActive.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.IsActive.CellAttributes)
            __w.Write(">" & vbCrLf)
            If Convert.ToString(CompanyApplicationServices.IsActive.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(CompanyApplicationServices.IsActive.ListViewValue)
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(CompanyApplicationServices.IsActive.ListViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.IsPaid.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.IsPaid.CellAttributes)
            __w.Write(">" & vbCrLf)
            If Convert.ToString(CompanyApplicationServices.IsPaid.CurrentValue) = "1" Then
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(CompanyApplicationServices.IsPaid.ListViewValue)
                __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            Else
                __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                __w.Write(CompanyApplicationServices.IsPaid.ListViewValue)
                __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
            End If
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
            __w.Write(CompanyApplicationServices.zEmail.FldCaption)
            __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
            __w.Write(CompanyApplicationServices.zEmail.CellAttributes)
            __w.Write(">" & vbCrLf & "<div")
            __w.Write(CompanyApplicationServices.zEmail.ViewAttributes)
            __w.Write(">")
            __w.Write(CompanyApplicationServices.zEmail.ListViewValue)
            __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf & "<br />" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
        End Sub
    End Class
End Namespace
