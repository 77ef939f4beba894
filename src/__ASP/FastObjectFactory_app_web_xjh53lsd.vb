' Creates page objects through a set of shared functions. Each function builds one page class with
' its parameterless constructor and returns it typed only as Object. Callers pick a page by
' picking a function, with no lookup table, naming scheme or shared state involved. One of these
' functions creates the company dictionary grid page.
Namespace __ASP
    Friend Class FastObjectFactory_app_web_xjh53lsd
        ''' <summary>
        ''' The private constructor means the class is never instantiated, so its functions can only
        ''' be called through the class name. Friend keeps the class inside this assembly.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Every call builds a new instance, and nothing is cached or reused. The return type is
        ''' Object, so a caller must cast the result to ASP.CompanyApplicationServices_Archivegrid
        ''' before using members specific to that page.
        ''' </summary>
        Public Shared Function Create_ASP_CompanyApplicationServices_Archivegrid() As Object
            Return New ASP.CompanyApplicationServices_Archivegrid
        End Function

        Public Shared Function Create_ASP_ApplicationPhotogrid() As Object
            Return New ASP.ApplicationPhotogrid
        End Function

        ''' <summary>
        ''' This returns a fresh CompanyDictionarygrid. Its own Page_Load later builds the grid
        ''' object and makes it the current page.
        ''' </summary>
        Public Shared Function Create_ASP_CompanyDictionarygrid() As Object
            Return New ASP.CompanyDictionarygrid
        End Function

        Public Shared Function Create_ASP_CompanyFAQmaster() As Object
            Return New ASP.CompanyFAQmaster
        End Function

        Public Shared Function Create_ASP_ewlookup9() As Object
            Return New ASP.ewlookup9
        End Function

        Public Shared Function Create_ASP_CompanyBranchmaster() As Object
            Return New ASP.CompanyBranchmaster
        End Function

        Public Shared Function Create_ASP_ewbv9() As Object
            Return New ASP.ewbv9
        End Function

        Public Shared Function Create_ASP_Companymaster() As Object
            Return New ASP.Companymaster
        End Function

        Public Shared Function Create_ASP_Applicationmaster() As Object
            Return New ASP.Applicationmaster
        End Function

        Public Shared Function Create_ASP_City_Photo_bv() As Object
            Return New ASP.City_Photo_bv
        End Function

        Public Shared Function Create_ASP_CompanyTermsDictionarygrid() As Object
            Return New ASP.CompanyTermsDictionarygrid
        End Function

        Public Shared Function Create_ASP_ApplicationDetails_Photo_bv() As Object
            Return New ASP.ApplicationDetails_Photo_bv
        End Function

        Public Shared Function Create_ASP_SocialNetwork_SocialNetworkIcon_bv() As Object
            Return New ASP.SocialNetwork_SocialNetworkIcon_bv
        End Function

        Public Shared Function Create_ASP_CompanyApplicationServicesmaster() As Object
            Return New ASP.CompanyApplicationServicesmaster
        End Function

        Public Shared Function Create_ASP_ApplicationDetailsgrid() As Object
            Return New ASP.ApplicationDetailsgrid
        End Function
    End Class
End Namespace
