' Sets up a page tied to one admin .aspx path, whose request timeout is raised each time it is
' constructed. The first instance reads a string resource and wraps the .aspx and .vb paths into
' shared fields so later instances can reuse them. FrameworkInitialize passes those shared values
' to each instance, before and after building the control tree.
Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class SocialNetwork_SocialNetworkIcon_bv
        Inherits Global.SocialNetwork_SocialNetworkIcon_bv

        ''' <summary>
        ''' Shared by all instances; once True, the resource and dependency fields are reused
        ''' instead of being read again.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/SocialNetwork_SocialNetworkIcon_bv.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(1) As String
                dependencies(0) = "~/Admin/SocialNetwork_SocialNetworkIcon_bv.aspx"
                dependencies(1) = "~/Admin/SocialNetwork_SocialNetworkIcon_bv.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is in seconds, so 30000000 is roughly 347 days; it is set for every
            ' instance, outside the one-time block.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As SocialNetwork_SocialNetworkIcon_bv)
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
            Return 5381
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
