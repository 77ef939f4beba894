Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class login
        Inherits Global.login

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/login.aspx"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As login)
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
            ' Installs __Render__control1, which writes the entire login document.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes a complete HTML document: a localised title and heading, any message, then a form
        ''' that posts back to login.aspx with username, password and rememberme fields and a submit
        ''' button. Every visible label comes from Language.Phrase.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head><meta charset=""utf-8"" /><title>")
            __w.Write(Language.Phrase("Login"))
            __w.Write("</title></head>" & vbCrLf & "<body>" & vbCrLf & "<p class=""aspnetmaker ewTitle"">")
            __w.Write(Language.Phrase("Login"))
            __w.Write("</p>" & vbCrLf)
            ' Called between the heading and the form, so its output appears above the inputs.
            login_page.ShowMessage()
            ' The form posts to login.aspx by POST. The input names username, password, rememberme
            ' and btnsubmit are the keys the posted request carries.
            __w.Write(vbCrLf & "<form name=""flogin"" id=""flogin"" action=""login.aspx"" method=""post"">" & vbCrLf & "<table class=""ewBasicTable"">" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td><label for=""username"">")
            __w.Write(Language.Phrase("Username"))
            __w.Write("</label></td>" & vbCrLf & vbTab & vbTab & "<td><input type=""text"" name=""username"" id=""username"" size=""20"" value=""")
            ' Refills the username box with the page's Username, HTML-encoded so that quotes or
            ' angle brackets cannot break out of the value attribute.
            __w.Write(ew_HtmlEncode(login_page.Username))
            __w.Write(""" /></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td><label for=""password"">")
            __w.Write(Language.Phrase("Password"))
            ' The password input is written with no value attribute, so a posted password is never
            ' echoed back. The rememberme checkbox sends "a" only when it is ticked.
            __w.Write("</label></td>" & vbCrLf & vbTab & vbTab & "<td><input type=""password"" name=""password"" id=""password"" size=""20"" /></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & "<td><label><input type=""checkbox"" name=""rememberme"" id=""rememberme"" value=""a"" />")
            __w.Write(Language.Phrase("RememberMe"))
            __w.Write("</label></td>" & vbCrLf & vbTab & "</tr>" & vbCrLf & "</table>" & vbCrLf & "<input type=""submit"" name=""btnsubmit"" id=""btnsubmit"" value=""")
            __w.Write(Language.Phrase("Login"))
            __w.Write(""" />" & vbCrLf & "</form>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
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
