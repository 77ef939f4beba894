' Renders the editable grid of company term dictionary entries as HTML, in add or copy mode, in
' edit mode, or as a read-only list. The constructor reads the string resource and file
' dependencies once and keeps them in shared fields. FrameworkInitialize hands both to the base
' page, and __BuildControlTree installs __Render__control1 as the only render routine. At render
' time that method picks the record window from CurrentAction and CurrentMode and writes the
' header with sort arrows. It then emits one row per record or posted row, restoring posted values
' through ObjForm, followed by a hidden template row and the a_list and key_count fields that the
' next postback reads back. All state flows through the shared CompanyTermsDictionary table object
' and the CompanyTermsDictionary_grid page object, whose RecCnt, RowCnt, RowIndex and KeyCount are
' mutated as rows are written.
Imports AspNetMaker9_Travel_System_Centralized
Imports System.Data.OleDb
Imports System.Collections.Specialized

Namespace ASP
''' <summary>
''' Page class for ~/Admin/CompanyTermsDictionarygrid.aspx; all data loading and row logic comes
''' from the inherited class, and this class only wires up and performs the HTML output.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class CompanyTermsDictionarygrid
    Inherits Global.CompanyTermsDictionarygrid

    ''' <summary>
    ''' Shared by every instance of the page, so the resource read and dependency wrapping in the
    ''' constructor happen only on the first construction in the process.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Pointer to the page's string resource, read once and handed to the base page in
    ''' FrameworkInitialize so the WriteUTF8ResourceString calls can copy static markup from it.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped list of the .aspx and .vb files, built once and added to each instance in
    ''' FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set on every construction, before the shared block, so each instance knows its own path;
        ' the same path is the first dependency below.
        Me.AppRelativeVirtualPath = "~/Admin/CompanyTermsDictionarygrid.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' VB array bounds are upper bounds, so dependencies(1) holds two entries, indices 0
            ' and 1.
            Dim dependencies(1) As String
            dependencies(0) = "~/Admin/CompanyTermsDictionarygrid.aspx"
            dependencies(1) = "~/Admin/CompanyTermsDictionarygrid.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' Sits outside the initialization guard, so every request gets this timeout; ScriptTimeout
        ' is measured in seconds.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As CompanyTermsDictionarygrid)
        ' 65001 is the UTF-8 code page, matching the UTF-8 resource blocks written by the render
        ' method.
        __ctrl.CodePage = 65001
        Me.InitializeCulture()
        ' No child controls are built; the whole grid markup is produced by __Render__control1
        ' when the page renders.
        __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
    End Sub

    ''' <summary>
    ''' Writes the complete grid in a fixed order. It emits the script block, sets the record
    ''' window, writes the title and upper panel, then the header cells, the data rows and the
    ''' template row. The hidden postback fields, the lower panel and the footer come last. Every
    ''' row reuses the same CompanyTermsDictionary field objects, so the values loaded for a row
    ''' must be rendered before the next row loads.
    ''' </summary>
    Private Sub __Render__control1(ByVal __w As Global.System.Web.UI.HtmlTextWriter, ByVal parameterContainer As Global.System.Web.UI.Control)
' The client script block is written only when not exporting; the caption goes through
' ew_JsEncode2 because it is placed inside script text, not HTML.
If ew_Empty(CompanyTermsDictionary.Export) Then
' Copies a stored block of static markup from the string resource; the two numbers locate the
' block in that resource.
Me.WriteUTF8ResourceString(__w, 8573, 1207, True)
__w.Write(ew_JsEncode2(CompanyTermsDictionary.LanguageID.FldCaption))
Me.WriteUTF8ResourceString(__w, 9780, 1291, True)
' These statements finish the script opened by the resource block, and the script element is
' closed at the end of the next write.
__w.Write(vbCrLf & "CompanyTermsDictionary_grid.ValidateRequired = true; // uses JavaScript validation" & vbCrLf)
__w.Write(vbCrLf & "// search highlight properties" & vbCrLf & "CompanyTermsDictionary_grid.ShowHighlightText = ewLanguage.Phrase(""ShowHighlight"");" & vbCrLf & "CompanyTermsDictionary_grid.HideHighlightText = ewLanguage.Phrase(""HideHighlight"");" & vbCrLf & "//-->" & vbCrLf & "<" & "/script>" & vbCrLf)
End If
' Chooses the record window. Example for gridadd without copy: with GridAddRowCount 3,
' DisplayRecs, TotalRecs and StopRec all become 3 and the grid shows three blank rows. Copy mode
' instead loads the existing records so they can be duplicated.
If CompanyTermsDictionary.CurrentAction = "gridadd" Then
If CompanyTermsDictionary.CurrentMode = "copy" Then
CompanyTermsDictionary_grid.Recordset = CompanyTermsDictionary_grid.LoadRecordset()
CompanyTermsDictionary_grid.StartRec = 1
CompanyTermsDictionary_grid.DisplayRecs = CompanyTermsDictionary_grid.TotalRecs
Else
' The filter 0=1 is false for every row, so no stored record is selected for a plain grid add.
CompanyTermsDictionary.CurrentFilter = "0=1"
CompanyTermsDictionary_grid.StartRec = 1
CompanyTermsDictionary_grid.DisplayRecs = CompanyTermsDictionary.GridAddRowCount
End If
CompanyTermsDictionary_grid.TotalRecs = CompanyTermsDictionary_grid.DisplayRecs
CompanyTermsDictionary_grid.StopRec = CompanyTermsDictionary_grid.DisplayRecs
Else
' Every other action, including view and gridedit, loads the recordset and starts from the first
' record.
CompanyTermsDictionary_grid.Recordset = CompanyTermsDictionary_grid.LoadRecordset()
CompanyTermsDictionary_grid.StartRec = 1
CompanyTermsDictionary_grid.DisplayRecs = CompanyTermsDictionary_grid.TotalRecs
End If
__w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
' The title gets an Add or Edit prefix only in those modes; in view mode only the table caption
' follows the space.
If (CompanyTermsDictionary.CurrentMode = "add" OrElse CompanyTermsDictionary.CurrentMode = "copy") Then
__w.Write(Language.Phrase("Add"))
ElseIf (CompanyTermsDictionary.CurrentMode = "edit") Then
__w.Write(Language.Phrase("Edit"))
End If
__w.Write("&nbsp;")
__w.Write(Language.Phrase("TblTypeTABLE"))
__w.Write(CompanyTermsDictionary.TableCaption)
__w.Write(vbCrLf & "</p>" & vbCrLf)
CompanyTermsDictionary_grid.ShowPageHeader()
CompanyTermsDictionary_grid.ShowMessage()
' Outer table holding the upper panel, the middle grid and the lower panel; it is closed near the
' end of the method.
__w.Write(vbCrLf & "<br />" & vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf)
' The Add Blank Row link appears only in editable modes, never when CurrentAction is F. It also
' needs the table to allow adding rows and the user to have add rights; the lower panel repeats
' the same test.
If (CompanyTermsDictionary.CurrentMode = "add" OrElse CompanyTermsDictionary.CurrentMode = "copy" OrElse CompanyTermsDictionary.CurrentMode = "edit") Then
If CompanyTermsDictionary.CurrentAction <> "F" Then
__w.Write(vbCrLf & "<div class=""ewGridUpperPanel"">" & vbCrLf)
If CompanyTermsDictionary.AllowAddDeleteRow Then
If Security.CanAdd Then
__w.Write(vbCrLf & "<span class=""aspnetmaker"">" & vbCrLf & "<a href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
__w.Write(Language.Phrase("AddBlankRow"))
__w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "</span>" & vbCrLf)
End If
End If
__w.Write(vbCrLf & "</div>" & vbCrLf)
End If
End If
' The data-row* attributes give the CSS classes for highlighted, selected and edited rows, and the
' panel id embeds the table name.
__w.Write(vbCrLf & "<div id=""gmp_CompanyTermsDictionary"" class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" data-rowhighlightclass=""ewTableHighlightRow"" data-rowselectclass=""ewTableSelectRow"" data-roweditclass=""ewTableEditRow"" class=""ewTable ewTableSeparate"">" & vbCrLf)
__w.Write(CompanyTermsDictionary.TableCustomInnerHtml)
__w.Write(vbCrLf & "<thead><!-- Table header -->" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
' List options are prepared before the header so their left and right cells line up with the
' option cells written for each body row.
CompanyTermsDictionary_grid.RenderListOptions()
CompanyTermsDictionary_grid.ListOptions.Render("header", "left")
' Each visible column gets a plain caption when SortUrl is empty, otherwise a header button table
' with an arrow for the current sort; the two columns below follow the same pattern.
If CompanyTermsDictionary.CompanyTermsID.Visible Then ' CompanyTermsID 
If (CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.CompanyTermsID) = "") Then
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & CompanyTermsDictionary.CompanyTermsID.FldCaption & "</td>" & vbCrLf & vbTab)
Else
__w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>" & CompanyTermsDictionary.CompanyTermsID.FldCaption & "</td><td style=""width: 10px;"">")
' Only the exact values ASC and DESC draw an arrow; any other Sort value, such as empty, leaves
' the arrow cell blank.
If CompanyTermsDictionary.CompanyTermsID.Sort = "ASC" Then
__w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
ElseIf CompanyTermsDictionary.CompanyTermsID.Sort = "DESC" Then
__w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
End If
__w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
End If
End If ' CompanyTermsID 
If CompanyTermsDictionary.LanguageID.Visible Then ' LanguageID 
If (CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.LanguageID) = "") Then
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & CompanyTermsDictionary.LanguageID.FldCaption & "</td>" & vbCrLf & vbTab)
Else
__w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>" & CompanyTermsDictionary.LanguageID.FldCaption & "</td><td style=""width: 10px;"">")
If CompanyTermsDictionary.LanguageID.Sort = "ASC" Then
__w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
ElseIf CompanyTermsDictionary.LanguageID.Sort = "DESC" Then
__w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
End If
__w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
End If
End If ' LanguageID 
If CompanyTermsDictionary.Terms.Visible Then ' Terms 
If (CompanyTermsDictionary.SortUrl(CompanyTermsDictionary.Terms) = "") Then
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & CompanyTermsDictionary.Terms.FldCaption & "</td>" & vbCrLf & vbTab)
Else
__w.Write(vbCrLf & vbTab & vbTab & "<td><div>" & vbCrLf & vbTab & vbTab & vbTab & "<table cellspacing=""0"" class=""ewTableHeaderBtn""><thead><tr><td>" & CompanyTermsDictionary.Terms.FldCaption & "</td><td style=""width: 10px;"">")
If CompanyTermsDictionary.Terms.Sort = "ASC" Then
__w.Write("<img src=""aspximages/sortup.gif"" width=""10"" height=""9"" border=""0"">")
ElseIf CompanyTermsDictionary.Terms.Sort = "DESC" Then
__w.Write("<img src=""aspximages/sortdown.gif"" width=""10"" height=""9"" border=""0"">")
End If
__w.Write("</td></tr></thead></table>" & vbCrLf & vbTab & vbTab & "</div></td>" & vbCrLf & vbTab)
End If
End If ' Terms 
CompanyTermsDictionary_grid.ListOptions.Render("header", "right")
__w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody><!-- Table body -->" & vbCrLf)
  ' StopRec is reset to TotalRecs here, replacing the value set in the gridadd branch above; for a
  ' plain grid add TotalRecs already equals GridAddRowCount.
  Dim nRecCount As Integer
  CompanyTermsDictionary_grid.StartRec = 1
  CompanyTermsDictionary_grid.StopRec = CompanyTermsDictionary_grid.TotalRecs
' On a grid postback, key_count gives the number of rows submitted and becomes StopRec, so rows
' added on the client are redrawn too. Example: three loaded rows plus two added in the browser
' post key_count 5, so five rows are rendered. Index 0 is set before the read, while the rows
' later use indexes from 1 upward.
If Not ObjForm Is Nothing Then
    ObjForm.Index = 0
    If ObjForm.HasValue("key_count") Then
 If CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" OrElse CompanyTermsDictionary.CurrentAction = "F" Then
     CompanyTermsDictionary_grid.KeyCount = ew_ConvertToInt(ObjForm.GetValue("key_count"))
      CompanyTermsDictionary_grid.StopRec = CompanyTermsDictionary_grid.KeyCount
        End If
    End If
End If
  ' With records present, skips forward to StartRec; StartRec is 1 here, so the loop body runs
  ' zero times. With no records, when rows can't be added or deleted and StopRec is 0, the grid
  ' still shows GridAddRowCount rows.
  If Not (CompanyTermsDictionary_grid.Recordset Is Nothing) AndAlso (Not CompanyTermsDictionary_grid.Recordset Is Nothing AndAlso CompanyTermsDictionary_grid.Recordset.HasRows) Then
    For nRecCount = 1 To CompanyTermsDictionary_grid.StartRec - 1
      If (CompanyTermsDictionary_grid.Recordset.Read()) Then CompanyTermsDictionary_grid.RecCnt += 1
    Next
  ElseIf Not (CompanyTermsDictionary.AllowAddDeleteRow) AndAlso CompanyTermsDictionary_grid.StopRec = 0 Then
      CompanyTermsDictionary_grid.StopRec = CompanyTermsDictionary.GridAddRowCount
  End If
' Initialize table object
CompanyTermsDictionary.RowType = 6
' Attributes are reset and RenderRow runs once before the loop, using the row type set just above,
' so the table object is set up before the first data row.
CompanyTermsDictionary.ResetAttrs()
CompanyTermsDictionary_grid.RenderRow()
  ' RowCnt counts the rows displayed. RowIndex restarts at 0 only for gridadd and gridedit, so
  ' their first row gets index 1; for action F it keeps its current value.
  CompanyTermsDictionary_grid.RowCnt = 0
  If CompanyTermsDictionary.CurrentAction = "gridadd" Then CompanyTermsDictionary_grid.RowIndex = 0
  If CompanyTermsDictionary.CurrentAction = "gridedit" Then CompanyTermsDictionary_grid.RowIndex = 0
  ' bEof latches once Read returns False, so the recordset is not read again. Later rows still
  ' loop, and in copy mode they fall back to default values.
  Dim bEof As Boolean = False
   ' Loops until RecCnt reaches StopRec, whether or not records remain. Example: gridedit with
   ' StopRec 5 and three records reads three rows, sets bEof, and still loops twice more.
   While (CompanyTermsDictionary_grid.RecCnt < CompanyTermsDictionary_grid.StopRec)
    ' A plain grid add never touches the recordset, because every row there is blank.
    If Not (CompanyTermsDictionary.CurrentAction = "gridadd" AndAlso Not (CompanyTermsDictionary.CurrentMode = "copy")) Then
      If Not bEof Then bEof = Not CompanyTermsDictionary_grid.Recordset.Read()
    End If
    CompanyTermsDictionary_grid.RecCnt += 1
    ' Rows counted before StartRec are read but not displayed.
    If (CompanyTermsDictionary_grid.RecCnt >= CompanyTermsDictionary_grid.StartRec) Then
      CompanyTermsDictionary_grid.RowCnt += 1
' In grid actions each row takes the next RowIndex, and ObjForm.Index is pointed at it so posted
' fields are read for this row. A posted k_action wins; otherwise gridadd rows default to insert
' and other rows to an empty action.
If CompanyTermsDictionary.CurrentAction = "gridadd" OrElse CompanyTermsDictionary.CurrentAction = "gridedit" OrElse CompanyTermsDictionary.CurrentAction = "F" Then
      CompanyTermsDictionary_grid.RowIndex = ew_ConvertToInt(CompanyTermsDictionary_grid.RowIndex) + 1
        ObjForm.Index = ew_ConvertToInt(CompanyTermsDictionary_grid.RowIndex)
      If (ObjForm.HasValue("k_action")) Then
        CompanyTermsDictionary_grid.RowAction = CStr(ObjForm.GetValue("k_action"))
      ElseIf CompanyTermsDictionary.CurrentAction = "gridadd" Then
        CompanyTermsDictionary_grid.RowAction = "insert"
      Else
        CompanyTermsDictionary_grid.RowAction = ""
      End If
End If
      ' Set up key count
      CompanyTermsDictionary_grid.KeyCount = ew_ConvertToInt(CompanyTermsDictionary_grid.RowIndex)
      ' Init row class and style
      CompanyTermsDictionary.ResetAttrs()
      ' Cleared for every row so an edit-row class set for an earlier row does not carry over.
      CompanyTermsDictionary.CssClass = ""
      ' Copy mode loads the source record and keeps its key in RowOldKey while records remain.
      ' After the end, or in a plain grid add, the row gets default values and an empty old key.
      If (CompanyTermsDictionary.CurrentAction = "gridadd") Then
        If (CompanyTermsDictionary.CurrentMode = "copy" AndAlso Not bEof) Then
            CompanyTermsDictionary_grid.LoadRowValues(CompanyTermsDictionary_grid.Recordset) ' Load row values
            CompanyTermsDictionary_grid.SetRecordKey(CompanyTermsDictionary_grid.RowOldKey, CompanyTermsDictionary_grid.Recordset) ' Set old record key
        Else
          CompanyTermsDictionary_grid.LoadDefaultValues() ' Load default values
          CompanyTermsDictionary_grid.RowOldKey = ""
        End If
      Else
        ' Outside gridadd the current record is loaded, including in view mode.
        CompanyTermsDictionary_grid.LoadRowValues(CompanyTermsDictionary_grid.Recordset) ' Load row values
      End If
      ' View is the default row type; gridadd makes every row an add row, and gridedit below picks
      ' add or edit from the row action.
      CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW ' Render view
      If (CompanyTermsDictionary.CurrentAction = "gridadd") Then CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD ' Render add
      ' When a grid insert was cancelled, the posted values are put back so the user's input is
      ' shown again; rows flagged k_blankrow are left as loaded.
      If (CompanyTermsDictionary.CurrentAction = "gridadd") AndAlso (CompanyTermsDictionary.EventCancelled) AndAlso Not ObjForm.HasValue("k_blankrow") Then ' Insert failed
        CompanyTermsDictionary_grid.RestoreCurrentRowFormValues(CompanyTermsDictionary_grid.RowIndex) ' Restore form values
      End If
      If (CompanyTermsDictionary.CurrentAction = "gridedit") Then
       ' A cancelled grid update restores the posted values; rows whose action is insert then
       ' render as add rows and the rest as edit rows.
       If CompanyTermsDictionary.EventCancelled Then ' Update failed
                CompanyTermsDictionary_grid.RestoreCurrentRowFormValues(CompanyTermsDictionary_grid.RowIndex) ' Restore form values
            End If
            If CompanyTermsDictionary_grid.RowAction = "insert" Then
                CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD ' Render add
            Else
                CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT ' Render edit
            End If
        End If
      If (CompanyTermsDictionary.CurrentAction = "gridedit") AndAlso (CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT OrElse CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD) AndAlso CompanyTermsDictionary.EventCancelled Then ' Update failed
        CompanyTermsDictionary_grid.RestoreCurrentRowFormValues(CompanyTermsDictionary_grid.RowIndex) ' Restore form values
      End If
      ' EditRowCnt counts only the rows rendered in edit form.
      If (CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT) Then ' Edit row
        CompanyTermsDictionary_grid.EditRowCnt += 1
      End If
        ' After action F every row, whatever its type, shows the values that were posted rather
        ' than the stored ones.
        If CompanyTermsDictionary.CurrentAction = "F" Then
            CompanyTermsDictionary_grid.RestoreCurrentRowFormValues(CompanyTermsDictionary_grid.RowIndex) ' Restore form values
        End If
      ' Set up row id / data-rowindex
      If (CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD) OrElse (CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT) Then
        ' Only the single-record edit action adds the ewTableEditRow class. Example: RowIndex 2
        ' gives data-rowindex 2 and id r2_CompanyTermsDictionary, matching inputs such as
        ' x2_LanguageID.
        If CompanyTermsDictionary.CurrentAction = "edit" Then
          ew_SetAttr(CompanyTermsDictionary.RowAttrs, Nothing)
          CompanyTermsDictionary.CssClass = "ewTableEditRow"
        Else
          ew_SetAttr(CompanyTermsDictionary.RowAttrs, Nothing)
        End If
          If ew_NotEmpty(CompanyTermsDictionary_grid.RowIndex) Then
            CompanyTermsDictionary.RowAttrs("data-rowindex") = CompanyTermsDictionary_grid.RowIndex
            CompanyTermsDictionary.RowAttrs("id") = "r" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsDictionary"
          End If
      Else
        ew_SetAttr(CompanyTermsDictionary.RowAttrs, Nothing)
      End If
      ' Render row
      CompanyTermsDictionary_grid.RenderRow()
      ' Render list options
      CompanyTermsDictionary_grid.RenderListOptions()
  ' Rows marked delete or insertdelete are not drawn, nor insert rows left empty after action F,
  ' yet RecCnt and RowCnt have already advanced for them.
  If (CompanyTermsDictionary_grid.RowAction <> "delete" AndAlso CompanyTermsDictionary_grid.RowAction <> "insertdelete") AndAlso Not (CompanyTermsDictionary_grid.RowAction = "insert" AndAlso CompanyTermsDictionary.CurrentAction = "F" AndAlso CompanyTermsDictionary_grid.EmptyRow()) Then
__w.Write(vbCrLf & vbTab & "<tr" & CompanyTermsDictionary.RowAttributes & ">" & vbCrLf)
CompanyTermsDictionary_grid.ListOptions.Render("body", "left")
If CompanyTermsDictionary.CompanyTermsID.Visible Then ' CompanyTermsID 
' Input naming used in every cell: x plus RowIndex carries the current value and o plus RowIndex
' the old value, so the submitted form can be compared per row.
__w.Write(vbCrLf & vbTab & vbTab & "<td" & CompanyTermsDictionary.CompanyTermsID.CellAttributes & ">" & vbCrLf)
If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then ' Render add
' When the field has a SessionValue, the value is shown read-only with a hidden input instead of a
' drop-down.
If ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.CompanyTermsID.ViewAttributes & ">" & CompanyTermsDictionary.CompanyTermsID.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue) & """>" & vbCrLf)
Else
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID""" & CompanyTermsDictionary.CompanyTermsID.EditAttributes & ">" & vbCrLf)
' EditValue is expected as an ArrayList of OrderedDictionary with the key at index 0 and the label
' at index 1. Example: options (1, A) and (2, B) with CurrentValue 2 mark the second option
' selected. If no option matches, emptywrk stays True and OldValue is cleared so the hidden old
' field posts empty.
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
    alwrk = CompanyTermsDictionary.CompanyTermsID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf)
End If
' In this cell only add rows get the o field; edit rows post no old CompanyTermsID.
__w.Write(vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.OldValue) & """ />" & vbCrLf)
End If
' The edit form repeats the add logic but writes no old-value field for this column.
If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then ' Render edit
If ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.CompanyTermsID.ViewAttributes & ">" & CompanyTermsDictionary.CompanyTermsID.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue) & """>" & vbCrLf)
Else
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID""" & CompanyTermsDictionary.CompanyTermsID.EditAttributes & ">" & vbCrLf)
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
    alwrk = CompanyTermsDictionary.CompanyTermsID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf)
End If
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then ' Render view
' A view row still posts both current and old values through hidden inputs so grid postbacks can
' read them.
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.CompanyTermsID.ViewAttributes & ">" & CompanyTermsDictionary.CompanyTermsID.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue) & """ />" & vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.OldValue) & """ />" & vbCrLf)
End If
' The anchor is numbered by RowCnt, the display count, not by RowIndex, so anchors run 1, 2, 3 in
' display order.
__w.Write(vbCrLf & "<a name=""" & CompanyTermsDictionary_grid.PageObjName & "_row_" & CStr(CompanyTermsDictionary_grid.RowCnt) & """ id=""" & CompanyTermsDictionary_grid.PageObjName & "_row_" & CStr(CompanyTermsDictionary_grid.RowCnt) & """></a>" & vbCrLf)
If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then
' The DictionaryID key has no column of its own and travels in hidden inputs inside this cell: the
' old value for add rows, the current value for edit rows. If CompanyTermsID is hidden, neither
' input is written.
__w.Write(vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_DictionaryID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_DictionaryID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.DictionaryID.OldValue) & """ />" & vbCrLf)
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then
__w.Write(vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_DictionaryID"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_DictionaryID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.DictionaryID.CurrentValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' CompanyTermsID 
' LanguageID follows the same pattern without the SessionValue branch, and the add row writes its
' old-value field right after the select.
If CompanyTermsDictionary.LanguageID.Visible Then ' LanguageID 
__w.Write(vbCrLf & vbTab & vbTab & "<td" & CompanyTermsDictionary.LanguageID.CellAttributes & ">" & vbCrLf)
If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then ' Render add
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID""" & CompanyTermsDictionary.LanguageID.EditAttributes & ">" & vbCrLf)
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
    alwrk = CompanyTermsDictionary.LanguageID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.LanguageID.OldValue) & """ />" & vbCrLf)
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then ' Render edit
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID""" & CompanyTermsDictionary.LanguageID.EditAttributes & ">" & vbCrLf)
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
    alwrk = CompanyTermsDictionary.LanguageID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf)
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then ' Render view
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.LanguageID.ViewAttributes & ">" & CompanyTermsDictionary.LanguageID.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.LanguageID.CurrentValue) & """ />" & vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.LanguageID.OldValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' LanguageID 
If CompanyTermsDictionary.Terms.Visible Then ' Terms 
__w.Write(vbCrLf & vbTab & vbTab & "<td" & CompanyTermsDictionary.Terms.CellAttributes & ">" & vbCrLf)
If CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD Then ' Render add
' The textarea gets EditValue between its tags. The script either builds a read-only text area or
' registers a CKEditor replacement, sized 35 by 4 times the page's width and height multipliers.
__w.Write(vbCrLf & "<textarea name=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" cols=""35"" rows=""4""" & CompanyTermsDictionary.Terms.EditAttributes & ">" & CompanyTermsDictionary.Terms.EditValue & "</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
If CompanyTermsDictionary.Terms.ReadOnly Then
__w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
Else
__w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
End If
' Only add rows get the old Terms value in this cell; the edit form that follows writes none.
__w.Write(vbCrLf & "-->" & vbCrLf & "<" & "/script>" & vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.Terms.OldValue) & """ />" & vbCrLf)
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_EDIT Then ' Render edit
__w.Write(vbCrLf & "<textarea name=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" cols=""35"" rows=""4""" & CompanyTermsDictionary.Terms.EditAttributes & ">" & CompanyTermsDictionary.Terms.EditValue & "</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
If CompanyTermsDictionary.Terms.ReadOnly Then
__w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
Else
__w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
End If
__w.Write(vbCrLf & "-->" & vbCrLf & "<" & "/script>" & vbCrLf)
End If
If CompanyTermsDictionary.RowType = EW_ROWTYPE_VIEW Then ' Render view
' View rows show ListViewValue and post current and old Terms through hidden inputs.
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.Terms.ViewAttributes & ">" & CompanyTermsDictionary.Terms.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.Terms.CurrentValue) & """ />" & vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.Terms.OldValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' Terms 
CompanyTermsDictionary_grid.ListOptions.Render("body", "right")
__w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
End If
    End If
  End While
' Template row, written only in editable modes. RowIndex becomes the literal text $rowindex$, so
' field names read like x$rowindex$_Terms, and default values are rendered as an add row.
If (CompanyTermsDictionary.CurrentMode = "add" OrElse CompanyTermsDictionary.CurrentMode = "copy" OrElse CompanyTermsDictionary.CurrentMode = "edit") Then
  CompanyTermsDictionary_grid.RowIndex = "$rowindex$"
  CompanyTermsDictionary_grid.LoadDefaultValues()
  ' Set row properties
  CompanyTermsDictionary.ResetAttrs()
  ew_SetAttr(CompanyTermsDictionary.RowAttrs, Nothing)
  CompanyTermsDictionary.CssStyle = ""
  ew_SetAttr(CompanyTermsDictionary.RowAttrs, Nothing)
  If ew_NotEmpty(CompanyTermsDictionary_grid.RowIndex) Then
    CompanyTermsDictionary.RowAttrs("data-rowindex") = CompanyTermsDictionary_grid.RowIndex
    CompanyTermsDictionary.RowAttrs("id") = "r" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsDictionary"
  End If
  CompanyTermsDictionary.RowType = EW_ROWTYPE_ADD
  ' Render row
  CompanyTermsDictionary_grid.RenderRow()
  ' Render list options
  CompanyTermsDictionary_grid.RenderListOptions()
  ' Set after RenderRow, so the id r0_CompanyTermsDictionary replaces the $rowindex$ id assigned
  ' above, and ewTemplate is appended to any existing class.
  CompanyTermsDictionary.RowAttrs("id") = "r0_CompanyTermsDictionary"
  CompanyTermsDictionary.RowAttrs("class") = ew_AppendClass(Convert.ToString(CompanyTermsDictionary.RowAttrs("class")), "ewTemplate")
__w.Write(vbCrLf & vbTab & "<tr" & CompanyTermsDictionary.RowAttributes & ">" & vbCrLf)
CompanyTermsDictionary_grid.ListOptions.Render("body", "left")
If CompanyTermsDictionary.CompanyTermsID.Visible Then ' CompanyTermsID 
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
' After action F the template shows view values with hidden inputs; otherwise it carries the same
' editors as an add row.
If (CompanyTermsDictionary.CurrentAction <> "F") Then
If ew_NotEmpty(CompanyTermsDictionary.CompanyTermsID.SessionValue) Then
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.CompanyTermsID.ViewAttributes & ">" & CompanyTermsDictionary.CompanyTermsID.ListViewValue & "</div>" & vbCrLf & "<input type=""hidden"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue) & """>" & vbCrLf)
Else
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID""" & CompanyTermsDictionary.CompanyTermsID.EditAttributes & ">" & vbCrLf)
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.CompanyTermsID.EditValue) Then
    alwrk = CompanyTermsDictionary.CompanyTermsID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.CompanyTermsID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.CompanyTermsID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf)
End If
Else
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.CompanyTermsID.ViewAttributes & ">" & CompanyTermsDictionary.CompanyTermsID.ViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.CurrentValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_CompanyTermsID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.CompanyTermsID.OldValue) & """ />" & vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' CompanyTermsID 
If CompanyTermsDictionary.LanguageID.Visible Then ' LanguageID 
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
' The same F split applies to LanguageID, and the old-value field is written in both branches.
If CompanyTermsDictionary.CurrentAction <> "F" Then
__w.Write(vbCrLf & "<select id=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID""" & CompanyTermsDictionary.LanguageID.EditAttributes & ">" & vbCrLf)
emptywrk = True
  If ew_IsArrayList(CompanyTermsDictionary.LanguageID.EditValue) Then
    alwrk = CompanyTermsDictionary.LanguageID.EditValue
    For rowcntwrk As Integer = 0 To alwrk.Count - 1
      odwrk = CType(alwrk(rowcntwrk), OrderedDictionary)
    If ew_SameStr(odwrk(0), CompanyTermsDictionary.LanguageID.CurrentValue) Then
      selwrk = " selected=""selected"""
      emptywrk = False
    Else
      selwrk = ""
    End If
__w.Write(vbCrLf & "<option value=""" & ew_HtmlEncode(odwrk(0)) & """" & selwrk & ">" & vbCrLf & odwrk(1) & vbCrLf & "</option>" & vbCrLf)
    Next
  End If
If emptywrk Then CompanyTermsDictionary.LanguageID.OldValue = ""
__w.Write(vbCrLf & "</select>" & vbCrLf)
Else
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.LanguageID.ViewAttributes & ">" & CompanyTermsDictionary.LanguageID.ViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.LanguageID.CurrentValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_LanguageID"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.LanguageID.OldValue) & """ />" & vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' LanguageID 
If CompanyTermsDictionary.Terms.Visible Then ' Terms 
__w.Write(vbCrLf & vbTab & vbTab & "<td>" & vbCrLf)
' Terms follows the same split; after F it shows ViewValue instead of an editor.
If CompanyTermsDictionary.CurrentAction <> "F" Then
__w.Write(vbCrLf & "<textarea name=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" cols=""35"" rows=""4""" & CompanyTermsDictionary.Terms.EditAttributes & ">" & CompanyTermsDictionary.Terms.EditValue & "</textarea>" & vbCrLf & "<script type=""text/javascript"">" & vbCrLf & "<!--" & vbCrLf)
If CompanyTermsDictionary.Terms.ReadOnly Then
__w.Write(vbCrLf & "new ew_ReadOnlyTextArea('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', 35*_width_multiplier, 4*_height_multiplier);" & vbCrLf)
Else
__w.Write("ew_DHTMLEditors.push(new ew_DHTMLEditor(""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"", function() {" & vbCrLf & vbTab & "var oCKeditor = CKEDITOR.replace('x" & CompanyTermsDictionary_grid.RowIndex & "_Terms', { width: 35*_width_multiplier, height: 4*_height_multiplier, autoUpdateElement: false, baseHref: 'ckeditor/'});" & vbCrLf & vbTab & "this.active = true;" & vbCrLf & "}));" & vbCrLf)
End If
__w.Write(vbCrLf & "-->" & vbCrLf & "<" & "/script>" & vbCrLf)
Else
__w.Write(vbCrLf & "<div" & CompanyTermsDictionary.Terms.ViewAttributes & ">" & CompanyTermsDictionary.Terms.ViewValue & "</div>" & vbCrLf & "<input type=""hidden"" name=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""x" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.Terms.CurrentValue) & """ />" & vbCrLf)
End If
__w.Write(vbCrLf & "<input type=""hidden"" name=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" id=""o" & CompanyTermsDictionary_grid.RowIndex & "_Terms"" value=""" & ew_HtmlEncode(CompanyTermsDictionary.Terms.OldValue) & """ />" & vbCrLf & "</td>" & vbCrLf & vbTab)
End If ' Terms 
CompanyTermsDictionary_grid.ListOptions.Render("body", "right")
__w.Write(vbCrLf & vbTab & "</tr>" & vbCrLf)
End If
__w.Write(vbCrLf & "</tbody>" & vbCrLf & "</table>" & vbCrLf)
' a_list tells the next postback to insert or update the grid, and key_count is the final KeyCount
' that the key_count check above reads back.
If (CompanyTermsDictionary.CurrentMode = "add" OrElse CompanyTermsDictionary.CurrentMode = "copy") Then
__w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridinsert"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
__w.Write(CompanyTermsDictionary_grid.KeyCount)
__w.Write(""" />" & vbCrLf)
' MultiSelectKey is written as-is after key_count in both modes.
__w.Write(CompanyTermsDictionary_grid.MultiSelectKey)
__w.Write(vbCrLf)
End If
If (CompanyTermsDictionary.CurrentMode = "edit") Then
__w.Write(vbCrLf & "<input type=""hidden"" name=""a_list"" id=""a_list"" value=""gridupdate"" />" & vbCrLf & "<input type=""hidden"" name=""key_count"" id=""key_count"" value=""")
__w.Write(CompanyTermsDictionary_grid.KeyCount)
__w.Write(""" />" & vbCrLf)
__w.Write(CompanyTermsDictionary_grid.MultiSelectKey)
__w.Write(vbCrLf)
End If
' Identifies this grid by name in the submitted form, whatever the mode.
__w.Write(vbCrLf & "<input type=""hidden"" name=""detailpage"" id=""detailpage"" value=""CompanyTermsDictionary_grid"">" & vbCrLf & "</div>" & vbCrLf)
' Closed only after the row loop, because that loop reads the recordset directly.
If Not (CompanyTermsDictionary_grid.Recordset Is Nothing) Then
CompanyTermsDictionary_grid.Recordset.Close()
CompanyTermsDictionary_grid.Recordset.Dispose()
End If
' The lower panel repeats the upper panel's conditions, so the Add Blank Row link appears above
' and below the grid.
If (CompanyTermsDictionary.CurrentMode = "add" OrElse CompanyTermsDictionary.CurrentMode = "copy" OrElse CompanyTermsDictionary.CurrentMode = "edit") Then
If CompanyTermsDictionary.CurrentAction <> "F" Then
__w.Write(vbCrLf & "<div class=""ewGridLowerPanel"">" & vbCrLf)
If CompanyTermsDictionary.AllowAddDeleteRow Then
If Security.CanAdd Then
__w.Write(vbCrLf & "<span class=""aspnetmaker"">" & vbCrLf & "<a href=""javascript:void(0);"" onclick=""ew_AddGridRow(this);"">")
__w.Write(Language.Phrase("AddBlankRow"))
__w.Write("</a>&nbsp;&nbsp;" & vbCrLf & "</span>" & vbCrLf)
End If
End If
__w.Write(vbCrLf & "</div>" & vbCrLf)
End If
End If
' Closes the outer table opened before the upper panel.
__w.Write(vbCrLf & "</td></tr></table>" & vbCrLf)
CompanyTermsDictionary_grid.ShowPageFooter()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base class runs first; the resource pointer is registered before the control tree so
        ' the render routine can copy resource blocks.
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        ' Adds the shared dependency list to this instance on every request.
        Me.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns the same constant for every instance of the page.
        Return 103620852
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Passes the request straight to the base page, which drives the full page lifecycle.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
