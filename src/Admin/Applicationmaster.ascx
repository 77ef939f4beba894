<%@ Control language="VB" EnableViewState="false" Inherits="Applicationmaster" %>
<table cellspacing="0" class="ewGrid"><tr><td class="ewGridContent">
<div class="ewGridMiddlePanel">
<table cellspacing="0" class="ewTable ewTableSeparate">
	<tbody>
		<tr>
			<td class="ewTableHeader"><%= Application.ApplicationName.FldCaption %></td>
			<td<%= Application.ApplicationName.CellAttributes %>>
<div<%= Application.ApplicationName.ViewAttributes %>><%= Application.ApplicationName.ListViewValue %></div>
</td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.ApplicationName_EN.FldCaption %></td>
			<td<%= Application.ApplicationName_EN.CellAttributes %>>
<div<%= Application.ApplicationName_EN.ViewAttributes %>><%= Application.ApplicationName_EN.ListViewValue %></div>
</td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.Show_About.FldCaption %></td>
			<td<%= Application.Show_About.CellAttributes %>>
<% If Convert.ToString(Application.Show_About.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Application.Show_About.ListViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Application.Show_About.ListViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.Show_Terms.FldCaption %></td>
			<td<%= Application.Show_Terms.CellAttributes %>>
<% If Convert.ToString(Application.Show_Terms.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Application.Show_Terms.ListViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Application.Show_Terms.ListViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.Show_FAQ.FldCaption %></td>
			<td<%= Application.Show_FAQ.CellAttributes %>>
<% If Convert.ToString(Application.Show_FAQ.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Application.Show_FAQ.ListViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Application.Show_FAQ.ListViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.Show_The_Travel_System_Website.FldCaption %></td>
			<td<%= Application.Show_The_Travel_System_Website.CellAttributes %>>
<% If Convert.ToString(Application.Show_The_Travel_System_Website.CurrentValue) = "1" Then %>
<input type="checkbox" value="<%= Application.Show_The_Travel_System_Website.ListViewValue %>" checked onclick="this.form.reset();" disabled="disabled" />
<% Else %>
<input type="checkbox" value="<%= Application.Show_The_Travel_System_Website.ListViewValue %>" onclick="this.form.reset();" disabled="disabled" />
<% End If %></td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.ViewsAR.FldCaption %></td>
			<td<%= Application.ViewsAR.CellAttributes %>>
<div<%= Application.ViewsAR.ViewAttributes %>><%= Application.ViewsAR.ListViewValue %></div>
</td>
		</tr>
		<tr>
			<td class="ewTableHeader"><%= Application.ViewsEN.FldCaption %></td>
			<td<%= Application.ViewsEN.CellAttributes %>>
<div<%= Application.ViewsEN.ViewAttributes %>><%= Application.ViewsEN.ListViewValue %></div>
</td>
		</tr>
	</tbody>
</table>
</div>
</td></tr></table>
<br />
