Imports System.Data.OracleClient

Namespace clsTANTO

    ''' <summary>
    ''' 担当者マスター (TANTO)
    ''' </summary>
    Public Class mclsTANTO

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        'キー
        Public mintKAISYA As Integer
        Public mlngCD As Long

        '取得項目
        Public mstrTANTO_Name As String = ""
        ''' <summary>
        ''' A null PASSWD also arrives as 0 through the nvl in the query.
        ''' </summary>
        Public mintPassWord As Integer      '0=パスワードなし
        Public mintLevel As Integer

        Private Const C_ID As String = "clsTANTO"

        '担当者チェック (名称・パスワード・レベルを取得)。 戻値：True=あり
        Public Function fncTANTO_Check() As Boolean
            ' nvl maps a null PASSWD or TLEVEL to 0, so CInt never sees DBNull.
            Dim strSQL As String = " select NM, nvl(PASSWD, 0) as PASSWD, nvl(TLEVEL, 0) as TLEVEL from TANTO where KAISYA = :KAISYA and CD = :CD"
            Dim blnRet As Boolean = False
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
                cmd.Parameters.AddWithValue("CD", mlngCD)
                Using dtr As OracleDataReader = cmd.ExecuteReader()
                    ' When no row matches, the name, password and level keep their earlier values
                    ' and the method returns False.
                    If dtr.Read() Then
                        mstrTANTO_Name = dtr("NM").ToString
                        mintPassWord = CInt(dtr("PASSWD"))
                        mintLevel = CInt(dtr("TLEVEL"))
                        blnRet = True
                    End If
                End Using
            Catch ex As Exception
                blnRet = False
                ' A query error is logged under "clsTANTO" and also returns False, so the caller
                ' cannot tell an error from a missing code.
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
            End Try
            Return blnRet
        End Function

        '会社の担当者 (CD, NM) をコード順に dt へ読込む
        Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
            ' The same shared helper is called with table "TANTO" and this class's company code.
            Return fncIndex_Get(mcnnMate, mobjcommDB, C_ID, "TANTO", mintKAISYA, dt)
        End Function

    End Class

End Namespace
