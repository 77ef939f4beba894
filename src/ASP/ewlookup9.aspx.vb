Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ewlookup9
        Inherits Global.ewlookup9

        ''' <summary>
        ''' Shared by all instances. It flips to True after the first constructor has cached the
        ''' resource and the dependencies.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Cached string resource from the first construction, later attached to each instance in
        ''' FrameworkInitialize.
        ''' </summary>
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/ewlookup9.aspx"
            ' Runs on first construction only. It reads the string resource and wraps the page
            ' file and its code-behind as file dependencies.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Admin/ewlookup9.aspx"
                dependencies(1) = "~/Admin/ewlookup9.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' The timeout is in seconds and is set on every construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ewlookup9)
            ' UTF-8 (65001) is set before InitializeCulture.
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant.
            Return 5381
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
