Imports System.Data.OracleClient

Namespace clsSNAME

    ''' <summary>
    ''' その他名 (SNAME): KAISYA, MAIN, SUB ごとの値。
    ''' </summary>
    Public Class mclsSNAME

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public Structure SNAME_Data
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mdecVALUE1 As Decimal
        End Structure

        ''' <summary>
        ''' This is a one-element array. Element 0 carries both the keys, which the caller fills in
        ''' before calling, and the VALUE1 result.
        ''' </summary>
        Public mudtSNAME(0) As SNAME_Data

        Private Const C_ID As String = "clsSNAME"

        'mudtSNAME(0) のキーで読み、VALUE1 を取得する。 戻値：True=あり
        Public Function fncその他名_get() As Boolean
            ' nvl turns a null VALUE1 into 0, so a row with no value still returns True with 0.
            Dim strSQL As String = " select nvl(VALUE1, 0) as VALUE1 from SNAME where KAISYA = :KAISYA and MAIN = :MAIN and SUB = :SUB"
            Dim blnRet As Boolean = False
            Try
                Dim cmd As New OracleCommand(strSQL, mcnnMate)
                With mudtSNAME(0)
                    cmd.Parameters.AddWithValue("KAISYA", .mintKAISYA)
                    cmd.Parameters.AddWithValue("MAIN", .mintMAIN)
                    cmd.Parameters.AddWithValue("SUB", .mlngSUB)
                End With
                Using dtr As OracleDataReader = cmd.ExecuteReader()
                    ' When no row matches, mdecVALUE1 keeps its earlier value and the method
                    ' returns False.
                    If dtr.Read() Then
                        mudtSNAME(0).mdecVALUE1 = CDec(dtr("VALUE1"))
                        blnRet = True
                    End If
                End Using
            Catch ex As Exception
                blnRet = False
                ' A query error is logged under "clsSNAME" and reported as False, the same as not
                ' found.
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
            End Try
            Return blnRet
        End Function

    End Class

End Namespace
