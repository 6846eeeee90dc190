Imports System.Data
Imports System.Data.OleDb
Imports System.Configuration
Imports System.Globalization

Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Sets up the session for the signed-in user when it is new. With no signed-in user the
        ''' request goes to the sign-in error page, with the page's path as its return address.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal ReturnURL As String)

            Dim Context As HttpContext = HttpContext.Current

            If Context.User Is Nothing OrElse Context.User.Identity.Name = "" Then
                Context.Response.Redirect("/error/signinrequired.aspx?ReturnURL=" & Context.Server.UrlEncode(ReturnURL), True)
            ElseIf Context.Session("UserID") Is Nothing Then
                Context.Session("UserID") = LCase(Context.User.Identity.Name)
                Context.Session("CultureInfo") = CultureInfo.CurrentCulture.Name
            End If

        End Sub

        ''' <summary>
        ''' Returns the portal's stored styling as a style element for the page's head.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String

            Dim Styling As String = ""

            Try
                Dim dt As DataTable = ReturnDataTable("SELECT CSS FROM [Styling]")
                For Each rowData As DataRow In dt.Rows
                    Styling &= rowData("CSS").ToString
                Next
                dt.Dispose()

            Catch ex As Exception
                AddDebugInfoDataNoRedirect("General Error", "Error querying the styling - Error: " + ex.Message.ToString, "Error")
            End Try

            Return "<style type=""text/css"">" & Styling & "</style>"

        End Function

        ''' <summary>
        ''' Stores an entry in the debug log, with the page and the signed-in user.
        ''' </summary>
        Public Shared Sub AddDebugInfoDataNoRedirect(ByVal Category As String, ByVal Message As String, ByVal Level As String)

            Try
                Dim Context As HttpContext = HttpContext.Current
                ReturnDataTable("INSERT INTO [DebugInfo] (DateTime, Category, Message, Level, Page, UserID) VALUES (?, ?, ?, ?, ?, ?)", Now, Category, Message, Level, Context.Request.Url.AbsolutePath, If(Context.Session("UserID"), "")).Dispose()

            Catch ex As Exception
                ' The debug log is where errors go, so an error in writing to it has nowhere to go.
            End Try

        End Sub

        ''' <summary>
        ''' Stores an entry in the debug log, then sends the user to the general error page.
        ''' </summary>
        Public Shared Sub AddDebugInfoData(ByVal Category As String, ByVal Message As String, ByVal Level As String)

            AddDebugInfoDataNoRedirect(Category, Message, Level)
            HttpContext.Current.Response.Redirect("/error/generalerror.aspx", False)

        End Sub

        Public Shared Function QueryValueExistsInDataTable(ByVal dataTable As DataTable, ByVal ColumnName As String, ByVal Value As String) As Boolean

            For Each rowData As DataRow In dataTable.Rows
                If rowData(ColumnName).ToString = Value Then
                    Return True
                End If
            Next
            Return False

        End Function

        ''' <summary>
        ''' Runs the SQL with its ? parameters, in order, against the portal's database and returns
        ''' the rows it gives (none for an INSERT).
        ''' </summary>
        Friend Shared Function ReturnDataTable(ByVal sql As String, ByVal ParamArray Values() As Object) As DataTable

            Dim dt As New DataTable
            Dim connection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            connection.Open()

            Dim objCommand As New OleDbCommand(sql, connection)
            For Each Value As Object In Values
                objCommand.Parameters.AddWithValue("", Value)
            Next

            Dim objDataAdapter As New OleDbDataAdapter(objCommand)
            objDataAdapter.Fill(dt)

            objDataAdapter.Dispose()
            objCommand.Dispose()
            connection.Dispose()

            Return dt

        End Function

    End Class

    Public Class SecurityAdmin

        ''' <summary>
        ''' Whether the signed-in user holds the named security administrator role.
        ''' </summary>
        Public Shared Function QueryIfSecurityAdminRole(ByVal Role As String) As Boolean

            Dim HasRole As Boolean = False

            Try
                Dim dt As DataTable = Common.ReturnDataTable("SELECT * FROM [SecurityAdministratorRoles] WHERE (UserID = ?) AND (Role = ?)", HttpContext.Current.Session("UserID"), Role)
                HasRole = dt.Rows.Count > 0
                dt.Dispose()

            Catch ex As Exception
                Common.AddDebugInfoDataNoRedirect("General Error", "Error querying security administrator roles - Error: " + ex.Message.ToString, "Error")
            End Try

            Return HasRole

        End Function

    End Class

    Public Class ActiveDirectory

        ''' <summary>
        ''' Returns the domain's FQDN from the DC= parts of a distinguished name, so
        ''' "CN=Staff,CN=Users,DC=corp,DC=example" gives "corp.example".
        ''' </summary>
        Public Shared Function GetDomainFQDN(ByVal DistinguishedName As String) As String

            Dim DomainParts As New List(Of String)

            For Each Part As String In DistinguishedName.Split(","c)
                If UCase(Left(Trim(Part), 3)) = "DC=" Then
                    DomainParts.Add(Mid(Trim(Part), 4))
                End If
            Next

            Return String.Join(".", DomainParts)

        End Function

    End Class

End Namespace
