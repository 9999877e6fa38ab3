' The stock report's data layer, over the database that Web.config names "Stock".
Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Query builds a new connection for each call from the "Stock" connection string, using the
    ''' provider factory named by its ProviderName, so every method in this file runs its SQL
    ''' through this one path and keeps no connection between calls.
    ''' </summary>
    Friend Module Db
        ' Runs a query whose values go in as the parameters @p0, @p1, ... in their order.
        Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            ' If Web.config has no connection string named "Stock", setting is Nothing and the
            ' next line throws a NullReferenceException.
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("Stock")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Using con As DbConnection = factory.CreateConnection()
                con.ConnectionString = setting.ConnectionString
                Dim adapter As DbDataAdapter = factory.CreateDataAdapter()
                adapter.SelectCommand = con.CreateCommand()
                adapter.SelectCommand.CommandText = sql
                ' Values bind by position only: values(0) becomes @p0, values(1) becomes @p1, and
                ' so on, so the SQL must use exactly these names. A call with no values adds no
                ' parameters.
                For i As Integer = 0 To values.Length - 1
                    Dim p As DbParameter = adapter.SelectCommand.CreateParameter()
                    p.ParameterName = "@p" & i
                    p.Value = values(i)
                    adapter.SelectCommand.Parameters.Add(p)
                Next
                ' Fill opens the closed connection, reads every row into dt, and closes the
                ' connection again; the Using block then disposes it, even when Fill throws.
                Dim dt As New DataTable
                adapter.Fill(dt)
                Return dt
            End Using
        End Function
    End Module

    Public Class HospitalSettings
        ''' <summary>
        ''' Stays at the Integer default of 0 when the Hospital table has no rows.
        ''' </summary>
        Public HospitalDecimal As Integer
    End Class

    Public Class IndentBLL
        Public Function GetHospitalSettings() As HospitalSettings
            Dim settings As New HospitalSettings
            ' Only the first row is read. An empty table leaves the default, and a NULL value
            ' makes CInt throw an InvalidCastException.
            Dim dt As DataTable = Query("SELECT HospitalDecimal FROM Hospital")
            If dt.Rows.Count > 0 Then settings.HospitalDecimal = CInt(dt.Rows(0)(0))
            Return settings
        End Function

        ' The stock of every item when n = 1, else of the items in codes, written A','B with quotes doubled.
        Public Function GetStockItem(ByVal codes As String, ByVal n As Integer) As DataTable
            ' puramt is each batch's purchase amount; for example, qty 10 at rate 2.10 gives
            ' 21.00.
            Dim sql As String = "SELECT i.itc_code, i.itc_alias, i.itc_name, s.batch, s.expiry, s.qty, s.rate, s.mrp, s.qty * s.rate AS puramt FROM Stock s JOIN Item i ON i.itc_code = s.itc_code"
            ' ORDER BY 1, 4 sorts by item code and then by batch.
            If n = 1 Then Return Query(sql & " ORDER BY 1, 4")
            ' For example, "PCM500','O''S" splits into {"PCM500", "O''S"}, and the loop turns that
            ' into "O'S" bound as @p1. An empty codes string still yields one parameter holding an
            ' empty string, and Nothing throws here.
            Dim values() As String = codes.Split(New String() {"','"}, StringSplitOptions.None)
            Dim names(values.Length - 1) As String
            For i As Integer = 0 To values.Length - 1
                values(i) = values(i).Replace("''", "'")
                names(i) = "@p" & i
            Next
            ' With two codes the SQL ends "IN (@p0,@p1)", so the codes reach the database only as
            ' parameters.
            Return Query(sql & " WHERE s.itc_code IN (" & String.Join(",", names) & ") ORDER BY 1, 4", values)
        End Function
    End Class

    Public Class MenuBLL
        ' The user's menu rights (CMENU_UNIQUEID) in one module.
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleName As String, ByVal menuType As String, ByVal parentMenu As String) As DataTable
            ' Only hoCode, userCode and moduleName filter the rows, bound in that order as @p0 to
            ' @p2.
            Return Query("SELECT CMENU_UNIQUEID FROM UserMenu WHERE ho_code = @p0 AND user_code = @p1 AND module = @p2", hoCode, userCode, moduleName)
        End Function
    End Class

    Public Class InsuranceBLL
        Public Function GetHospitalDetails() As DataTable
            Return Query("SELECT hoc_name, Address, hoc_phone FROM Hospital")
        End Function
    End Class
End Namespace
