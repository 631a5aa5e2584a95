Imports System.Data.OracleClient

''' <summary>
''' マスターの索引 (店舗・担当者・メーカー共通): 会社のコードと名称を読む。
''' </summary>
Friend Module modMasterIndex

    '会社の (CD, NM) をコード順に dt へ読込む。 戻値：False=エラー (ログ出力)
    Friend Function fncIndex_Get(ByVal cnnMate As OracleConnection, ByVal objcommDB As clsCommDB.mclsCommDB, ByVal strID As String,
                                 ByVal strTable As String, ByVal intKAISYA As Integer, ByVal dt As DataTable) As Boolean
        ' The table name is joined into the SQL text, because a bind parameter can only carry a
        ' value; only KAISYA is bound. The same text is what gets logged when the read fails.
        Dim strSQL As String = " select CD, NM from " & strTable & " where KAISYA = :KAISYA order by CD"
        Try
            Dim cmd As New OracleCommand(strSQL, cnnMate)
            cmd.Parameters.AddWithValue("KAISYA", intKAISYA)
            ' Once this has run, a failed read leaves dt empty rather than holding the earlier
            ' rows, so callers must act on the False return.
            dt.Clear()
            Using dtr As OracleDataReader = cmd.ExecuteReader()
                ' Load takes its columns (CD, NM) from the reader and adds the rows in the order
                ' by CD.
                dt.Load(dtr)
            End Using
        Catch ex As Exception
            ' The log gets strID and the SQL text.
            objcommDB.psbログ出力ERR(strID, strSQL)
            Return False
        End Try
        Return True
    End Function

End Module
