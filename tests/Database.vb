Imports System.Data.SqlClient

' The tests' own data, written to the site's database through the SQL Server stand-in.
Public Module Database
    ''' <summary>
    ''' Each Query call opens and disposes its own connection built from this string, so the tests
    ''' hold no open connection between statements.
    ''' </summary>
    Private Const ConnectionString As String = "Data Source=127.0.0.1,14330;Initial Catalog=SecurityAdmins;User ID=sa;Password=sa;Encrypt=False"

    Public Function Query(sql As String, ParamArray nameValues() As Object) As Object
        Using connection As New SqlConnection(ConnectionString), command As New SqlCommand(sql, connection)
            ' Arguments must come in pairs: with an odd count, nameValues(i + 1) runs past the end
            ' and throws.
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                command.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            connection.Open()
            ' ExecuteScalar reads only the first result set, so batches made only of DELETE,
            ' UPDATE and INSERT statements, such as Reset's, give back Nothing.
            Return command.ExecuteScalar()
        End Using
    End Function

    ' Security administrators: 1 the account T\admin (2 roles), 2 the AD group 10 (members
    ' T\member1 and T\member2), 3 the local group 11 (member T\member3), 4 the local group 12
    ' (no members).
    Public Sub Reset()
        ' Deletes run before inserts so the fixed IDs 1 to 4 and 10 to 12 can be inserted again on
        ' every reset. The two UPDATEs switch the menus setting and every restricted feature back
        ' on, after tests that turn them off.
        Query("DELETE FROM UserAccounts; DELETE FROM SecurityGroups; DELETE FROM SecurityGroupsMembership; DELETE FROM SecurityAdmins; " &
              "DELETE FROM SecurityAdminRoles; DELETE FROM GridSettings; UPDATE SystemSettings SET ShowSecAdminMenus = 1; UPDATE RestrictedFeatures SET Allowed = 1; " &
              "INSERT INTO UserAccounts (UserID, FirstName, Surname) VALUES ('T\admin', 'Ann', 'Admin'), ('T\member1', 'Mia', 'Member'), " &
              "('T\member2', 'Max', 'Member'), ('T\member3', 'Mel', 'Other'), ('T\plain', 'Pat', 'Plain'); " &
              "INSERT INTO SecurityGroups (SecurityGroupID, SecurityGroupName, ADSecurityGroup) VALUES (10, 'AD Admins', 1), (11, 'Local Team', 0), (12, 'Empty Team', 0); " &
              "INSERT INTO SecurityGroupsMembership (SecurityGroupID, UserID) VALUES (10, 'T\member1'), (10, 'T\member2'), (11, 'T\member3'); " &
              "INSERT INTO SecurityAdmins (SecurityAdminID, UserID, SecurityGroupID) VALUES (1, 'T\admin', NULL), (2, NULL, 10), (3, NULL, 11), (4, NULL, 12); " &
              "INSERT INTO SecurityAdminRoles (SecurityAdminID, RoleName) VALUES (1, 'PS Security Administrators'), (1, 'Auditing'), " &
              "(2, 'PS Security Administrators'), (3, 'Auditing'), (4, 'Auditing')")
    End Sub
End Module
