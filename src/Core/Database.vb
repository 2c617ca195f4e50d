Imports System.Configuration
Imports System.Data
Imports System.Data.Common
Imports System.Text
Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' The portal's database: connection string "Portal" of web.config, opened through the ADO.NET
    ''' provider that it names. Values always travel as parameters @p0, @p1, ... in order.
    ''' </summary>
    Friend Module Database

        Function Connect() As DbConnection
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Portal")
            Dim con As DbConnection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            con.ConnectionString = setting.ConnectionString
            con.Open()
            Return con
        End Function

        Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Using con As DbConnection = Connect(), cmd As DbCommand = NewCommand(con, sql, values)
                Dim dt As New DataTable
                Using reader As DbDataReader = cmd.ExecuteReader()
                    dt.Load(reader)
                End Using
                Return dt
            End Using
        End Function

        Function Execute(ByVal con As DbConnection, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As DbCommand = NewCommand(con, sql, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>An empty text is stored as NULL, which the page reads as "not set".</summary>
        Private Function NewCommand(ByVal con As DbConnection, ByVal sql As String, ByVal values() As Object) As DbCommand
            Dim cmd As DbCommand = con.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim param As DbParameter = cmd.CreateParameter()
                param.ParameterName = "@p" & i
                param.Value = If(values(i) Is Nothing OrElse TypeOf values(i) Is String AndAlso values(i) = "", DBNull.Value, values(i))
                cmd.Parameters.Add(param)
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' The WHERE clause of the given conditions and the criteria's items. Each item's fourth
        ''' part joins it to what comes before it (AND when blank); its value is added to values.
        ''' </summary>
        Function Where(ByVal criteria As Criteria, ByVal values As List(Of Object), ByVal ParamArray conditions() As String) As String
            Dim sql As New StringBuilder(String.Join(" AND ", conditions))
            For Each item As String() In criteria.Items
                If sql.Length > 0 Then sql.Append(" ").Append(If(String.IsNullOrWhiteSpace(item(3)), "AND", item(3).Trim)).Append(" ")
                sql.Append(item(0)).Append(" ").Append(item(1)).Append(" @p").Append(values.Count)
                values.Add(item(2))
            Next
            Return If(sql.Length = 0, "", " WHERE " & sql.ToString())
        End Function

        ''' <summary>A LIKE pattern that matches names holding the typed text.</summary>
        Function Holding(ByVal filter As String) As String
            Return "%" & filter & "%"
        End Function
    End Module

End Namespace
