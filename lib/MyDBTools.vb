Namespace MyDBTools
    Public Class DBSQLTool
        ''' <summary>
        ''' Sets name, type and value, but GetDataTable later carries over only the name and value.
        ''' </summary>
        Public Shared Function GetSqlParameter(ByVal strName As String, ByVal objValue As Object, ByVal dbType As SqlDbType) As SqlParameter
            Return New SqlParameter(strName, dbType) With {.Value = objValue}
        End Function
    End Class

    Public Class DBBaseTool
        Public Class ParameterCollection
            Inherits List(Of SqlParameter)
        End Class

        '--以連線字串 BraveVex 的 providerName 執行 SELECT
        Public Shared Function GetDataTable(ByVal strSql As String, ByVal parameters As ParameterCollection) As DataTable
            ' A missing BraveVex entry leaves cs Nothing, which fails on the next line.
            Dim cs As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("BraveVex")
            ' The provider comes from config, so the connection, adapter and parameters are all
            ' built through this factory.
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(cs.ProviderName)
            Dim dt As New DataTable
            Using cn As DbConnection = factory.CreateConnection()
                cn.ConnectionString = cs.ConnectionString
                Dim da As DbDataAdapter = factory.CreateDataAdapter()
                da.SelectCommand = cn.CreateCommand()
                da.SelectCommand.CommandText = strSql
                ' A Nothing collection is replaced by an empty one, so no parameters are added.
                For Each p As SqlParameter In If(parameters, New ParameterCollection)
                    Dim dp As DbParameter = da.SelectCommand.CreateParameter()
                    dp.ParameterName = p.ParameterName
                    dp.Value = p.Value
                    da.SelectCommand.Parameters.Add(dp)
                Next
                ' Fill opens the closed connection and closes it again; Using disposes it even
                ' when Fill throws.
                da.Fill(dt)
            End Using
            Return dt
        End Function
    End Class
End Namespace
