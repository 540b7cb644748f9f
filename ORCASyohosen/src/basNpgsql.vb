Imports Npgsql

Module basNpgsql

    ' ORCAへの共有接続。frmMain_Load が開き、検索と ORCA_Get_* がこの接続を使う。
    Public NpgsqlConn As NpgsqlConnection
    Public NpgsqlCmd As NpgsqlCommand
    Public NpgsqlDataRdr As NpgsqlDataReader
    Public NpgsqlConnOpen As Boolean = False
    Public strNpgsqlConnection As String = ""

    ' 患者検索画面で選ばれた患者の氏名
    Public strORCAPatientName As String = ""

    ''' <summary>
    ''' Runs strWSQL on the shared connection. With intWMode 1 the rows are left in NpgsqlDataRdr
    ''' for the caller to read; any other mode runs it without rows and returns the rows changed.
    ''' Errors are left to the caller's Try.
    ''' </summary>
    Public Function Execute_QueryNpgSQL(ByVal strWSQL As String, ByVal intWMode As Integer) As Integer
        Dim intRet As Integer = 0

        Call Close_NpgsqlDataRdr()

        NpgsqlCmd = New NpgsqlCommand(strWSQL, NpgsqlConn)

        If intWMode = 1 Then
            NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()
        Else
            intRet = NpgsqlCmd.ExecuteNonQuery()
        End If

        Return intRet
    End Function

    ''' <summary>
    ''' Like Execute_QueryNpgSQL with rows, but the query may run intWTimeOut minutes (0: no
    ''' limit) instead of Npgsql's 30 seconds, for the lists of every patient.
    ''' </summary>
    Public Function Execute_QueryNpgSQL_TimeOut(ByVal strWSQL As String, ByVal intWTimeOut As Integer) As Integer

        Call Close_NpgsqlDataRdr()

        NpgsqlCmd = New NpgsqlCommand(strWSQL, NpgsqlConn)
        NpgsqlCmd.CommandTimeout = intWTimeOut * 60
        NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()

        Return 0
    End Function

    ''' <summary>
    ''' The callers close the reader only when it had rows, and the connection takes one open
    ''' reader at a time, so any earlier reader is closed here before the next query.
    ''' </summary>
    Public Sub Close_NpgsqlDataRdr()
        If NpgsqlDataRdr IsNot Nothing Then
            If NpgsqlDataRdr.IsClosed = False Then
                NpgsqlDataRdr.Close()
            End If
            NpgsqlDataRdr = Nothing
        End If
    End Sub

End Module
