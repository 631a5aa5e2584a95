Imports System.Data.OracleClient

Namespace clsMAKER

    ''' <summary>
    ''' メーカーマスター (MAKER)
    ''' </summary>
    Public Class mclsMAKER

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public mintKaisya As Integer

        Private Const C_ID As String = "clsMAKER"

        '会社のメーカー (CD, NM) をコード順に dt へ読込む
        Public Function fncSQL_DataTable_Index_Get(ByVal dt As DataTable) As Boolean
            Dim strSQL As String = " select CD, NM from MAKER where KAISYA = :KAISYA order by CD"
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                cmd.Parameters.AddWithValue("KAISYA", mintKaisya)
                dt.Clear()
                Using dtr As OracleDataReader = cmd.ExecuteReader()
                    dt.Load(dtr)
                End Using
            Catch ex As Exception
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
                Return False
            End Try
            Return True
        End Function

    End Class

End Namespace
