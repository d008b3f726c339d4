Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Reads tables through the connection named "App" in Web.config, by its provider.</summary>
    Public Class DataAccess
        ''' <summary>Runs sql with values as the parameters @p0, @p1 … and returns the rows.</summary>
        Public Shared Function GetTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("App")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Dim dt As New DataTable
            Using con As DbConnection = factory.CreateConnection()
                con.ConnectionString = setting.ConnectionString
                Dim cmd As DbCommand = con.CreateCommand()
                cmd.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    Dim param As DbParameter = cmd.CreateParameter()
                    param.ParameterName = "@p" & i
                    param.Value = values(i)
                    cmd.Parameters.Add(param)
                Next
                Dim adapter As DbDataAdapter = factory.CreateDataAdapter()
                adapter.SelectCommand = cmd
                adapter.Fill(dt)
            End Using
            Return dt
        End Function
    End Class
End Namespace
