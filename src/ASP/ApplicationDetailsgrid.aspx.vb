Namespace ASP
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ApplicationDetailsgrid
        Inherits Global.ApplicationDetailsgrid

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/Admin/ApplicationDetailsgrid.aspx"
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ApplicationDetailsgrid)
            ' Code page 65001 is UTF-8. It is set before InitializeCulture so the response
            ' encoding is fixed first.
            __ctrl.CodePage = 65001
            Me.InitializeCulture()
            ' Installs __Render__control1 as the page's render method. The whole grid markup is
            ' therefore written by that method and not by a markup template.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf Me.__Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the grid in this order: it loads the recordset, writes the caption title and any
        ''' message, then the header row, then one body row per record, and finally closes the
        ''' recordset. The header cells and body cells must stay in the same column order:
        ''' ApplicationID, Name_AR, Name_EN, Sort, Show.
        ''' </summary>
        Private Sub __Render__control1(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            ' The recordset is loaded before any output is written. The loop below consumes it
            ' forward only through Read, and an empty result leaves an empty tbody under the
            ' header row.
            ApplicationDetails_grid.Recordset = ApplicationDetails_grid.LoadRecordset()
            __w.Write(vbCrLf & "<p class=""aspnetmaker ewTitle"" style=""white-space: nowrap;"">")
            __w.Write(Language.Phrase("TblTypeTABLE"))
            __w.Write(ApplicationDetails.TableCaption)
            __w.Write(vbCrLf & "</p>" & vbCrLf)
            ' Called after the title paragraph and before the table opens, so whatever it outputs
            ' appears between the two.
            ApplicationDetails_grid.ShowMessage()
            __w.Write(vbCrLf & "<table cellspacing=""0"" class=""ewGrid""><tr><td class=""ewGridContent"">" & vbCrLf & "<div class=""ewGridMiddlePanel"">" & vbCrLf & "<table cellspacing=""0"" class=""ewTable ewTableSeparate"">" & vbCrLf & "<thead>" & vbCrLf & vbTab & "<tr class=""ewTableHeader"">" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(ApplicationDetails.ApplicationID.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(ApplicationDetails.Name_AR.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(ApplicationDetails.Name_EN.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(ApplicationDetails.Sort.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & vbTab & "<td>")
            __w.Write(ApplicationDetails.Show.FldCaption)
            __w.Write("</td>" & vbCrLf)
            __w.Write(vbTab & "</tr>" & vbCrLf & "</thead>" & vbCrLf & "<tbody>" & vbCrLf)
            ' Each Read moves to the next record. LoadRowValues copies that record into the
            ' ApplicationDetails fields, and RowType is set to view before RenderRow so the cell
            ' attributes and ListViewValue reflect this row. If LoadRowValues were skipped, the
            ' previous row's values would be rendered again.
            While ApplicationDetails_grid.Recordset.Read()
                ApplicationDetails_grid.LoadRowValues(ApplicationDetails_grid.Recordset)
                ApplicationDetails.RowType = EW_ROWTYPE_VIEW
                ApplicationDetails_grid.RenderRow()
                __w.Write(vbTab & "<tr>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(ApplicationDetails.ApplicationID.CellAttributes)
                __w.Write("><div")
                __w.Write(ApplicationDetails.ApplicationID.ViewAttributes)
                __w.Write(">")
                __w.Write(ApplicationDetails.ApplicationID.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(ApplicationDetails.Name_AR.CellAttributes)
                __w.Write("><div")
                __w.Write(ApplicationDetails.Name_AR.ViewAttributes)
                __w.Write(">")
                __w.Write(ApplicationDetails.Name_AR.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(ApplicationDetails.Name_EN.CellAttributes)
                __w.Write("><div")
                __w.Write(ApplicationDetails.Name_EN.ViewAttributes)
                __w.Write(">")
                __w.Write(ApplicationDetails.Name_EN.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(ApplicationDetails.Sort.CellAttributes)
                __w.Write("><div")
                __w.Write(ApplicationDetails.Sort.ViewAttributes)
                __w.Write(">")
                __w.Write(ApplicationDetails.Sort.ListViewValue)
                __w.Write("</div></td>" & vbCrLf)
                __w.Write(vbTab & vbTab & "<td")
                __w.Write(ApplicationDetails.Show.CellAttributes)
                __w.Write(">")
                ' Show is drawn as a disabled checkbox, ticked only when its current value
                ' converts to the string "1". For example, 1 gives "1" and is ticked; 0 gives "0"
                ' and Nothing gives "", and both are unticked.
                If Convert.ToString(ApplicationDetails.Show.CurrentValue) = "1" Then
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(ApplicationDetails.Show.ListViewValue)
                    ' The disabled attribute and the form reset on click make the checkbox
                    ' display-only. Its value attribute carries the rendered ListViewValue.
                    __w.Write(""" checked onclick=""this.form.reset();"" disabled=""disabled"" />")
                Else
                    __w.Write("<input type=""checkbox"" value=""")
                    __w.Write(ApplicationDetails.Show.ListViewValue)
                    __w.Write(""" onclick=""this.form.reset();"" disabled=""disabled"" />")
                End If
                __w.Write("</td>" & vbCrLf)
                __w.Write(vbTab & "</tr>" & vbCrLf)
            End While
            ' Closed once every row has been written, before the closing table and div tags are
            ' emitted.
            ApplicationDetails_grid.Recordset.Close()
            __w.Write("</tbody>" & vbCrLf & "</table>" & vbCrLf & "</div>" & vbCrLf & "</td></tr></table>" & vbCrLf)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' Building the control tree is what installs the render delegate. Unlike the photo and
            ' lookup pages, no string resource or file dependency is attached here.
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
