Partial Class admin_useraccountpolicies_checkconflicts
    Inherits System.Web.UI.Page

    Private Const LayoutCookie As String = "CheckConflictsGridLayout"

    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim layout = Request.Cookies(LayoutCookie)
        ' The saved layout is applied only on the first request, so later postbacks keep whatever
        ' paging and sort the user has set since.
        If Not IsPostBack AndAlso layout IsNot Nothing Then SetLayout(CInt(layout("PageSize")), layout("Sort"))
    End Sub

    ' A policy reaches a user directly or through a group; two policies that reach the same user and set
    ' the same setting to different values conflict. One row for each policy, user and way it reaches the user.
    Private Sub RadGrid1_NeedDataSource(sender As Object, e As GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        Dim data As New DataSet()
        data.ReadXml(Server.MapPath("~/App_Data/UserAccountPolicies.xml"))
        ' Each entry is one route by which a policy reaches a user: "User" for a direct
        ' assignment, otherwise the name of the group whose member list supplied the user.
        Dim reach As New List(Of (Policy As DataRow, UserID As String, Via As String))
        For Each policy As DataRow In data.Tables("Policy").Rows
            For Each applied In policy.GetChildRows("Policy_AppliedTo")
                If applied.IsNull("GroupName") Then
                    reach.Add((policy, applied!UserID, "User"))
                Else
                    For Each group As DataRow In data.Tables("Group").Rows
                        ' Groups are matched by name, so an assignment naming an unknown group
                        ' adds no users.
                        If group!GroupName = applied!GroupName Then
                            For Each member In group.GetChildRows("Group_Member")
                                reach.Add((policy, member!UserID, group!GroupName))
                            Next
                        End If
                    Next
                End If
            Next
        Next

        Dim conflicts As New DataTable()
        For Each column In {"UserAccountPolicyID", "PolicyName", "PolicyDescription", "ConflictingFields", "UserID", "PermissionsAppliedTo"}
            conflicts.Columns.Add(column)
        Next
        For Each r In reach
            ' Compares each setting of r's policy with every other policy reaching the same user.
            ' For example, if A sets setting 3 to "1" and B sets it to "2", the rows for both A
            ' and B list 3. Reference inequality on the policy row stops a policy reached twice
            ' from conflicting with itself.
            Dim settingIDs = From mine In r.Policy.GetChildRows("Policy_Setting"), other In reach, theirs In other.Policy.GetChildRows("Policy_Setting")
                             Where other.UserID = r.UserID AndAlso other.Policy IsNot r.Policy AndAlso theirs!SettingID = mine!SettingID AndAlso theirs!Value <> mine!Value
                             Select SettingID = CInt(mine!SettingID) Distinct Order By SettingID
            ' Rows are written per route, so a policy reaching a user both directly and through a
            ' group yields two rows with the same conflicts.
            If settingIDs.Any() Then conflicts.Rows.Add(r.Policy!UserAccountPolicyID, r.Policy!PolicyName, r.Policy!PolicyDescription, String.Join(", ", settingIDs), r.UserID, r.Via)
        Next
        RadGrid1.DataSource = conflicts
    End Sub

    Private Sub RadGrid1_ItemCommand(sender As Object, e As GridCommandEventArgs) Handles RadGrid1.ItemCommand
        If e.CommandName = "EditPolicy" Then Response.Redirect("EditPolicy.aspx?UserAccountPolicyID=" & e.CommandArgument)
    End Sub

    Private Sub ReturnButton_Click(sender As Object, e As EventArgs) Handles ReturnButton.Click
        Response.Redirect("Default.aspx")
    End Sub

    Private Sub GridActionsComboBox_SelectedIndexChanged(sender As Object, e As RadComboBoxSelectedIndexChangedEventArgs) Handles GridActionsComboBox.SelectedIndexChanged
        ' "Save" only stores the current layout, while every other value is read as a page size,
        ' and choosing one also clears the sort.
        If e.Value <> "Save" Then
            SetLayout(CInt(e.Value), "")
            RadGrid1.Rebind()
        End If
        Dim layout As New HttpCookie(LayoutCookie) With {.Expires = Date.Now.AddYears(1)}
        ' A value of 0 here is read back by SetLayout as "no paging".
        layout("PageSize") = If(RadGrid1.AllowPaging, RadGrid1.PageSize, 0)
        layout("Sort") = RadGrid1.MasterTableView.SortExpressions.GetSortString()
        Response.Cookies.Add(layout)
        ' Resetting to the first entry lets the user pick the same action again and still raise
        ' this event.
        GridActionsComboBox.SelectedIndex = 0
    End Sub

    ' A page size of 0 shows all rows on one page.
    Private Sub SetLayout(pageSize As Integer, sort As String)
        RadGrid1.AllowPaging = pageSize > 0
        ' Turning paging off leaves the previous PageSize untouched.
        If pageSize > 0 Then RadGrid1.PageSize = pageSize
        ' Going back to the first page keeps the old page index from pointing beyond the new page
        ' count.
        RadGrid1.CurrentPageIndex = 0
        RadGrid1.MasterTableView.SortExpressions.Clear()
        If sort <> "" Then RadGrid1.MasterTableView.SortExpressions.AddSortExpression(sort)
    End Sub
End Class
