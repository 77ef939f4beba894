Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class Applicationmaster
    Inherits Global.Applicationmaster

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Admin/Applicationmaster.ascx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            __initialized = True
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As Applicationmaster)
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
        __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & vbTab & "<tbody>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.ApplicationName.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.ApplicationName.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Application.ApplicationName.ViewAttributes)
        __w.Write(">")
        __w.Write(Application.ApplicationName.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.ApplicationName_EN.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.ApplicationName_EN.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Application.ApplicationName_EN.ViewAttributes)
        __w.Write(">")
        __w.Write(Application.ApplicationName_EN.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.Show_About.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.Show_About.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(Application.Show_About.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_About.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_About.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.Show_Terms.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.Show_Terms.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(Application.Show_Terms.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_Terms.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_Terms.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.Show_FAQ.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.Show_FAQ.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(Application.Show_FAQ.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_FAQ.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_FAQ.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.Show_The_Travel_System_Website.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.Show_The_Travel_System_Website.CellAttributes)
        __w.Write(">" & vbCrLf)
        If Convert.ToString(Application.Show_The_Travel_System_Website.CurrentValue) = "1" Then
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_The_Travel_System_Website.ListViewValue)
            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        Else
            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
            __w.Write(Application.Show_The_Travel_System_Website.ListViewValue)
            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
        End If
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.ViewsAR.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.ViewsAR.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Application.ViewsAR.ViewAttributes)
        __w.Write(">")
        __w.Write(Application.ViewsAR.ListViewValue)
        __w.Write("</div>" & vbCrLf & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td class=""ewTableHeader"">")
        __w.Write(Application.ViewsEN.FldCaption)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td")
        __w.Write(Application.ViewsEN.CellAttributes)
        __w.Write(">" & vbCrLf & "<div")
        __w.Write(Application.ViewsEN.ViewAttributes)
        __w.Write(">")
        __w.Write(Application.ViewsEN.ListViewValue)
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
