Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class masterdetail
        Inherits Global.masterdetail

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/masterdetail.aspx"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As masterdetail)
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head><meta charset=""utf-8"" /><title>")
            ' The page title is the showmaster value from ew_Get, HTML-encoded before it is
            ' written.
            __w.Write(ew_HtmlEncode(ew_Get("showmaster")))
            __w.Write("</title></head>" & vbCrLf & "<body>" & vbCrLf)
            ' The child controls of parameterContainer are rendered first, so their output comes
            ' before any embedded grid.
            For Each ctrl As System.Web.UI.Control In parameterContainer.Controls
                ctrl.RenderControl(__w)
            Next
            ' The grid section is written only when ew_Get returns a non-empty grid value;
            ' otherwise the body holds just the child controls.
            If ew_NotEmpty(ew_Get("grid")) Then
                __w.Write("<form method=""post"">" & vbCrLf)
                ' GetFileName keeps only the last path segment, so for example "sub/x.aspx"
                ' executes "~/Admin/x.aspx". Server.Execute writes that page's output into the
                ' same writer, inside the form.
                Server.Execute("~/Admin/" & IO.Path.GetFileName(ew_Get("grid")), __w)
                ' A single submit button, labelled with the SaveBtn phrase, follows the embedded
                ' grid in the same form.
                __w.Write("<input type=""submit"" name=""btnsubmit"" id=""btnsubmit"" value=""")
                __w.Write(Language.Phrase("SaveBtn"))
                __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf)
            End If
            __w.Write("</body>" & vbCrLf & "</html>" & vbCrLf)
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
