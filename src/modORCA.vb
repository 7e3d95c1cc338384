' The ORCA database: the connection, the queries and the payment-method master.
Module modORCA

    Public strNpgsqlConnection As String = ""
    ''' <summary>
    ''' These shared objects serve Execute_QueryNpgSQL, which leaves its reader in NpgsqlDataRdr for
    ''' the caller to read.
    ''' </summary>
    Public NpgsqlConn As Npgsql.NpgsqlConnection
    Public NpgsqlCmd As Npgsql.NpgsqlCommand
    Public NpgsqlDataRdr As Npgsql.NpgsqlDataReader
    Public NpgsqlConnOpen As Boolean = False

    ' 入金方法（1から intORCANyukinCount まで）
    Public intORCANyukinCount As Integer = 0
    ''' <summary>
    ''' Index 0 holds "" so the codes fill 1 through the count, matching the loop in
    ''' ORCA_Get_NyukinName.
    ''' </summary>
    Public strORCANyukinCode() As String = {""}
    Public strORCANyukinName() As String = {""}

    ' 保存された設定から接続文字列を作る
    Public Function Create_Connection_Npgsql() As String
        Return "Server=" & strORCAIPAddress & ";Port=" & strORCAPort & ";Database=" & strORCADBName &
               ";User Id=" & strORCAUser & ";Password=" & strORCAPassword & ";"
    End Function

    ' SQLを実行し NpgsqlDataRdr に結果を置く（intMode 1: 読込）。成功で0、エラーは呼び出し元へ
    Public Function Execute_QueryNpgSQL(ByVal strSql As String, ByVal intMode As Integer) As Integer
        ' 前の検索で開いたままのReaderを閉じる
        If NpgsqlDataRdr IsNot Nothing AndAlso Not NpgsqlDataRdr.IsClosed Then NpgsqlDataRdr.Close()

        ' NpgsqlCmd and NpgsqlConn must already be set up. The new reader stays open until the
        ' caller finishes or until the next call closes it.
        NpgsqlCmd.Connection = NpgsqlConn
        NpgsqlCmd.CommandText = strSql
        ' Exceptions from ExecuteReader go to the caller, so 0 is returned only when the query
        ' ran.
        NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()

        Return 0
    End Function

    ' 入金方法（コード2桁と名称）をORCAから読み込み、件数を返す
    Public Function ORCA_Get_NyukinCD() As Integer
        Dim lstCode As New List(Of String)
        Dim lstName As New List(Of String)

        ' This method opens its own command and reader, disposed by Using, so it leaves the shared
        ' NpgsqlDataRdr alone. No other reader may be open on NpgsqlConn while it runs.
        Using cmd As New Npgsql.NpgsqlCommand("SELECT kbncd, kanritbl FROM tbl_syskanri WHERE kanricd = @kanricd ORDER BY kbncd", NpgsqlConn)
            cmd.Parameters.AddWithValue("kanricd", "1041")
            Using rdr As Npgsql.NpgsqlDataReader = cmd.ExecuteReader()
                Do While rdr.Read()
                    ' Only the first two characters of each code are kept.
                    lstCode.Add(Left(rdr("kbncd").ToString.Trim, 2))
                    lstName.Add(rdr("kanritbl").ToString.Trim)
                Loop
            End Using
        End Using

        ' The "" at index 0 shifts the rows to 1-based. Three rows give arrays of 4 and a return
        ' of 3. This method does not set intORCANyukinCount, so the caller must store the result
        ' there.
        lstCode.Insert(0, "")
        lstName.Insert(0, "")
        strORCANyukinCode = lstCode.ToArray()
        strORCANyukinName = lstName.ToArray()

        Return lstCode.Count - 1
    End Function

    ' 入金方法コードの名称（読込中のReaderがあるためSQLは使わない）。不明なら空文字
    Public Function ORCA_Get_NyukinName(ByVal strCode As String) As String
        Dim intLoop As Integer

        ' This is a linear scan of entries 1 to intORCANyukinCount. With a count of 0, or an
        ' unknown code, it returns "".
        For intLoop = 1 To intORCANyukinCount
            If strORCANyukinCode(intLoop) = strCode Then Return strORCANyukinName(intLoop)
        Next
        Return ""
    End Function

End Module
