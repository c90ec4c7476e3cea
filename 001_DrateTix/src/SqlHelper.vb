''' <summary>
''' Runs stored procedures through SqlClient for DralaNor_LookUp.
''' </summary>
Public NotInheritable Class SqlHelper
    ''' <summary>
    ''' Fills a dataset from the stored procedure with the given parameters. They are taken off the
    ''' command afterwards, as the caller hands the same ones in again on its next call.
    ''' </summary>
    Public Shared Function ExecuteDataset(ByVal connectionString As String, ByVal spName As String, ByVal ParamArray commandParameters() As SqlClient.SqlParameter) As DataSet
        Dim dsData As New DataSet
        Using cnData As New SqlClient.SqlConnection(connectionString)
            Using cmdData As New SqlClient.SqlCommand(spName, cnData)
                cmdData.CommandType = CommandType.StoredProcedure
                If commandParameters IsNot Nothing Then cmdData.Parameters.AddRange(commandParameters)
                Try
                    Dim daData As New SqlClient.SqlDataAdapter(cmdData)
                    daData.Fill(dsData)
                Finally
                    cmdData.Parameters.Clear()
                End Try
            End Using
        End Using
        Return dsData
    End Function
End Class
