Imports System.Data.OracleClient

Namespace clsTENPO

    ''' <summary>
    ''' 店舗マスター (TENPO)
    ''' </summary>
    Public Class mclsTENPO

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKAISYA As Integer

        Private Const C_ID As String = "clsTENPO"

        '会社の店舗 (CD, NM) をコード順に dt へ読込む
        Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
            ' The same shared helper is called with table "TENPO" and this class's company code.
            Return fncIndex_Get(mcnnMate, mobjcommDB, C_ID, "TENPO", mintKAISYA, dt)
        End Function

        '渡された Select 文の結果を dt へ読込む。 戻値：False=エラー
        Public Function pfcSQL_DataTable_EXEC(ByVal strSQL As String, ByVal dt As DataTable) As Boolean
            Try
                ' The statement runs exactly as given, with no parameters. dt.Load merges its rows
                ' into dt.
                Using dtr As OracleDataReader = New OracleCommand(strSQL, mcnnMate).ExecuteReader()
                    dt.Load(dtr)
                End Using
            Catch ex As Exception
                ' Only a database error returns False. An empty result still returns True.
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
                Return False
            End Try
            Return True
        End Function

    End Class

End Namespace
