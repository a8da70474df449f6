Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Each call opens its own connection and holds nothing between calls.
    ''' </summary>
    Public Class MenuBLL

        '''<summary>The menus that the user has rights to at the head office, for the application and menu type, each group's menus together.</summary>
        Public Function GetUserMenuData(ByVal sHoCode As String, ByVal sUserCode As String, ByVal sUserName As String, ByVal sAppCode As String, ByVal sMenuType As String, ByVal sFilter As String) As DataTable
            Dim dtMenu As New DataTable
            Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
                ' The inner joins keep only menus that the user holds a right to and whose group
                ' exists. Ordering by group id, then menu id, keeps each group's menus adjacent,
                ' so a reader can start a new group whenever MenuGroupId changes.
                Dim cmd As New MySqlCommand("SELECT g.MenuGroupId, g.MenuGroup, m.MenuId, m.MenuName, m.MenuUrl, m.ReportCode, m.Module" &
                    " FROM UserMenuRight r JOIN Menu m ON m.MenuId = r.MenuId JOIN MenuGroup g ON g.MenuGroupId = m.MenuGroupId" &
                    " WHERE r.HoCode = @HoCode AND r.UserCode = @UserCode AND m.AppCode = @AppCode AND m.MenuType = @MenuType" &
                    " ORDER BY g.MenuGroupId, m.MenuId", con)
                cmd.Parameters.AddWithValue("@HoCode", sHoCode)
                cmd.Parameters.AddWithValue("@UserCode", sUserCode)
                cmd.Parameters.AddWithValue("@AppCode", sAppCode)
                cmd.Parameters.AddWithValue("@MenuType", sMenuType)
                Dim da As New MySqlDataAdapter(cmd)
                ' Fill opens and closes the connection itself. When no rights match, the table
                ' comes back with no rows, never Nothing.
                da.Fill(dtMenu)
            End Using
            Return dtMenu
        End Function

    End Class

End Namespace
