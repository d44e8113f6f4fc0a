Imports MySql.Data.MySqlClient

Module DBFunctions
    ''' <summary>
    ''' The kind of database and the connection string of the company's data; DLLModule sets them
    ''' from what the host hands to MAINCLASS. Every call below reaches MySQL through MySql.Data.
    ''' </summary>
    Public dsnCompType As String = ""
    Public dsnCompStr As String = ""

    ''' <summary>
    ''' Runs a query and returns its rows. A database error leaves its message in sErrMsg and
    ''' returns an empty table, so that the callers' Rows.Count still works.
    ''' </summary>
    Public Function getdata(ByVal mCompType As String, ByVal mCompStr As String, ByVal mQuery As String) As DataTable
        Dim dt As New DataTable
        Try
            Using conn As New MySqlConnection(mCompStr)
                Dim adapter As New MySqlDataAdapter(mQuery, conn)
                adapter.Fill(dt)
            End Using
        Catch ex As Exception
            sErrMsg = ex.Message
            dt = New DataTable
        End Try
        Return dt
    End Function

    Public Function getdataseq(ByVal mCompType As String, ByVal mCompStr As String, ByVal mQuery As String) As DataTable
        Return getdata(mCompType, mCompStr, mQuery)
    End Function

    ''' <summary>
    ''' The first column of the first row, or "" when the query returns no row.
    ''' </summary>
    Public Function GetItem(ByVal mCompType As String, ByVal mCompStr As String, ByVal mQuery As String) As Object
        Dim dt As DataTable = getdata(mCompType, mCompStr, mQuery)
        If dt.Rows.Count <= 0 Then Return ""
        Return dt.Rows(0).Item(0)
    End Function

    ''' <summary>
    ''' Runs a statement and returns "" when it succeeds, or the error's text.
    ''' </summary>
    Public Function Exec_SQL(ByVal mCompType As String, ByVal mCompStr As String, ByVal mQuery As String) As String
        Try
            Using conn As New MySqlConnection(mCompStr)
                conn.Open()
                Dim cmd As New MySqlCommand(mQuery, conn)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            sErrMsg = ex.Message
            Return ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when a row of the table meets the condition.
    ''' </summary>
    Public Function Check_TranExist(ByVal mCompType As String, ByVal mCompStr As String, ByVal mTable As String, ByVal mCond As String) As Boolean
        Return getdata(mCompType, mCompStr, "select 1 from " & mTable & " where " & mCond & " limit 1").Rows.Count > 0
    End Function
End Module
