Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.Linq
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AspNetMaker9_Travel_System_Centralized

Namespace ASP
    ''' <summary>
    ''' ApplicationPhotogrid writes the grid of ApplicationPhoto records as HTML to the
    ''' HtmlTextWriter it is given. The constructor fills the shared resource and dependency fields
    ''' once. FrameworkInitialize hands those fields to the page and installs __Render__control1 as
    ''' the render delegate. That method reads mode, action and row counters from ApplicationPhoto
    ''' and ApplicationPhoto_grid, and changes several of those counters as it writes.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ApplicationPhotogrid
        Inherits Global.ApplicationPhotogrid

        ''' <summary>
        ''' These shared fields are filled by the first instance constructed and reused by every
        ''' later instance of the page. The check is not synchronized.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds whatever ReadStringResource returned. FrameworkInitialize passes it to
        ''' SetStringResourcePointer with offset 0 on every instance, and the offset and length
        ''' pairs given to WriteUTF8ResourceString index into it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the two dependency paths. Each instance passes this same
        ''' object to AddWrappedFileDependencies in FrameworkInitialize, so the list is built once
        ''' and then shared.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs once for each page instance. Because __initialized is read and written without a
        ''' lock, two instances built at the same moment can both run the setup block, and each then
        ''' assigns the shared fields in turn.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' This virtual path is repeated as the first dependency below, so the two strings have
            ' to change together if the page moves.
            Me.AppRelativeVirtualPath = "~/Admin/ApplicationPhotogrid.aspx"
            If Not __initialized Then
                ' The resource must be read before FrameworkInitialize passes it to
                ' SetStringResourcePointer; the render method writes page text from it.
                __stringResource = Me.ReadStringResource()
                ' VB array bounds are upper bounds, so dependencies(1) holds two slots, indexes 0
                ' and 1.
                Dim dependencies(1) As String
                dependencies(0) = "~/Admin/ApplicationPhotogrid.aspx"
                dependencies(1) = "~/Admin/ApplicationPhotogrid.aspx.vb"
                ' Both the markup file and this file are registered as dependencies of the page.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields are assigned. If either call
                ' throws, __initialized stays False and the next construction runs the block
                ' again.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds; 30,000,000 seconds is about 347 days. It is set on
            ' every construction.
            Me.Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Called only from FrameworkInitialize with Me as the argument, so __ctrl and Me are the
        ''' same page. The CodePage and the render delegate are set on __ctrl, while
        ''' InitializeCulture runs on Me.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ApplicationPhotogrid)
            ' Code page 65001 is UTF-8, matching the UTF-8 resource writes in the render method.
            __ctrl.CodePage = 65001
            ' InitializeCulture runs here, during FrameworkInitialize and before any rendering.
            ' Culture-dependent formatting done while the render method writes therefore uses the
            ' culture it sets.
            Me.InitializeCulture()
            ' The page renders through this delegate instead of a child control tree.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the page in a fixed order. First comes the validation script, unless the page is
        ''' being exported. Then the title, page header and message, the upper panel and the column
        ''' headers. After that, one row for each pass of the record loop, then the template row in
        ''' add, copy and edit modes. Last come the hidden post fields, the lower panel and the
        ''' footer. All state comes from ApplicationPhoto and ApplicationPhoto_grid, and the method
        ''' sets their StartRec, StopRec, RecCnt, RowCnt, RowIndex and KeyCount as it goes.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The client script and validation setup are written only when the page is not being
            ' exported.
            If ew_Empty(ApplicationPhoto.Export) Then
                ' The offset and length select a block of page text from the string resource
                ' loaded in the constructor. They must stay in step with that resource.
                Me.WriteUTF8ResourceString(__w, 3566, 1168, True)
                __w.Write(ew_JsEncode2(ApplicationPhoto.ApplicationID.FldCaption))
                ' Each literal closes a JavaScript string opened by the chunk before it. Every
                ' caption written between them goes through ew_JsEncode2 because it lands inside a
                ' script string literal.
                __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Name_AR""];" & vbCrLf & vbTab & vbTab & "if (elm && !ew_HasValue(elm))" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, ewLanguage.Phrase(""EnterRequiredField"") + "" - ")
                ' The script finds each input as "x" + infix + "_Name_AR", the same shape the row
                ' cells use for their names, "x" & RowIndex & "_Name_AR". The client infix
                ' therefore has to hold the row index for the required check to find the field,
                ' and renaming either side breaks that check.
                __w.Write(ew_JsEncode2(ApplicationPhoto.Name_AR.FldCaption))
                ' The Sort check skips hidden inputs, so only a visible Sort field must hold an
                ' integer.
                __w.Write(""");" & vbCrLf & vbTab & vbTab & "elm = fobj.elements[""x"" + infix + ""_Sort""];" & vbCrLf & vbTab & vbTab & "if (elm && elm.type != ""hidden"" && !ew_CheckInteger(elm.value)) // skip hidden field" & vbCrLf & vbTab & vbTab & vbTab & "return ew_OnError(this, elm, """)
                ' The Sort check reports the field's own FldErrMsg, not the EnterRequiredField
                ' phrase plus a caption that the required checks use.
                __w.Write(ew_JsEncode2(ApplicationPhoto.Sort.FldErrMsg))
                ' The two chunks sit next to each other in the resource: 3566 + 1168 = 4734, and
                ' this chunk ends at 4734 + 1393 = 6127. Changing either pair shifts which text is
                ' written.
                Me.WriteUTF8ResourceString(__w, 4734, 1393, True)
                ' This sets a property on the client object ApplicationPhoto_grid, so that object
                ' must already exist in the page script when this runs in the browser.
                __w.Write(vbCrLf & "ApplicationPhoto_grid.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
                ' This block ends the script with "//-->" and "</script>". In export mode the
                ' whole branch is skipped, so no partial script is left open.
                __w.Write(vbCrLf & "// search highlight properties" & vbCrLf & "ApplicationPhoto_grid.ShowHighlightText = ewLanguage.Phrase(""ShowHighlight"");" & vbCrLf & "ApplicationPhoto_grid.HideHighlightText = ewLanguage.Phrase(""HideHighlight"");" & vbCrLf & "//-->" & vbCrLf & "</script>" & vbCrLf)
            End If
            ' Copy mode loads the existing records and offers every one of them as a new row.
            ' Plain grid add instead shows GridAddRowCount blank rows.
            If ApplicationPhoto.CurrentAction = "gridadd" Then
                If ApplicationPhoto.CurrentMode = "copy" Then
                    ' TotalRecs is read straight after this load, so the count it holds at that
                    ' point decides how many copied rows appear.
                    ApplicationPhoto_grid.Recordset = ApplicationPhoto_grid.LoadRecordset()
                    ApplicationPhoto_grid.StartRec = 1
                    ' DisplayRecs is set to TotalRecs, so all loaded records appear on one page
                    ' with no paging.
                    ApplicationPhoto_grid.DisplayRecs = ApplicationPhoto_grid.TotalRecs
                Else
                    ' "0=1" matches no row, so any later load for this grid returns no data while
                    ' blank add rows are shown.
                    ApplicationPhoto.CurrentFilter = "0=1"
                    ApplicationPhoto_grid.StartRec = 1
                    ' For example, GridAddRowCount 3 gives DisplayRecs 3. TotalRecs and StopRec
                    ' below then also become 3, and the loop writes three default rows with
                    ' indexes 1 to 3.
                    ApplicationPhoto_grid.DisplayRecs = ApplicationPhoto.GridAddRowCount
                End If
                ' Both gridadd branches end with TotalRecs, StopRec and DisplayRecs equal. In copy
                ' mode DisplayRecs was taken from TotalRecs, so TotalRecs keeps its value.
                ApplicationPhoto_grid.TotalRecs = ApplicationPhoto_grid.DisplayRecs
                ApplicationPhoto_grid.StopRec = ApplicationPhoto_grid.DisplayRecs
            Else
                ' Every action other than gridadd, including gridedit, "F" and a plain listing,
                ' loads the recordset and starts at record 1. StopRec is left for the reset that
                ' follows the header.
                ApplicationPhoto_grid.Recordset = ApplicationPhoto_grid.LoadRecordset()
                ApplicationPhoto_grid.StartRec = 1
                ApplicationPhoto_grid.DisplayRecs = ApplicationPhoto_grid.TotalRecs
            End If
            ' The title is built from the mode phrase (Add for add and copy, Edit for edit,
            ' nothing otherwise), a non-breaking space, the TblTypeTABLE phrase and the table
            ' caption. In a plain listing the title therefore begins with the space.
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            If ApplicationPhoto.CurrentMode = "add" OrElse ApplicationPhoto.CurrentMode = "copy" Then
                __w.Write(Language.Phrase("Add"))
            ElseIf ApplicationPhoto.CurrentMode = "edit" Then
                __w.Write(Language.Phrase("Edit"))
            End If
            __w.Write("&nbsp;")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(ApplicationPhoto.TableCaption)
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' ShowPageHeader and ShowMessage take no writer, so whatever they produce does not
            ' pass through __w. Its position relative to this method's output depends on where
            ' those calls send it.
            ApplicationPhoto_grid.ShowPageHeader()
            ApplicationPhoto_grid.ShowMessage()
            ' This outer table holds the upper panel, the middle panel with the grid and the lower
            ' panel in a single cell. It is closed just before the page footer.
            __w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
            If ApplicationPhoto.CurrentMode = "add" OrElse ApplicationPhoto.CurrentMode = "copy" OrElse ApplicationPhoto.CurrentMode = "edit" Then
                ' Under action "F", the add-row links are not offered.
                If ApplicationPhoto.CurrentAction <> "F" Then
                    ' The upper panel and the lower panel after the grid use the same conditions
                    ' and the same link markup, so the two blocks are kept identical.
                    __w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
                    ' The link appears only when AllowAddDeleteRow and Security.CanAdd are both
                    ' true. Its href is javascript:void(0), so clicking it runs the client
                    ' function ew_AddGridRow and does not navigate.
                    If ApplicationPhoto.AllowAddDeleteRow AndAlso Security.CanAdd Then
                        __w.Write(vbCrLf & "<span class=""aspnetmaker"">" & vbCrLf & "<a href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                        __w.Write(Language.Phrase("AddBlankRow"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "</span>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' The data-row*class attributes carry the CSS class names for highlighted, selected
            ' and edited rows. ewTableEditRow is also the CssClass given to editable rows when
            ' CurrentAction is "edit". The middle panel div opened here is closed right after the
            ' detailpage hidden field.
            __w.Write(vbCrLf & "<div id=""gmp_ApplicationPhoto"" class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
            ' TableCustomInnerHtml is written as it stands, directly after the table tag and
            ' before the thead.
            __w.Write(ApplicationPhoto.TableCustomInnerHtml)
            __w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            ' List options are rendered before the header so that their header cells exist for the
            ' left and right Render calls.
            ApplicationPhoto_grid.RenderListOptions()
            ' ListOptions.Render takes no writer. This left header call and the right one after
            ' the last column frame the data columns.
            ApplicationPhoto_grid.ListOptions.Render("header", "left")
            ' Header cells follow a fixed column order: ApplicationID, Name_AR, Name_EN, Sort,
            ' Show. The data rows and the template row repeat that order and test the same Visible
            ' flag for each column, so a column is shown or hidden as a whole.
            If ApplicationPhoto.ApplicationID.Visible Then
                ' An empty SortUrl means the column cannot be sorted, so only the caption is
                ' written. A Sort value other than "ASC" or "DESC" shows no arrow.
                If ApplicationPhoto.SortUrl(ApplicationPhoto.ApplicationID) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(ApplicationPhoto.ApplicationID.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    ' A sortable header is a nested table: the caption cell plus a 10px cell that
                    ' holds the sort arrow image, if there is one.
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(ApplicationPhoto.ApplicationID.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If ApplicationPhoto.ApplicationID.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf ApplicationPhoto.ApplicationID.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Name_AR, Name_EN, Sort and Show repeat the ApplicationID header pattern; only the
            ' field object changes.
            If ApplicationPhoto.Name_AR.Visible Then
                If ApplicationPhoto.SortUrl(ApplicationPhoto.Name_AR) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(ApplicationPhoto.Name_AR.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(ApplicationPhoto.Name_AR.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If ApplicationPhoto.Name_AR.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf ApplicationPhoto.Name_AR.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            If ApplicationPhoto.Name_EN.Visible Then
                If ApplicationPhoto.SortUrl(ApplicationPhoto.Name_EN) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(ApplicationPhoto.Name_EN.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(ApplicationPhoto.Name_EN.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If ApplicationPhoto.Name_EN.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf ApplicationPhoto.Name_EN.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' Here the column named Sort is tested through its own Sort property, which holds that
            ' column's sort direction. The two are different things.
            If ApplicationPhoto.Sort.Visible Then
                If ApplicationPhoto.SortUrl(ApplicationPhoto.Sort) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(ApplicationPhoto.Sort.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(ApplicationPhoto.Sort.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If ApplicationPhoto.Sort.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf ApplicationPhoto.Sort.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            If ApplicationPhoto.Show.Visible Then
                If ApplicationPhoto.SortUrl(ApplicationPhoto.Show) = "" Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>")
                    __w.Write(ApplicationPhoto.Show.FldCaption)
                    __w.Write("</td>" & vbCrLf & vbTab)
                Else
                    __w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>")
                    __w.Write(ApplicationPhoto.Show.FldCaption)
                    __w.Write("</td><td style=""width: 10px;"">")
                    If ApplicationPhoto.Show.Sort = "ASC" Then
                        __w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
                    ElseIf ApplicationPhoto.Show.Sort = "DESC" Then
                        __w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
                    End If
                    __w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
                End If
            End If
            ' The right-side options close the header row after the last visible column.
            ApplicationPhoto_grid.ListOptions.Render("header", "right")
            ' The tbody opened here stays open through the data rows and the template row, and is
            ' closed together with the table.
            __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
            ' This resets the bounds computed above: StartRec is always 1, and StopRec becomes
            ' TotalRecs. In gridadd, TotalRecs was set to the display count, so StopRec stays the
            ' same there.
            ApplicationPhoto_grid.StartRec = 1
            ApplicationPhoto_grid.StopRec = ApplicationPhoto_grid.TotalRecs
            ' ObjForm can be Nothing on a first request. Only then does the posted key_count
            ' lookup get skipped.
            If ObjForm IsNot Nothing Then
                ' Index is set to 0 before key_count is looked up, so the lookup does not use a
                ' row index left by any earlier form reads.
                ObjForm.Index = 0
                ' On a post back in gridadd, gridedit or "F", the posted key_count replaces
                ' TotalRecs as the row bound. The grid then re-renders as many rows as the browser
                ' sent, including rows added on the client. For example, 3 blank rows plus 2 added
                ' rows post key_count 5, so 5 rows come back.
                If ObjForm.HasValue("key_count") AndAlso (ApplicationPhoto.CurrentAction = "gridadd" OrElse ApplicationPhoto.CurrentAction = "gridedit" OrElse ApplicationPhoto.CurrentAction = "F") Then
                    ' The value set here is replaced on the first row pass of a grid action,
                    ' because the loop assigns KeyCount from RowIndex on each row.
                    ApplicationPhoto_grid.KeyCount = ew_ConvertToInt(ObjForm.GetValue("key_count"))
                    ApplicationPhoto_grid.StopRec = ApplicationPhoto_grid.KeyCount
                End If
            End If
            ' When rows are present, only the skip loop runs. Otherwise, if rows cannot be added
            ' or deleted and StopRec is still 0, StopRec falls back to GridAddRowCount. For
            ' example, an empty result with GridAddRowCount 3 makes StopRec 3.
            If ApplicationPhoto_grid.Recordset IsNot Nothing AndAlso ApplicationPhoto_grid.Recordset.HasRows Then
                ' With StartRec fixed at 1 this loop runs zero times. Any records it did skip
                ' would still be counted in RecCnt, keeping the main loop bound relative to the
                ' first record.
                For skipIndex As Integer = 1 To ApplicationPhoto_grid.StartRec - 1
                    If ApplicationPhoto_grid.Recordset.Read() Then
                        ApplicationPhoto_grid.RecCnt += 1
                    End If
                Next
            ElseIf Not ApplicationPhoto.AllowAddDeleteRow AndAlso ApplicationPhoto_grid.StopRec = 0 Then
                ApplicationPhoto_grid.StopRec = ApplicationPhoto.GridAddRowCount
            End If
            ' RenderRow runs once with RowType 6 before any data row; each row in the loop then
            ' sets its own RowType.
            ApplicationPhoto.RowType = 6
            ' This RenderRow runs after the header has already been written to __w, so it cannot
            ' change the header cells above.
            ApplicationPhoto.ResetAttrs()
            ApplicationPhoto_grid.RenderRow()
            ' RowCnt restarts at 0 so that row anchors count from 1.
            ApplicationPhoto_grid.RowCnt = 0
            ' RowIndex starts at 0 so the first increment in the loop gives 1. Posted field names
            ' like x1_Name_AR therefore start at 1, matching ObjForm.Index.
            If ApplicationPhoto.CurrentAction = "gridadd" Then ApplicationPhoto_grid.RowIndex = 0
            If ApplicationPhoto.CurrentAction = "gridedit" Then ApplicationPhoto_grid.RowIndex = 0
            ' bEof stays False in plain gridadd, because no Read is attempted there.
            Dim bEof As Boolean = False
            ' The loop makes StopRec - RecCnt passes. With RecCnt 0 and StopRec 5 it writes up to
            ' five rows, indexed 1 to 5 in the grid actions, and a pass still happens after Read
            ' has failed.
            While ApplicationPhoto_grid.RecCnt < ApplicationPhoto_grid.StopRec
                ' Plain gridadd never loads a recordset above, so it is not read here. Copy mode
                ' and every other action read one record per row.
                If ApplicationPhoto.CurrentAction <> "gridadd" OrElse ApplicationPhoto.CurrentMode = "copy" Then
                    ' bEof latches: once Read returns False, no further Read is attempted on later
                    ' rows.
                    If Not bEof Then bEof = Not ApplicationPhoto_grid.Recordset.Read()
                End If
                ' RecCnt grows on every pass whether or not a record was read, so the loop ends
                ' after the set number of passes. In plain gridadd this is what produces the blank
                ' rows.
                ApplicationPhoto_grid.RecCnt += 1
                ' StartRec is 1 here, so this test holds from the first pass on.
                If ApplicationPhoto_grid.RecCnt >= ApplicationPhoto_grid.StartRec Then
                    ApplicationPhoto_grid.RowCnt += 1
                    ' Outside gridadd, gridedit and "F", neither RowIndex nor RowAction is
                    ' assigned in the loop. RowAction therefore keeps whatever value it already
                    ' held when the delete filter below checks it.
                    If ApplicationPhoto.CurrentAction = "gridadd" OrElse ApplicationPhoto.CurrentAction = "gridedit" OrElse ApplicationPhoto.CurrentAction = "F" Then
                        ' RowIndex is not a plain integer, because it later takes the string
                        ' "$rowindex$". Hence the conversion before adding 1. ObjForm.Index is set
                        ' to the same number so that field lookups read this row's posted values,
                        ' e.g. row 2 reads x2_/o2_/k_ fields.
                        ApplicationPhoto_grid.RowIndex = ew_ConvertToInt(ApplicationPhoto_grid.RowIndex) + 1
                        ObjForm.Index = ew_ConvertToInt(ApplicationPhoto_grid.RowIndex)
                        ' A per-row k_action posted by the browser takes precedence. Without one,
                        ' gridadd rows default to "insert" and other actions to an empty action.
                        If ObjForm.HasValue("k_action") Then
                            ' ObjForm.Index already points at this row, so k_action is the row's
                            ' own posted action. CStr turns it into the string the filters below
                            ' compare.
                            ApplicationPhoto_grid.RowAction = CStr(ObjForm.GetValue("k_action"))
                        ElseIf ApplicationPhoto.CurrentAction = "gridadd" Then
                            ApplicationPhoto_grid.RowAction = "insert"
                        Else
                            ApplicationPhoto_grid.RowAction = ""
                        End If
                    End If
                    ' KeyCount follows the last numeric RowIndex rendered. It is written into the
                    ' key_count hidden field after the loop, which tells the next post how many
                    ' indexed rows to read. The template row below sets RowIndex to a string but
                    ' never touches KeyCount, so the two must stay separate.
                    ApplicationPhoto_grid.KeyCount = ew_ConvertToInt(ApplicationPhoto_grid.RowIndex)
                    ' Attributes and CSS class are reset per row so values from the previous row
                    ' do not carry over.
                    ApplicationPhoto.ResetAttrs()
                    ApplicationPhoto.CssClass = ""
                    If ApplicationPhoto.CurrentAction = "gridadd" Then
                        If ApplicationPhoto.CurrentMode = "copy" AndAlso Not bEof Then
                            ' While records remain, each copy row takes its values and its old key
                            ' from the current record. Once bEof latches, later rows fall back to
                            ' defaults. For example, 2 records with a posted key_count of 4 give
                            ' two copied rows and two default rows.
                            ApplicationPhoto_grid.LoadRowValues(ApplicationPhoto_grid.Recordset)
                            ApplicationPhoto_grid.SetRecordKey(ApplicationPhoto_grid.RowOldKey, ApplicationPhoto_grid.Recordset)
                        Else
                            ApplicationPhoto_grid.LoadDefaultValues()
                            ' The old key is cleared so that a default row does not carry the key
                            ' of a row copied before it.
                            ApplicationPhoto_grid.RowOldKey = ""
                        End If
                    Else
                        ApplicationPhoto_grid.LoadRowValues(ApplicationPhoto_grid.Recordset)
                    End If
                    ' RowType 1 is the read-only layout; gridadd always uses 2, and gridedit picks
                    ' 2 or 3 below.
                    ApplicationPhoto.RowType = EW_ROWTYPE_VIEW
                    ' Only gridadd is forced to the add layout here. gridedit chooses between add
                    ' and edit further down, and every other action keeps the view layout.
                    If ApplicationPhoto.CurrentAction = "gridadd" Then ApplicationPhoto.RowType = EW_ROWTYPE_ADD
                    ' Posted values are put back into a gridadd row only after a cancelled event,
                    ' and only when the row was not posted as blank (k_blankrow). A blank row
                    ' keeps its defaults.
                    If ApplicationPhoto.CurrentAction = "gridadd" AndAlso ApplicationPhoto.EventCancelled AndAlso Not ObjForm.HasValue("k_blankrow") Then
                        ApplicationPhoto_grid.RestoreCurrentRowFormValues(ApplicationPhoto_grid.RowIndex)
                    End If
                    If ApplicationPhoto.CurrentAction = "gridedit" Then
                        If ApplicationPhoto.EventCancelled Then ApplicationPhoto_grid.RestoreCurrentRowFormValues(ApplicationPhoto_grid.RowIndex)
                        ' In gridedit, a row posted with action "insert" renders with the insert
                        ' layout (RowType 2, with o-fields). All other rows use the edit layout.
                        If ApplicationPhoto_grid.RowAction = "insert" Then
                            ApplicationPhoto.RowType = EW_ROWTYPE_ADD
                        Else
                            ApplicationPhoto.RowType = EW_ROWTYPE_EDIT
                        End If
                    End If
                    If ApplicationPhoto.CurrentAction = "gridedit" Then
                        If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT OrElse ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                            If ApplicationPhoto.EventCancelled Then ApplicationPhoto_grid.RestoreCurrentRowFormValues(ApplicationPhoto_grid.RowIndex)
                        End If
                    End If
                    ' EditRowCnt counts only rows rendered with RowType 3; insert rows in gridedit
                    ' are not counted.
                    If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                        ApplicationPhoto_grid.EditRowCnt += 1
                    End If
                    ' For action "F", every row is refilled from the posted form whether or not
                    ' the event was cancelled.
                    If ApplicationPhoto.CurrentAction = "F" Then ApplicationPhoto_grid.RestoreCurrentRowFormValues(ApplicationPhoto_grid.RowIndex)
                    ' Add and edit rows get their attributes cleared, and get the ewTableEditRow
                    ' class only when CurrentAction is "edit". View rows have their attributes
                    ' cleared below, with no row index data.
                    If ApplicationPhoto.RowType = EW_ROWTYPE_ADD OrElse ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                        If ApplicationPhoto.CurrentAction = "edit" Then
                            ew_SetAttr(ApplicationPhoto.RowAttrs, Nothing)
                            ApplicationPhoto.CssClass = "ewTableEditRow"
                        Else
                            ew_SetAttr(ApplicationPhoto.RowAttrs, Nothing)
                        End If
                        ' data-rowindex and the r{n}_ApplicationPhoto id are added only when
                        ' RowIndex has a value. In a plain view, RowIndex is never set in this
                        ' loop, so rows carry neither attribute.
                        If ew_NotEmpty(ApplicationPhoto_grid.RowIndex) Then
                            ApplicationPhoto.RowAttrs("data-rowindex") = ApplicationPhoto_grid.RowIndex
                            ApplicationPhoto.RowAttrs("id") = "r" & ApplicationPhoto_grid.RowIndex & "_ApplicationPhoto"
                        End If
                    Else
                        ew_SetAttr(ApplicationPhoto.RowAttrs, Nothing)
                    End If
                    ' RenderRow runs once RowType and the row's values are settled, and
                    ' RenderListOptions runs after it. The cells below read field values and
                    ' attribute strings after both calls.
                    ApplicationPhoto_grid.RenderRow()
                    ApplicationPhoto_grid.RenderListOptions()
                    ' Rows whose action is delete or insertdelete are not written. Neither are
                    ' inserted rows left empty under action "F". Their indexes are still consumed,
                    ' so RowIndex values in the output can have gaps.
                    If ApplicationPhoto_grid.RowAction <> "delete" AndAlso ApplicationPhoto_grid.RowAction <> "insertdelete" AndAlso Not (ApplicationPhoto_grid.RowAction = "insert" AndAlso ApplicationPhoto.CurrentAction = "F" AndAlso ApplicationPhoto_grid.EmptyRow()) Then
                        ' RowAttributes is the string form of the RowAttrs set above, written
                        ' inside the opening tr tag.
                        __w.Write(vbCrLf & vbTab & "<tr")
                        __w.Write(ApplicationPhoto.RowAttributes)
                        __w.Write(">" & vbCrLf)
                        ApplicationPhoto_grid.ListOptions.Render("body", "left")
                        ' Each body cell writes one of three layouts chosen by RowType: add (input
                        ' plus o-field), edit (input only) or view (text plus hidden x- and
                        ' o-fields). RowType was set to one of these three before RenderRow.
                        If ApplicationPhoto.ApplicationID.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            ' Data-row cells carry CellAttributes; template-row cells do not.
                            __w.Write(ApplicationPhoto.ApplicationID.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                ' When ApplicationID has a SessionValue, the value is fixed. It is
                                ' shown as text and posted through a hidden x-field rather than a
                                ' select, so the user cannot change it.
                                If ew_NotEmpty(ApplicationPhoto.ApplicationID.SessionValue) Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(ApplicationPhoto.ApplicationID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" name=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" value=""")
                                    ' Values placed inside value attributes go through
                                    ' ew_HtmlEncode, so a quote in the data cannot end the
                                    ' attribute early.
                                    __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.CurrentValue))
                                    __w.Write(""">" & vbCrLf)
                                Else
                                    ' With RowIndex 2 the select gets the id and name
                                    ' x2_ApplicationID. That is the name read back when
                                    ' ObjForm.Index is 2.
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" name=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID""")
                                    __w.Write(ApplicationPhoto.ApplicationID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    ' emptywrk stays True when no option matches the current
                                    ' value. OldValue is then cleared so the o-field posts an
                                    ' empty old value. It also stays True when EditValue is not an
                                    ' ArrayList, which leaves the select with no options.
                                    emptywrk = True
                                    If ew_IsArrayList(ApplicationPhoto.ApplicationID.EditValue) Then
                                        alwrk = CType(ApplicationPhoto.ApplicationID.EditValue, ArrayList)
                                        ' An empty ArrayList gives the range 0 To -1, so no
                                        ' options are written and emptywrk stays True.
                                        For addOptionIndex As Integer = 0 To alwrk.Count - 1
                                            odwrk = CType(alwrk(addOptionIndex), OrderedDictionary)
                                            ' Option key is entry 0 and option text is entry 1 of
                                            ' each OrderedDictionary. Only entry 0 is compared
                                            ' with CurrentValue.
                                            If ew_SameStr(odwrk(0), ApplicationPhoto.ApplicationID.CurrentValue) Then
                                                ' Each option whose key matches gets the selected
                                                ' attribute, and emptywrk turns False at the first
                                                ' match.
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(odwrk(1))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    If emptywrk Then ApplicationPhoto.ApplicationID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf)
                                End If
                                ' In insert rows, the o-fields carry each column's old value next
                                ' to the x-field. Edit rows (RowType 3) write x-fields only; the
                                ' exceptions are the view-only rows and the template row.
                                __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" value=""")
                                ' When no option matched, OldValue has just been cleared, so this
                                ' o-field posts an empty old value.
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            ' The edit layout repeats the add layout for ApplicationID but writes
                            ' no o-field.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                If ew_NotEmpty(ApplicationPhoto.ApplicationID.SessionValue) Then
                                    __w.Write(vbCrLf & "<div")
                                    __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
                                    __w.Write(">")
                                    __w.Write(ApplicationPhoto.ApplicationID.ListViewValue)
                                    __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" name=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" value=""")
                                    __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.CurrentValue))
                                    __w.Write(""">" & vbCrLf)
                                Else
                                    __w.Write(vbCrLf & "<select id=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID"" name=""x")
                                    __w.Write(ApplicationPhoto_grid.RowIndex)
                                    __w.Write("_ApplicationID""")
                                    __w.Write(ApplicationPhoto.ApplicationID.EditAttributes)
                                    __w.Write(">" & vbCrLf)
                                    emptywrk = True
                                    If ew_IsArrayList(ApplicationPhoto.ApplicationID.EditValue) Then
                                        alwrk = CType(ApplicationPhoto.ApplicationID.EditValue, ArrayList)
                                        For editOptionIndex As Integer = 0 To alwrk.Count - 1
                                            odwrk = CType(alwrk(editOptionIndex), OrderedDictionary)
                                            If ew_SameStr(odwrk(0), ApplicationPhoto.ApplicationID.CurrentValue) Then
                                                selwrk = " selected=""selected"""
                                                emptywrk = False
                                            Else
                                                selwrk = ""
                                            End If
                                            __w.Write(vbCrLf & "<option value=""")
                                            __w.Write(ew_HtmlEncode(odwrk(0)))
                                            __w.Write("""")
                                            __w.Write(selwrk)
                                            __w.Write(">" & vbCrLf)
                                            __w.Write(odwrk(1))
                                            __w.Write(vbCrLf & "</option>" & vbCrLf)
                                        Next
                                    End If
                                    If emptywrk Then ApplicationPhoto.ApplicationID.OldValue = ""
                                    __w.Write(vbCrLf & "</select>" & vbCrLf)
                                End If
                            End If
                            ' A view row posts both the current and the old ApplicationID through
                            ' hidden inputs, so the values travel with the form even though
                            ' nothing in the row can be edited.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_VIEW Then
                                __w.Write(vbCrLf & "<div")
                                __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
                                __w.Write(">")
                                __w.Write(ApplicationPhoto.ApplicationID.ListViewValue)
                                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.CurrentValue))
                                __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_ApplicationID"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            ' The anchor name uses RowCnt, the 1-based count of rendered rows, not
                            ' RowIndex. For example, the third row gets "<PageObjName>_row_3".
                            __w.Write(vbCrLf & "<a name=""")
                            __w.Write(ApplicationPhoto_grid.PageObjName & "_row_" & ApplicationPhoto_grid.RowCnt)
                            __w.Write(""" id=""")
                            __w.Write(ApplicationPhoto_grid.PageObjName & "_row_" & ApplicationPhoto_grid.RowCnt)
                            __w.Write("""></a>" & vbCrLf)
                            ' PhotoID has no header or cell of its own; its hidden inputs are
                            ' written inside the ApplicationID cell. If ApplicationID is not
                            ' Visible, no PhotoID input is written for the row.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_PhotoID"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_PhotoID"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.PhotoID.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            ' Edit rows post the current PhotoID as an x-field; view rows write no
                            ' PhotoID input at all.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                __w.Write(vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_PhotoID"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_PhotoID"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.PhotoID.CurrentValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Name_AR uses a text box of size 85 with maxlength 200. maxlength only
                        ' limits typing in the browser; a posted value is not held to it.
                        If ApplicationPhoto.Name_AR.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationPhoto.Name_AR.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" size=""85"" maxlength=""200"" value=""")
                                __w.Write(ApplicationPhoto.Name_AR.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Name_AR.EditAttributes)
                                __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_AR.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            ' Edit rows write the x-field only; there is no o-field for this
                            ' column in RowType 3.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" size=""85"" maxlength=""200"" value=""")
                                __w.Write(ApplicationPhoto.Name_AR.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Name_AR.EditAttributes)
                                __w.Write(" />" & vbCrLf)
                            End If
                            ' The view layout shows ListViewValue and keeps CurrentValue and
                            ' OldValue in hidden inputs named x{n}_Name_AR and o{n}_Name_AR.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_VIEW Then
                                __w.Write(vbCrLf & "<div")
                                __w.Write(ApplicationPhoto.Name_AR.ViewAttributes)
                                __w.Write(">")
                                __w.Write(ApplicationPhoto.Name_AR.ListViewValue)
                                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_AR.CurrentValue))
                                __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_AR"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_AR.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' Name_EN repeats the Name_AR markup, including size and maxlength, with
                        ' the _Name_EN suffix.
                        If ApplicationPhoto.Name_EN.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationPhoto.Name_EN.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" size=""85"" maxlength=""200"" value=""")
                                __w.Write(ApplicationPhoto.Name_EN.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Name_EN.EditAttributes)
                                __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_EN.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" size=""85"" maxlength=""200"" value=""")
                                __w.Write(ApplicationPhoto.Name_EN.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Name_EN.EditAttributes)
                                __w.Write(" />" & vbCrLf)
                            End If
                            If ApplicationPhoto.RowType = EW_ROWTYPE_VIEW Then
                                __w.Write(vbCrLf & "<div")
                                __w.Write(ApplicationPhoto.Name_EN.ViewAttributes)
                                __w.Write(">")
                                __w.Write(ApplicationPhoto.Name_EN.ListViewValue)
                                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_EN.CurrentValue))
                                __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Name_EN"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_EN.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' The Sort text box has size 30 and no maxlength. The integer check in the
                        ' client script written at the top applies to it while it is not a hidden
                        ' input.
                        If ApplicationPhoto.Sort.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationPhoto.Sort.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" size=""30"" value=""")
                                __w.Write(ApplicationPhoto.Sort.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Sort.EditAttributes)
                                __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Sort.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                __w.Write(vbCrLf & "<input type=""text"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" size=""30"" value=""")
                                __w.Write(ApplicationPhoto.Sort.EditValue)
                                __w.Write("""")
                                __w.Write(ApplicationPhoto.Sort.EditAttributes)
                                __w.Write(" />" & vbCrLf)
                            End If
                            If ApplicationPhoto.RowType = EW_ROWTYPE_VIEW Then
                                __w.Write(vbCrLf & "<div")
                                __w.Write(ApplicationPhoto.Sort.ViewAttributes)
                                __w.Write(">")
                                __w.Write(ApplicationPhoto.Sort.ListViewValue)
                                __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Sort.CurrentValue))
                                __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Sort"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Sort.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        If ApplicationPhoto.Show.Visible Then
                            __w.Write(vbCrLf & vbTab & vbTab & "<td")
                            __w.Write(ApplicationPhoto.Show.CellAttributes)
                            __w.Write(">" & vbCrLf)
                            If ApplicationPhoto.RowType = EW_ROWTYPE_ADD Then
                                ' The checkbox posts "1" only when ticked. Browsers send nothing
                                ' for an unticked box, so the server sees a missing value, not
                                ' "0".
                                If ew_SameStr(ApplicationPhoto.Show.CurrentValue, "1") Then
                                    selwrk = " checked=""checked"""
                                Else
                                    selwrk = ""
                                End If
                                ' When ticked, the box posts the value 1, the same "1" that
                                ' decides its checked state.
                                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" value=""1""")
                                __w.Write(selwrk)
                                __w.Write(ApplicationPhoto.Show.EditAttributes)
                                __w.Write(" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Show.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            ' Edit rows write the checkbox without an o-field.
                            If ApplicationPhoto.RowType = EW_ROWTYPE_EDIT Then
                                If ew_SameStr(ApplicationPhoto.Show.CurrentValue, "1") Then
                                    selwrk = " checked=""checked"""
                                Else
                                    selwrk = ""
                                End If
                                __w.Write(vbCrLf & "<input type=""checkbox"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" value=""1""")
                                __w.Write(selwrk)
                                __w.Write(ApplicationPhoto.Show.EditAttributes)
                                __w.Write(" />" & vbCrLf)
                            End If
                            If ApplicationPhoto.RowType = EW_ROWTYPE_VIEW Then
                                ' The view checkbox is disabled, and disabled controls are not
                                ' posted. The hidden x{n}_Show field that follows carries the
                                ' value instead.
                                If Convert.ToString(ApplicationPhoto.Show.CurrentValue) = "1" Then
                                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                    __w.Write(ApplicationPhoto.Show.ListViewValue)
                                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                                Else
                                    __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                                    __w.Write(ApplicationPhoto.Show.ListViewValue)
                                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                                End If
                                __w.Write(vbCrLf & "<input type=""hidden"" name=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" id=""x")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Show.CurrentValue))
                                __w.Write(""" />" & vbCrLf & "<input type=""hidden"" name=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" id=""o")
                                __w.Write(ApplicationPhoto_grid.RowIndex)
                                __w.Write("_Show"" value=""")
                                __w.Write(ew_HtmlEncode(ApplicationPhoto.Show.OldValue))
                                __w.Write(""" />" & vbCrLf)
                            End If
                            __w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
                        End If
                        ' The right-side options end the row, mirroring the left call before the
                        ' first cell.
                        ApplicationPhoto_grid.ListOptions.Render("body", "right")
                        __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
                    End If
                End If
            End While
            ' The extra template row is written only in add, copy and edit modes. It uses the
            ' literal index "$rowindex$" in every field name, holds default values rather than
            ' recordset data, and is marked with the class ewTemplate.
            If ApplicationPhoto.CurrentMode = "add" OrElse ApplicationPhoto.CurrentMode = "copy" OrElse ApplicationPhoto.CurrentMode = "edit" Then
                ' RowIndex becomes a string here. Any later code that needs a number must use
                ' KeyCount, not RowIndex.
                ApplicationPhoto_grid.RowIndex = "$rowindex$"
                ' Defaults replace whatever the last data row loaded, so the template starts from
                ' the same values as a blank gridadd row.
                ApplicationPhoto_grid.LoadDefaultValues()
                ApplicationPhoto.ResetAttrs()
                ew_SetAttr(ApplicationPhoto.RowAttrs, Nothing)
                ApplicationPhoto.CssStyle = ""
                ew_SetAttr(ApplicationPhoto.RowAttrs, Nothing)
                If ew_NotEmpty(ApplicationPhoto_grid.RowIndex) Then
                    ApplicationPhoto.RowAttrs("data-rowindex") = ApplicationPhoto_grid.RowIndex
                    ApplicationPhoto.RowAttrs("id") = "r" & ApplicationPhoto_grid.RowIndex & "_ApplicationPhoto"
                End If
                ' RowType is set to add before RenderRow, so the template's fields are prepared as
                ' for an insert row. The template cells below choose their layout by CurrentAction
                ' rather than by RowType.
                ApplicationPhoto.RowType = EW_ROWTYPE_ADD
                ApplicationPhoto_grid.RenderRow()
                ApplicationPhoto_grid.RenderListOptions()
                ' This runs after RowAttrs received "r$rowindex$_ApplicationPhoto" and after
                ' RenderRow. The final id of the template row is therefore always
                ' r0_ApplicationPhoto, while data-rowindex keeps "$rowindex$".
                ApplicationPhoto.RowAttrs("id") = "r0_ApplicationPhoto"
                ' ewTemplate is appended to whatever class the row already holds. Convert.ToString
                ' turns a Nothing entry into an empty string first.
                ApplicationPhoto.RowAttrs("class") = ew_AppendClass(Convert.ToString(ApplicationPhoto.RowAttrs("class")), "ewTemplate")
                __w.Write(vbCrLf & vbTab & "<tr")
                __w.Write(ApplicationPhoto.RowAttributes)
                __w.Write(">" & vbCrLf)
                ApplicationPhoto_grid.ListOptions.Render("body", "left")
                If ApplicationPhoto.ApplicationID.Visible Then
                    ' Template cells are plain td tags without CellAttributes, unlike data-row
                    ' cells.
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    ' Under action "F", the template row shows view text with hidden x-fields
                    ' instead of inputs, like the data rows.
                    If ApplicationPhoto.CurrentAction <> "F" Then
                        If ew_NotEmpty(ApplicationPhoto.ApplicationID.SessionValue) Then
                            __w.Write(vbCrLf & "<div")
                            __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
                            __w.Write(">")
                            __w.Write(ApplicationPhoto.ApplicationID.ListViewValue)
                            __w.Write("</div>" & vbCrLf & "<input type=""hidden"" id=""x")
                            __w.Write(ApplicationPhoto_grid.RowIndex)
                            __w.Write("_ApplicationID"" name=""x")
                            __w.Write(ApplicationPhoto_grid.RowIndex)
                            __w.Write("_ApplicationID"" value=""")
                            __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.CurrentValue))
                            __w.Write(""">" & vbCrLf)
                        Else
                            __w.Write(vbCrLf & "<select id=""x")
                            __w.Write(ApplicationPhoto_grid.RowIndex)
                            __w.Write("_ApplicationID"" name=""x")
                            __w.Write(ApplicationPhoto_grid.RowIndex)
                            __w.Write("_ApplicationID""")
                            __w.Write(ApplicationPhoto.ApplicationID.EditAttributes)
                            __w.Write(">" & vbCrLf)
                            emptywrk = True
                            If ew_IsArrayList(ApplicationPhoto.ApplicationID.EditValue) Then
                                alwrk = CType(ApplicationPhoto.ApplicationID.EditValue, ArrayList)
                                For templateOptionIndex As Integer = 0 To alwrk.Count - 1
                                    odwrk = CType(alwrk(templateOptionIndex), OrderedDictionary)
                                    If ew_SameStr(odwrk(0), ApplicationPhoto.ApplicationID.CurrentValue) Then
                                        selwrk = " selected=""selected"""
                                        emptywrk = False
                                    Else
                                        selwrk = ""
                                    End If
                                    __w.Write(vbCrLf & "<option value=""")
                                    __w.Write(ew_HtmlEncode(odwrk(0)))
                                    __w.Write("""")
                                    __w.Write(selwrk)
                                    __w.Write(">" & vbCrLf)
                                    __w.Write(odwrk(1))
                                    __w.Write(vbCrLf & "</option>" & vbCrLf)
                                Next
                            End If
                            If emptywrk Then ApplicationPhoto.ApplicationID.OldValue = ""
                            __w.Write(vbCrLf & "</select>" & vbCrLf)
                        End If
                    Else
                        __w.Write(vbCrLf & "<div")
                        __w.Write(ApplicationPhoto.ApplicationID.ViewAttributes)
                        __w.Write(">")
                        ' Under "F" the template shows ViewValue, while the view layouts in data
                        ' rows show ListViewValue.
                        __w.Write(ApplicationPhoto.ApplicationID.ViewValue)
                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_ApplicationID"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_ApplicationID"" value=""")
                        __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.CurrentValue))
                        __w.Write(""" />" & vbCrLf)
                    End If
                    ' The template writes an o-field for every visible column in both branches.
                    ' Edit rows, by contrast, write o-fields only for the PhotoID-free columns of
                    ' view rows.
                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_ApplicationID"" id=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_ApplicationID"" value=""")
                    __w.Write(ew_HtmlEncode(ApplicationPhoto.ApplicationID.OldValue))
                    __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                End If
                If ApplicationPhoto.Name_AR.Visible Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    If ApplicationPhoto.CurrentAction <> "F" Then
                        __w.Write(vbCrLf & "<input type=""text"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_AR"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_AR"" size=""85"" maxlength=""200"" value=""")
                        __w.Write(ApplicationPhoto.Name_AR.EditValue)
                        __w.Write("""")
                        __w.Write(ApplicationPhoto.Name_AR.EditAttributes)
                        __w.Write(" />" & vbCrLf)
                    Else
                        __w.Write(vbCrLf & "<div")
                        __w.Write(ApplicationPhoto.Name_AR.ViewAttributes)
                        __w.Write(">")
                        __w.Write(ApplicationPhoto.Name_AR.ViewValue)
                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_AR"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_AR"" value=""")
                        __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_AR.CurrentValue))
                        __w.Write(""" />" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Name_AR"" id=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Name_AR"" value=""")
                    __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_AR.OldValue))
                    __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                End If
                If ApplicationPhoto.Name_EN.Visible Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    If ApplicationPhoto.CurrentAction <> "F" Then
                        __w.Write(vbCrLf & "<input type=""text"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_EN"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_EN"" size=""85"" maxlength=""200"" value=""")
                        __w.Write(ApplicationPhoto.Name_EN.EditValue)
                        __w.Write("""")
                        __w.Write(ApplicationPhoto.Name_EN.EditAttributes)
                        __w.Write(" />" & vbCrLf)
                    Else
                        __w.Write(vbCrLf & "<div")
                        __w.Write(ApplicationPhoto.Name_EN.ViewAttributes)
                        __w.Write(">")
                        __w.Write(ApplicationPhoto.Name_EN.ViewValue)
                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_EN"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Name_EN"" value=""")
                        __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_EN.CurrentValue))
                        __w.Write(""" />" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Name_EN"" id=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Name_EN"" value=""")
                    __w.Write(ew_HtmlEncode(ApplicationPhoto.Name_EN.OldValue))
                    __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                End If
                If ApplicationPhoto.Sort.Visible Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    If ApplicationPhoto.CurrentAction <> "F" Then
                        __w.Write(vbCrLf & "<input type=""text"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Sort"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Sort"" size=""30"" value=""")
                        __w.Write(ApplicationPhoto.Sort.EditValue)
                        __w.Write("""")
                        __w.Write(ApplicationPhoto.Sort.EditAttributes)
                        __w.Write(" />" & vbCrLf)
                    Else
                        __w.Write(vbCrLf & "<div")
                        __w.Write(ApplicationPhoto.Sort.ViewAttributes)
                        __w.Write(">")
                        __w.Write(ApplicationPhoto.Sort.ViewValue)
                        __w.Write("</div>" & vbCrLf & "<input type=""hidden"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Sort"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Sort"" value=""")
                        __w.Write(ew_HtmlEncode(ApplicationPhoto.Sort.CurrentValue))
                        __w.Write(""" />" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Sort"" id=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Sort"" value=""")
                    __w.Write(ew_HtmlEncode(ApplicationPhoto.Sort.OldValue))
                    __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                End If
                If ApplicationPhoto.Show.Visible Then
                    __w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
                    If ApplicationPhoto.CurrentAction <> "F" Then
                        If ew_SameStr(ApplicationPhoto.Show.CurrentValue, "1") Then
                            selwrk = " checked=""checked"""
                        Else
                            selwrk = ""
                        End If
                        __w.Write(vbCrLf & "<input type=""checkbox"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Show"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Show"" value=""1""")
                        __w.Write(selwrk)
                        __w.Write(ApplicationPhoto.Show.EditAttributes)
                        __w.Write(" />" & vbCrLf)
                    Else
                        If Convert.ToString(ApplicationPhoto.Show.CurrentValue) = "1" Then
                            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                            __w.Write(ApplicationPhoto.Show.ViewValue)
                            __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                        Else
                            __w.Write(vbCrLf & "<input type=""checkbox"" value=""")
                            __w.Write(ApplicationPhoto.Show.ViewValue)
                            __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />" & vbCrLf)
                        End If
                        __w.Write(vbCrLf & "<input type=""hidden"" name=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Show"" id=""x")
                        __w.Write(ApplicationPhoto_grid.RowIndex)
                        __w.Write("_Show"" value=""")
                        __w.Write(ew_HtmlEncode(ApplicationPhoto.Show.CurrentValue))
                        __w.Write(""" />" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "<input type=""hidden"" name=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Show"" id=""o")
                    __w.Write(ApplicationPhoto_grid.RowIndex)
                    __w.Write("_Show"" value=""")
                    __w.Write(ew_HtmlEncode(ApplicationPhoto.Show.OldValue))
                    __w.Write(""" />" & vbCrLf & "</td>" & vbCrLf & vbTab)
                End If
                ApplicationPhoto_grid.ListOptions.Render("body", "right")
                __w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
            End If
            ' This closes the tbody and the inner grid table; the middle panel div stays open for
            ' the hidden fields.
            __w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
            ' a_list tells the post which grid operation to run: gridinsert for add and copy,
            ' gridupdate for edit. key_count must be written after the loop, because the loop sets
            ' KeyCount.
            If ApplicationPhoto.CurrentMode = "add" OrElse ApplicationPhoto.CurrentMode = "copy" Then
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridinsert"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                ' KeyCount is the last numeric RowIndex from the loop. Three gridadd rows plus the
                ' template give key_count 3, and the template's "$rowindex$" fields fall outside
                ' the indexes 1 to 3 that the next post reads.
                __w.Write(ApplicationPhoto_grid.KeyCount)
                __w.Write(""" />" & vbCrLf)
                ' MultiSelectKey is written as it stands after key_count, in both the insert block
                ' and the update block.
                __w.Write(ApplicationPhoto_grid.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            ' A mode other than add, copy or edit writes neither a_list nor key_count.
            If ApplicationPhoto.CurrentMode = "edit" Then
                __w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridupdate"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
                __w.Write(ApplicationPhoto_grid.KeyCount)
                __w.Write(""" />" & vbCrLf)
                __w.Write(ApplicationPhoto_grid.MultiSelectKey)
                __w.Write(vbCrLf)
            End If
            ' detailpage is written in every mode. The "</div>" after it closes the middle panel
            ' opened before the header.
            __w.Write(vbCrLf & "<input type=""hidden"" name=""detailpage"" id=""detailpage"" value=""ApplicationPhoto_grid"">" & vbCrLf & "</div>" & vbCrLf)
            ' The recordset is read inside the row loop, so it can only be closed after all rows
            ' are written. It is Nothing in plain gridadd, hence the check.
            If ApplicationPhoto_grid.Recordset IsNot Nothing Then
                ApplicationPhoto_grid.Recordset.Close()
                ApplicationPhoto_grid.Recordset.Dispose()
            End If
            ' The lower panel uses the same mode and action tests as the upper panel.
            If ApplicationPhoto.CurrentMode = "add" OrElse ApplicationPhoto.CurrentMode = "copy" OrElse ApplicationPhoto.CurrentMode = "edit" Then
                If ApplicationPhoto.CurrentAction <> "F" Then
                    __w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
                    If ApplicationPhoto.AllowAddDeleteRow AndAlso Security.CanAdd Then
                        __w.Write(vbCrLf & "<span class=""aspnetmaker"">" & vbCrLf & "<a href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
                        __w.Write(Language.Phrase("AddBlankRow"))
                        __w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "</span>" & vbCrLf)
                    End If
                    __w.Write(vbCrLf & "</div>" & vbCrLf)
                End If
            End If
            ' This closes the ewGridContent cell and the outer ewGrid table.
            __w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
            ' ShowPageFooter runs last, after the outer grid table is closed.
            ApplicationPhoto_grid.ShowPageFooter()
        End Sub

        ''' <summary>
        ''' Runs for every instance. The base call comes first, then the resource pointer, the
        ''' render delegate and the dependencies, each reading the shared fields the constructor
        ''' filled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The resource pointer must be set before the control tree is built, because rendering
            ' reads page text from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' This is the only place the render delegate is installed, so the grid is written only
            ' when this call has run.
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns the same constant for every instance and every request of this page type.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1805920604
        End Function

        ''' <summary>
        ''' Adds nothing to the base handling; the request is processed entirely by the base class.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
