Imports System.Configuration
Imports System.Web
Imports Mono.Data.Sqlite

Namespace Datamate.Mediware.CAS.SqlDataLayer

    ''' <summary>The small data access that the business classes share: the SQLite database named in web.config.</summary>
    Public Class DataAccess

        Public Shared Function OpenConnection() As SqliteConnection
            Dim sConn As String = ConfigurationManager.ConnectionStrings("CASConnection").ConnectionString
            Dim oConn As New SqliteConnection(sConn.Replace("|DataDirectory|", HttpRuntime.AppDomainAppPath & "App_Data/"))
            oConn.Open()
            Return oConn
        End Function

        ''' <summary>Runs a query; values come as name, value pairs.</summary>
        Public Shared Function GetData(ByVal sSql As String, ByVal ParamArray values() As Object) As DataTable
            Using oConn As SqliteConnection = OpenConnection()
                Return GetData(oConn, Nothing, sSql, values)
            End Using
        End Function

        Public Shared Function GetData(ByVal oConn As SqliteConnection, ByVal oTran As SqliteTransaction, ByVal sSql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable()
            Using oAdapter As New SqliteDataAdapter(CreateCommand(oConn, oTran, sSql, values))
                oAdapter.Fill(dt)
            End Using
            Return dt
        End Function

        Public Shared Function Execute(ByVal oConn As SqliteConnection, ByVal oTran As SqliteTransaction, ByVal sSql As String, ByVal ParamArray values() As Object) As Integer
            Using oCmd As SqliteCommand = CreateCommand(oConn, oTran, sSql, values)
                Return oCmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Dates are stored as text that sorts in time order.</summary>
        Public Shared Function DateText(ByVal dValue As DateTime) As String
            Return dValue.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function CreateCommand(ByVal oConn As SqliteConnection, ByVal oTran As SqliteTransaction, ByVal sSql As String, ByVal values() As Object) As SqliteCommand
            Dim oCmd As New SqliteCommand(sSql, oConn, oTran)
            For i As Integer = 0 To values.Length - 2 Step 2
                Dim oValue As Object = values(i + 1)
                If TypeOf oValue Is DateTime Then oValue = DateText(CType(oValue, DateTime))
                oCmd.Parameters.AddWithValue(CType(values(i), String), If(oValue, DBNull.Value))
            Next
            Return oCmd
        End Function
    End Class

    Public Class UserProfileDAL

        ''' <summary>The user's rights under one menu of a module.</summary>
        Public Function GetUserRightsByUniqueid(ByVal sUserCode As String, ByVal sModule As String, ByVal sUniqueId As String, ByVal sHoCode As String) As Domain.UserRightsDto
            Dim oDto As New Domain.UserRightsDto()
            Dim dt As DataTable = DataAccess.GetData("SELECT URC_ADD FROM USER_MENU WHERE USR_CODE = @User AND CMENUC_MODULE = @Module AND CMENU_UNIQUEID = @UniqueId AND MH_CODE = @HoCode", "@User", sUserCode, "@Module", sModule, "@UniqueId", sUniqueId, "@HoCode", sHoCode)
            oDto.Add = dt.Rows.Count > 0 AndAlso dt.Rows(0)("URC_ADD").ToString() = "Y"
            Return oDto
        End Function
    End Class
End Namespace
