Imports System.Data.Common
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Module DBModule
#Region "Data Access"
    ''' <summary>
    ''' Runs a query on the "MYSQL" or SQL Server database of the session; m_params are passed as
    ''' @p0, @p1, ...
    ''' </summary>
    Public Function GetData(ByVal dsn_type As String, ByVal dsn_str As String, ByVal m_query As String, ByVal ParamArray m_params() As Object) As DataTable
        Dim dtbs As New DataTable, cmd As DbCommand, adpt As DbDataAdapter, prm As DbParameter
        Dim i As Integer
        If UCase(dsn_type) = "MYSQL" Then
            cmd = New MySqlCommand(m_query, New MySqlConnection(dsn_str)) : adpt = New MySqlDataAdapter(cmd)
        Else
            cmd = New SqlCommand(m_query, New SqlConnection(dsn_str)) : adpt = New SqlDataAdapter(cmd)
        End If
        For i = 0 To UBound(m_params)
            prm = cmd.CreateParameter() : prm.ParameterName = "@p" & i : prm.Value = m_params(i)
            cmd.Parameters.Add(prm)
        Next
        adpt.Fill(dtbs)
        cmd.Connection.Dispose()
        Return dtbs
    End Function

    ''' <summary>
    ''' GetData with a numeric column "tranno" holding 1..N in row order.
    ''' </summary>
    Public Function GetDataSeq(ByVal dsn_type As String, ByVal dsn_str As String, ByVal m_query As String) As DataTable
        Dim dtbs As DataTable = GetData(dsn_type, dsn_str, m_query)
        Dim i As Integer
        dtbs.Columns.Add("tranno", GetType(Double))
        For i = 0 To dtbs.Rows.Count - 1
            dtbs.Rows(i)("tranno") = i + 1
        Next
        Return dtbs
    End Function
#End Region
End Module
