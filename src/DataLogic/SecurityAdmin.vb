Imports System.Data

Namespace Passwordstate

    Public Class SecurityAdmin

        ' True when the signed-in account holds the role, itself or through a security group it is a member of.
        Public Shared Function QueryIfSecurityAdminRole(role As String) As Boolean
            Dim count As Object = Common.ExecuteScalar(
                "SELECT COUNT(*) FROM SecurityAdminRoles INNER JOIN SecurityAdmins ON SecurityAdmins.SecurityAdminID = SecurityAdminRoles.SecurityAdminID " &
                "WHERE SecurityAdminRoles.RoleName = @RoleName AND (SecurityAdmins.UserID = @UserID OR SecurityAdmins.SecurityGroupID IN " &
                "(SELECT SecurityGroupID FROM SecurityGroupsMembership WHERE UserID = @UserID))",
                "@RoleName", role, "@UserID", CStr(HttpContext.Current.Session("UserID")))
            Return CInt(count) > 0
        End Function

        ' One row per security administrator; an argument that is not empty narrows the list to that account or group.
        Public Shared Function QuerySecurityAdmins(userID As String, securityGroupID As String) As DataTable
            Dim source As DataTable = Common.QueryTable(
                "SELECT SecurityAdmins.SecurityAdminID, SecurityAdmins.SecurityGroupID, SecurityAdmins.UserID, SecurityGroups.SecurityGroupName, " &
                "SecurityGroups.ADSecurityGroup, UserAccounts.FirstName, UserAccounts.Surname, " &
                "(SELECT COUNT(*) FROM SecurityAdminRoles WHERE SecurityAdminRoles.SecurityAdminID = SecurityAdmins.SecurityAdminID) AS RoleCount " &
                "FROM SecurityAdmins LEFT JOIN SecurityGroups ON SecurityGroups.SecurityGroupID = SecurityAdmins.SecurityGroupID " &
                "LEFT JOIN UserAccounts ON UserAccounts.UserID = SecurityAdmins.UserID " &
                "WHERE (@UserID = '' OR SecurityAdmins.UserID = @UserID) AND (@SecurityGroupID = '' OR SecurityAdmins.SecurityGroupID = @SecurityGroupID)",
                "@UserID", userID, "@SecurityGroupID", securityGroupID)

            Dim admins As New DataTable()
            For Each name As String In New String() {"SecurityAdminID", "SecurityGroupID", "ADSecurityGroup", "UserID", "UserSecurityGroup"}
                admins.Columns.Add(name, GetType(String))
            Next
            admins.Columns.Add("RoleCount", GetType(Integer))

            For Each row As DataRow In source.Rows
                If IsDBNull(row("SecurityGroupID")) Then
                    admins.Rows.Add(row("SecurityAdminID").ToString(), "", "", row("UserID").ToString(), row("FirstName").ToString() & " " & row("Surname").ToString(), row("RoleCount"))
                Else
                    admins.Rows.Add(row("SecurityAdminID").ToString(), row("SecurityGroupID").ToString(), If(CBool(row("ADSecurityGroup")), "1", "0"), "", row("SecurityGroupName").ToString(), row("RoleCount"))
                End If
            Next
            Return admins
        End Function

        ' Removes the security administrator with its roles.
        Public Shared Sub DeleteSecurityAdministrator(securityAdminID As String, securityGroupID As String, userID As String, userSecurityGroup As String)
            Common.QueryTable("DELETE FROM SecurityAdminRoles WHERE SecurityAdminID = @SecurityAdminID; DELETE FROM SecurityAdmins WHERE SecurityAdminID = @SecurityAdminID",
                "@SecurityAdminID", securityAdminID)
        End Sub

    End Class

End Namespace
