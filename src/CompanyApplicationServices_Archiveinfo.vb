Partial Public Class AspNetMaker9_Travel_System_Centralized

    '
    ' Table CompanyApplicationServices_Archive
    '
    Public Class cCompanyApplicationServices_Archive
        Inherits cTable

        ''' <summary>
        ''' Declares the same columns as CompanyApplicationServices and adds ArchiveID, so a row of
        ''' either table can be matched field by field.
        ''' </summary>
        Public ArchiveID As cField
        Public CompanyApplicationServicesID As cField
        Public CompanyID As cField
        Public ApplicationID As cField
        Public ApplicationServiceID As cField
        Public FromDate As cField
        Public ToDate As cField
        Public IsActive As cField
        Public IsPaid As cField
        Public zEmail As cField

        Public Sub New(ByVal APage As AspNetMakerPage)
            MyBase.New("CompanyApplicationServices_Archive", "CompanyApplicationServices_Archive")
            ArchiveID = AddField("ArchiveID", EW_DATATYPE_NUMBER)
            CompanyApplicationServicesID = AddField("CompanyApplicationServicesID", EW_DATATYPE_NUMBER)
            ' The last two arguments name the Company table and its Name_Unused column as the
            ' lookup that gives this key its display value.
            CompanyID = AddField("CompanyID", EW_DATATYPE_NUMBER, "Company", "Name_Unused")
            ApplicationID = AddField("ApplicationID", EW_DATATYPE_NUMBER, "Application", "ApplicationName")
            ApplicationServiceID = AddField("ApplicationServiceID", EW_DATATYPE_NUMBER, "ApplicationService", "Name")
            FromDate = AddField("FromDate", EW_DATATYPE_DATE)
            ToDate = AddField("ToDate", EW_DATATYPE_DATE)
            ' In a grid, a ticked box posts "1" and any other value is restored as "0".
            IsActive = AddField("IsActive", EW_DATATYPE_BOOLEAN)
            IsPaid = AddField("IsPaid", EW_DATATYPE_BOOLEAN)
            ' The member is zEmail, but the field and column name is Email, so grid form keys
            ' built from the field name read x_Email and o_Email.
            zEmail = AddField("Email", EW_DATATYPE_STRING)
        End Sub
    End Class

End Class
