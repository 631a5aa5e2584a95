Imports System.Data.OracleClient

Namespace clsHINWARI

    ''' <summary>
    ''' 品番割引: 明細 HINWARI と 見出し HINWANM (KAISYA, TENPO, CD ごと)。
    ''' </summary>
    Public Class mclsHINWARI

        ''' <summary>
        ''' The read methods use this connection. The insert methods instead put their values on
        ''' mobjcommDB.mcmdMate.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        'キー・共通項目
        Public gintKAISYA As Integer
        Public gintTENPO As Integer
        ''' <summary>
        ''' KAISYA, TENPO and CD together select one discount set. They are bound in every read and
        ''' written in both inserts, so they must be set before any call.
        ''' </summary>
        Public gintCD As Integer
        ''' <summary>
        ''' MAKER and HINBAN are written only by the detail insert. TNMTNO and PGMID are stamped on
        ''' both inserts.
        ''' </summary>
        Public gintMAKER As Integer
        Public gstrHINBAN As String
        Public gintTNMTNO As Integer
        Public gstrPGMID As String

        Public Structure HINWARI_Data
            Public intSTRDATE As Integer
            Public intENDDATE As Integer
            Public decWARITU As Decimal
            Public intTAISYO As Integer
        End Structure

        Public Structure HINWANM_Data
            Public intSTRDATE As Integer
            Public intENDDATE As Integer
            Public strNM As String
        End Structure

        Public gudtHINWARI As HINWARI_Data
        Public gudtHINWANM As HINWANM_Data

        Private Const C_ID As String = "HINWARI"
        ''' <summary>
        ''' The bind names here must match the parameter names that fncReader adds.
        ''' </summary>
        Private Const C_WHERE As String = " where KAISYA = :KAISYA and TENPO = :TENPO and CD = :CD"

        '明細 (MAKER, HINBAN, WARITU, TAISYO) を dt に読込む。 戻値：True=あり
        Public Function FncHinWari_Raed_DT1(ByVal dt As DataTable) As Boolean
            Dim strSQL As String = " select MAKER, HINBAN, WARITU, TAISYO from HINWARI" & C_WHERE & " order by MAKER, HINBAN"
            Dim blnRet As Boolean = False
            Try
                Using dtr As OracleDataReader = fncReader(strSQL)
                    ' HasRows is taken before Load, because Load consumes the reader. dt.Load
                    ' merges rows into whatever dt already holds.
                    blnRet = dtr.HasRows
                    dt.Load(dtr)
                End Using
            Catch ex As Exception
                ' On a database error the method returns False even if some rows were loaded, and
                ' the SQL is logged under "HINWARI".
                blnRet = False
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
            End Try
            Return blnRet
        End Function

        '見出し (NM, STRDATE, ENDDATE) を gudtHINWANM に読込む。 戻値：True=あり
        Public Function FncHINWANM_Read() As Boolean
            Dim strSQL As String = " select NM, STRDATE, ENDDATE from HINWANM" & C_WHERE
            Dim blnRet As Boolean = False
            Try
                Using dtr As OracleDataReader = fncReader(strSQL)
                    ' Only the first row is used. When no row is found, gudtHINWANM keeps its
                    ' earlier values and the method returns False.
                    If dtr.Read() Then
                        gudtHINWANM.strNM = dtr("NM").ToString
                        gudtHINWANM.intSTRDATE = CInt(dtr("STRDATE"))
                        gudtHINWANM.intENDDATE = CInt(dtr("ENDDATE"))
                        blnRet = True
                    End If
                End Using
            Catch ex As Exception
                blnRet = False
                mobjcommDB.psbログ出力ERR(C_ID, strSQL)
            End Try
            Return blnRet
        End Function

        '明細 1 行の Insert 文 (値は mcmdMate のパラメータ)
        Public Function FncHinWari_Insert_SQL() As String
            With gudtHINWARI
                ' Values are paired with column names by position, so this column list and the
                ' argument order must change together.
                Return fncInsert_SQL("HINWARI", "KAISYA,TENPO,CD,MAKER,HINBAN,STRDATE,ENDDATE,WARITU,TAISYO,TNMTNO,PGMID",
                    gintKAISYA, gintTENPO, gintCD, gintMAKER, gstrHINBAN, .intSTRDATE, .intENDDATE, .decWARITU, .intTAISYO, gintTNMTNO, gstrPGMID)
            End With
        End Function

        '見出しの Insert 文 (値は mcmdMate のパラメータ)
        Public Function FncHinWanm_Insert_SQL() As String
            With gudtHINWANM
                ' Column names must match the argument order position by position, the same as the
                ' detail insert.
                Return fncInsert_SQL("HINWANM", "KAISYA,TENPO,CD,NM,STRDATE,ENDDATE,TNMTNO,PGMID",
                    gintKAISYA, gintTENPO, gintCD, .strNM, .intSTRDATE, .intENDDATE, gintTNMTNO, gstrPGMID)
            End With
        End Function

        ' Puts the values on mobjcommDB.mcmdMate, which the caller then runs with the returned statement.
        Private Function fncInsert_SQL(ByVal strTable As String, ByVal strItems As String, ByVal ParamArray objValue() As Object) As String
            ' Each name becomes both a parameter name and a placeholder. For example, "A,B" on
            ' table T gives " insert into T (A,B) values (:A,:B)". There must be at least as many
            ' values as names.
            Dim strName() As String = strItems.Split(","c)
            With mobjcommDB.mcmdMate.Parameters
                ' The shared command's parameters are cleared first, so each statement must be run
                ' before the next Insert_SQL call replaces them.
                .Clear()
                For Ix As Integer = 0 To strName.Length - 1
                    .AddWithValue(strName(Ix), objValue(Ix))
                Next
            End With
            Return " insert into " & strTable & " (" & strItems & ") values (:" & String.Join(",:", strName) & ")"
        End Function

        Private Function fncReader(ByVal strSQL As String) As OracleDataReader
            ' Each read builds a new command on mcnnMate and binds the three key fields. The
            ' caller disposes of the returned reader.
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            With cmd.Parameters
                .AddWithValue("KAISYA", gintKAISYA)
                .AddWithValue("TENPO", gintTENPO)
                .AddWithValue("CD", gintCD)
            End With
            Return cmd.ExecuteReader()
        End Function

    End Class

End Namespace
