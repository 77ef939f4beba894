Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class CompanyApplicationServices_Archivegrid
        Inherits Global.CompanyApplicationServices_Archivegrid

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/CompanyApplicationServices_Archivegrid.aspx"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As CompanyApplicationServices_Archivegrid)
            ' Sets the response code page to UTF-8 (65001) before culture initialisation.
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
            ' Makes __Render__control1 the page's render method, so all of the archive grid markup
            ' comes from that method.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the archive grid: it loads the recordset, writes the title and any message, then
        ''' a header of nine field captions, then one row per record, and closes the recordset.
        ''' Header and body cells must stay in the same order: CompanyApplicationServicesID,
        ''' CompanyID, ApplicationID, ApplicationServiceID, FromDate, ToDate, IsActive, IsPaid,
        ''' zEmail. Adding or moving a column means changing both the header block and the loop
        ''' body.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The recordset is loaded before anything is written. The loop below reads it forward
            ' only, and with no records the table shows only its header row.
            CompanyApplicationServices_Archive_grid.Recordset = CompanyApplicationServices_Archive_grid.LoadRecordset()
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            ' The title is the TblTypeTABLE phrase followed directly by the table caption, with no
            ' separator written between them.
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(CompanyApplicationServices_Archive.TableCaption)
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' Called between the title paragraph and the table, so anything it emits lands there.
            CompanyApplicationServices_Archive_grid.ShowMessage()
            ' Opens the outer grid table, the middle panel div, the inner table and the header
            ' row. Each of these is closed, in reverse order, by the final write after the loop.
            __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.CompanyApplicationServicesID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.CompanyID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.ApplicationServiceID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.FromDate.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.ToDate.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.IsActive.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.IsPaid.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(CompanyApplicationServices_Archive.zEmail.FldCaption)
            __w.Write("</td>" & vbCrLf)
            ' Closes the header and opens tbody. Every row written in the loop goes inside it.
            __w.Write(vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody>" & vbCrLf)
            ' Read returns False once the records are exhausted, which ends the loop.
            While CompanyApplicationServices_Archive_grid.Recordset.Read()
                ' Copies the current record into the CompanyApplicationServices_Archive fields. It
                ' must run before RenderRow, or the previous row's values would be shown.
                CompanyApplicationServices_Archive_grid.LoadRowValues(CompanyApplicationServices_Archive_grid.Recordset)
                ' The row type is set to view on every pass, before RenderRow, so the view
                ' attributes and list values are prepared for display.
                CompanyApplicationServices_Archive.RowType = EW_ROWTYPE_VIEW
                ' Prepares the CellAttributes, ViewAttributes and ListViewValue read by the cell
                ' writes below.
                CompanyApplicationServices_Archive_grid.RenderRow()
                ' Each data cell is a td carrying the field's cell attributes, wrapping a div with
                ' its view attributes and the list value. IsActive and IsPaid are the exceptions
                ' and are drawn as checkboxes instead.
                __w.Write(vbTab & "<tr>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.CompanyApplicationServicesID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.CompanyApplicationServicesID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.CompanyApplicationServicesID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.CompanyID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.CompanyID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.CompanyID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.ApplicationID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.ApplicationID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.ApplicationID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.ApplicationServiceID.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.ApplicationServiceID.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.ApplicationServiceID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                ' FromDate and ToDate are written through ListViewValue like every other plain
                ' field; whatever formatting they have comes from RenderRow.
                __w.Write(CompanyApplicationServices_Archive.FromDate.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.FromDate.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.FromDate.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.ToDate.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.ToDate.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.ToDate.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                ' IsActive has no inner div; the checkbox sits directly in the cell.
                __w.Write(CompanyApplicationServices_Archive.IsActive.CellAttributes)
                __w.Write(">")
                ' Ticked only when the value converts to the string "1". For example, 1 gives "1"
                ' and is ticked, while 0 gives "0" and Nothing gives "", and both stay unticked.
                If Convert.ToString(CompanyApplicationServices_Archive.IsActive.CurrentValue) = "1" Then
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices_Archive.IsActive.ListViewValue)
                    ' The disabled checkbox with a form reset on click is a read-only display;
                    ' ListViewValue goes into its value attribute.
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />")
                Else
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices_Archive.IsActive.ListViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />")
                End If
                __w.Write("</td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(CompanyApplicationServices_Archive.IsPaid.CellAttributes)
                __w.Write(">")
                ' IsPaid uses the same rule as IsActive: ticked only when Convert.ToString of the
                ' current value equals "1".
                If Convert.ToString(CompanyApplicationServices_Archive.IsPaid.CurrentValue) = "1" Then
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices_Archive.IsPaid.ListViewValue)
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />")
                Else
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(CompanyApplicationServices_Archive.IsPaid.ListViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />")
                End If
                __w.Write("</td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                ' zEmail returns to the plain div cell form, and it is the last column.
                __w.Write(CompanyApplicationServices_Archive.zEmail.CellAttributes)
                __w.Write("><div")
                __w.Write(CompanyApplicationServices_Archive.zEmail.ViewAttributes)
                __w.Write(">")
                __w.Write(CompanyApplicationServices_Archive.zEmail.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & "</tr>" & vbCrLf)
            End While
            ' Closed after the last row, before the closing tags are written.
            CompanyApplicationServices_Archive_grid.Recordset.Close()
            ' Closes tbody, the inner table, the panel div and the outer grid table, mirroring the
            ' opening write before the header.
            __w.Write("</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Only the control tree, and with it the render delegate, is set up here. No shared
            ' resource or dependency fields exist in this class.
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a fixed constant.
            Return 5381
        End Function
    End Class
End Namespace
