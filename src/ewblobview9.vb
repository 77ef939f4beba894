'
' Base of the blob view page objects: the bytes of a blob field of the row named by the table's
' key, resized when asked (showthumbnail=1, thumbnailwidth, thumbnailheight, interpolation)
'
Partial Public Class AspNetMaker9_Travel_System_Centralized

    ''' <summary>
    ''' A subclass calls Init from its constructor, and the page then calls Page_Init and later
    ''' Page_Main. Page_Main reads the m_Table and m_BlobField that Init stored.
    ''' </summary>
    Public Class cBlobViewPage
        Inherits AspNetMakerPage

        Protected m_BlobField As cField

        ' Set up the page object for a blob field of a table (Nothing if there is none)
        Protected Sub Init(ByVal APage As AspNetMaker9_Travel_System_Centralized, ByVal ATable As cTable, ByVal ABlobField As cField)
            m_ParentPage = APage
            m_Page = Me
            m_PageID = "blobview"
            m_Table = ATable
            m_BlobField = ABlobField
            ' When ewbv9's tbl names no table, ATable is Nothing; the table names and CurrentTable
            ' are then left as they were.
            If ATable IsNot Nothing Then
                m_TableName = ATable.TableName
                m_PageObjName = ATable.TableVar & "_blobview"
                CurrentTable = ATable
            End If
            If Conn Is Nothing Then Conn = New cConnection()
        End Sub

        ' Page_Init
        Public Sub Page_Init()
            CheckSecurity(m_TableName)
            Page_Load()
        End Sub

        Public Sub Page_Main()
            ' OrElse matters here: with no table, ewbv9 also leaves m_BlobField Nothing, so
            ' m_Table.KeyField is never read. The key parameter is named after the key field.
            If m_BlobField Is Nothing OrElse ew_Get(m_Table.KeyField.FldName) = "" Then
                Page_Terminate("") ' Exit
                ew_End()
            End If
            m_Table.KeyField.QueryStringValue = ew_Get(m_Table.KeyField.FldName)
            ' A negative size is clamped to 0; for example, thumbnailwidth=-40 gives Max(-40, 0) =
            ' 0.
            Dim nThumbnailWidth As Integer = Math.Max(ew_ConvertToInt(ew_Get("thumbnailwidth")), 0)
            Dim nThumbnailHeight As Integer = Math.Max(ew_ConvertToInt(ew_Get("thumbnailheight")), 0)
            Dim nInterpolation As Integer = 1
            ' Only "0" and "2" replace the default of 1; interpolation=3 or a missing value keeps
            ' 1.
            If ew_Get("interpolation") = "0" OrElse ew_Get("interpolation") = "2" Then nInterpolation = CInt(ew_Get("interpolation"))
            m_Table.CurrentFilter = m_Table.KeyFilter
            Using rs As SqlClient.SqlDataReader = Conn.GetDataReader(m_Table.SQL)
                ' When no row matches the key, no content type is set and no body is written.
                If rs.Read() Then
                    HttpContext.Current.Response.ContentType = "image/bmp"
                    ' Starts empty so that a NULL blob sends nothing: Length 0 skips both the
                    ' resize and BinaryWrite.
                    Dim arFldData As Byte() = New Byte(-1) {}
                    If Not IsDBNull(rs(m_BlobField.FldName)) Then arFldData = DirectCast(rs(m_BlobField.FldName), Byte())
                    ' The resize happens only when showthumbnail is exactly "1" and there are
                    ' bytes.
                    If ew_Get("showthumbnail") = "1" AndAlso arFldData.Length > 0 Then
                        ew_ResizeBinary(arFldData, nThumbnailWidth, nThumbnailHeight, nInterpolation)
                    End If
                    If arFldData.Length > 0 Then HttpContext.Current.Response.BinaryWrite(arFldData)
                End If
            End Using
        End Sub
    End Class

End Class
