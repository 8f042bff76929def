Namespace CylazaFx40.Mediware.CAS.Core.Utils

    ''' <summary>Runs the domain's queries against the database that web.config's "CAS" connection names.</summary>
    Public Class DataAccess

        ''' <summary>The rows of a query whose values stand as @p0, @p1, ... in the order given.</summary>
        Public Shared Function GetTable(sql As String, ParamArray values() As Object) As DataTable
            Dim setting = ConfigurationManager.ConnectionStrings("CAS")
            Dim factory = DbProviderFactories.GetFactory(setting.ProviderName)
            Using con = factory.CreateConnection(), adapter = factory.CreateDataAdapter()
                con.ConnectionString = setting.ConnectionString
                adapter.SelectCommand = con.CreateCommand()
                adapter.SelectCommand.CommandText = sql
                For i = 0 To values.Length - 1
                    Dim param = adapter.SelectCommand.CreateParameter()
                    param.ParameterName = "@p" & i
                    param.Value = values(i)
                    adapter.SelectCommand.Parameters.Add(param)
                Next
                Dim table As New DataTable()
                adapter.Fill(table)
                Return table
            End Using
        End Function

    End Class

End Namespace
