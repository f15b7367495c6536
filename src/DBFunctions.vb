Imports MySql.Data.MySqlClient

''' <summary>
''' The company database that the shell names. dsnCompType names the provider; this component's
''' SQL is MySQL's, so its one provider is "MYSQL" through MySql.Data.
''' </summary>
Public Module DBFunctions
    Public dsnCompType As String = "MYSQL"
    Public dsnCompStr As String = ""

    ''' <summary>The rows the query selects. Values given after it bind to @p0, @p1 and so on.</summary>
    Public Function getdata(ByVal sType As String, ByVal sConnStr As String, ByVal sQuery As String, ByVal ParamArray vValues() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sQuery, sConnStr)
            For i = 0 To vValues.Length - 1
                da.SelectCommand.Parameters.AddWithValue("@p" & i, vValues(i))
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>The first field of the first row as text; "" for no row or NULL.</summary>
    Public Function getitem(ByVal sType As String, ByVal sConnStr As String, ByVal sQuery As String) As String
        Dim dt As DataTable = getdata(sType, sConnStr, sQuery)
        If dt.Rows.Count < 1 OrElse IsDBNull(dt.Rows(0)(0)) Then Return ""
        Return dt.Rows(0)(0).ToString
    End Function

    ''' <summary>
    ''' Runs the SQL, which may be several statements joined by ';', in one transaction: when one
    ''' fails, none of them stays. Returns "" or the error's message.
    ''' </summary>
    Public Function exec_sql(ByVal sType As String, ByVal sConnStr As String, ByVal sQuery As String) As String
        Try
            Using cn As New MySqlConnection(sConnStr)
                cn.Open()
                Using tr As MySqlTransaction = cn.BeginTransaction(), cmd As New MySqlCommand(sQuery, cn, tr)
                    cmd.ExecuteNonQuery()
                    tr.Commit()
                End Using
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>Whether a row of the table meets the condition.</summary>
    Public Function check_tranexist(ByVal sType As String, ByVal sConnStr As String, ByVal sTable As String, ByVal sCond As String) As Boolean
        Return getdata(sType, sConnStr, "select 1 from " & sTable & " where " & sCond & " limit 1").Rows.Count > 0
    End Function

    ''' <summary>
    ''' False when the date is on or before the last posted date in adposting, whose postdate is
    ''' stored as yyyyMMdd.
    ''' </summary>
    Public Function ChckPerd(ByVal dDate As Date) As Boolean
        Dim xpostDate As String = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adposting ")
        If Len(Trim(xpostDate)) <= 0 Then Return True
        Return Format(dDate, "yyyyMMdd") > Trim(xpostDate)
    End Function
End Module
