' Keeps cached code-to-name tables for shops, staff, makers and discount names, each with a CD
' primary key and an NM text column, and optionally binds one to a ComboBox. Each table is created
' on its first use and refilled in place on later calls. The shop, staff and maker tables are
' filled through the master objects created by fncInitDB, so that function must have run first.
' Discount names are selected directly with SQL through Read. fncGetNM_MyTable resolves a code to
' its name from any of these tables. Read and ExecuteNonQuery run SQL on the shared command of
' gobjCommDB, log the statement on an exception and return -1.
Option Explicit On 
Option Strict On

Imports System.Data
Imports System.Data.OracleClient
Imports MyTool=SK0550.modMyTool
Module modSK0550MF_Get

    ''' <summary>
    ''' Each table stays Nothing until its subMF_Index_Get_* routine builds it.
    ''' </summary>
    Public gdtbTENPO As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    Public gdtbMAKER As DataTable
    Public gdtbHINWANM As DataTable

    ''' <summary>
    ''' Returned by fncGetNM_MyTable when a table exists but has no row for the code.
    ''' </summary>
    Public Const C_NM_NG As String = "未登録"

    '店舗マスター取得
    Public Sub subMF_Index_Get_Tenpo(Optional ByRef ctrl As ComboBox = Nothing)
        Dim Dc(0) As DataColumn

        ' The schema is built only once. The CD primary key is what lets Rows.Find in
        ' fncGetNM_MyTable look up a name.
        If gdtbTENPO Is Nothing Then
            gdtbTENPO = New DataTable
            Dc(0) = gdtbTENPO.Columns.Add("CD", GetType(Integer))
            gdtbTENPO.PrimaryKey = Dc
            gdtbTENPO.Columns.Add("NM", GetType(String))
        End If

        With gobjTenpo
            .mintKAISYA = gintIni会社
            'GET
            .fncSQL_DataTable_Index_Get(gdtbTENPO)
        End With

        ' The sort refills gdtbTENPO in name order, so a control bound earlier follows it.
        If gintDispSort_03 = 1 Then '2014/04/12   
            SubCboBox_Sort(gdtbTENPO)
        End If

        ' ctrl is optional. Passing nothing just refreshes the cached table without touching any
        ' control.
        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbTENPO
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    '担当者マスター取得
    Public Sub subMF_Index_Get_Tanto(Optional ByRef ctrl As ComboBox = Nothing)
        Dim Dc(0) As DataColumn

        If gdtbTANTO Is Nothing Then
            gdtbTANTO = New DataTable
            ' Staff codes are typed Long, matching glngIni担当者, while the other tables use Integer
            ' codes.
            Dc(0) = gdtbTANTO.Columns.Add("CD", GetType(Long))
            gdtbTANTO.PrimaryKey = Dc
            gdtbTANTO.Columns.Add("NM", GetType(String))
        End If

        With gobjTanto
            .mintKAISYA = gintIni会社
            'GET
            .fncSQL_DataTable_Index_Get(gdtbTANTO)

        End With

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbTANTO
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    'メーカーマスター取得
    Public Sub subMF_Index_Get_Maker(Optional ByRef ctrl As ComboBox = Nothing)
        Dim Dc(0) As DataColumn

        If gdtbMAKER Is Nothing Then
            gdtbMAKER = New DataTable
            Dc(0) = gdtbMAKER.Columns.Add("CD", GetType(Integer))
            gdtbMAKER.PrimaryKey = Dc
            gdtbMAKER.Columns.Add("NM", GetType(String))
        End If

        With gobjMaker
            .mintKaisya = gintIni会社
            'GET
            .fncSQL_DataTable_Index_Get(gdtbMAKER)

        End With

        If Not ctrl Is Nothing Then
            With ctrl
                .DataSource = gdtbMAKER
                .DisplayMember = "NM"
            End With
        End If
    End Sub

    '割引名マスター取得
    Public Sub subMF_Index_Get_WariNM(ByVal strTenpo As String, Optional ByRef ctrl As ComboBox = Nothing)
        Dim Dc(0) As DataColumn
        Dim dtrMate As OracleDataReader
        Dim ret As Integer
        Dim intTenpo As Integer

        ' The shop code arrives as text and is converted before it is used in the SQL.
        intTenpo = MyTool.fncCheck_CInt(strTenpo)

        If gdtbHINWANM Is Nothing Then
            gdtbHINWANM = New DataTable
            Dc(0) = gdtbHINWANM.Columns.Add("CD", GetType(Integer))
            gdtbHINWANM.PrimaryKey = Dc
            gdtbHINWANM.Columns.Add("NM", GetType(String))
        End If

        ' A shop of 0 is replaced by -1. For example, "0" ends up as TENPO = -1 in the where
        ' clause.
        If intTenpo = 0 Then
            intTenpo = -1
        End If

        Dim strSQL As String = ""
        ret = 0
        dtrMate = Nothing

        'SELECT句
        strSQL += " select "
        strSQL += "  nvl(CD  ,0 ) as CD "
        strSQL += ", nvl(NM, ' ') as NM "
        strSQL += " from HINWANM "
        strSQL += " where "
        ' Both values are integers, so the concatenated text is plain digits. For example, company
        ' 1 and shop 5 give "KAISYA = 1 and TENPO = 5".
        strSQL += "       KAISYA = " & gintIni会社
        strSQL += "   and TENPO  = " & intTenpo

        strSQL += " order by CD "

        ' The table is cleared before reading. On an error or an empty result it stays empty and
        ' ctrl is not rebound.
        gdtbHINWANM.Clear()
        ret = Read(strSQL, dtrMate)
        If ret = 1 Then

            gdtbHINWANM.Load(dtrMate, LoadOption.OverwriteChanges)

            If Not ctrl Is Nothing Then

                With ctrl
                    .DataSource = gdtbHINWANM
                    .DisplayMember = "NM"
                End With
            End If

        End If

        ' The reader is closed whether or not it was loaded. It is still Nothing if Read threw
        ' before ExecuteReader returned.
        If dtrMate IsNot Nothing Then
            If dtrMate.IsClosed = False Then
                dtrMate.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns "" when the table is Nothing, C_NM_NG when no row has the code, and otherwise the
    ''' row's NM text.
    ''' </summary>
    Public Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        Dim objDr As DataRow
        Dim strKey(0) As Object
        Dim strRet As String
        strRet = C_NM_NG

        If dtb Is Nothing Then
            Return ""
        End If

        strKey(0) = objCD
        objDr = dtb.Rows.Find(strKey)
        If Not objDr Is Nothing Then
            strRet = objDr("NM").ToString()
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' Clone carries over the columns and primary key, and ImportRow adds the rows in ascending NM
    ''' order. The sorted rows are then put back into the same table, so whatever is bound to it keeps
    ''' its items.
    ''' </summary>
    Private Sub SubCboBox_Sort(ByRef dtbtable As DataTable)

        Dim strsort As String = " NM "
        Dim dataV As DataView
        Dim tempT As DataTable
        Dim dv As DataRowView

        dataV = dtbtable.DefaultView
        'テーブル項目定義格納
        tempT = dtbtable.Clone
        'ソートの設定
        dataV.Sort = strsort


        For Each dv In dataV
            'データセット格納
            tempT.ImportRow(dv.Row)
        Next
        'オリジナルテーブル内、データクリア
        dtbtable.Clear()
        ' Clearing the sort makes the default view follow row order again, and that order is now
        ' the NM order just imported.
        dataV.Sort = ""

        'ソート済みデータをオリジナルに戻す
        For Each dr As DataRow In tempT.Rows
            dtbtable.ImportRow(dr)
        Next
    End Sub

    '------------------------------------------------------------------------------------------
    'クエリ結果取得処理 
    '　機能：SQLでデータセットを返す   
    '  注意：SELECT文の先頭に"SELECT"を含むこと 
    ' 戻値：-1=エラー ,0＝該当データなし ,1=あり 
    '------------------------------------------------------------------------------------------
    Public Function Read(ByVal strSQL As String, ByRef drdMate As OracleDataReader) As Integer
        Dim intRetCode As Integer
        intRetCode = 0
        '------------------------------------------------------------------------------------------
        Try
            ' CommandType is not set here, so the query runs with whatever value the shared
            ' command already holds.
            With gobjCommDB.mcmdMate
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With
            '
            drdMate = gobjCommDB.mcmdMate.ExecuteReader()
            '
            If drdMate.HasRows Then
                intRetCode = 1
            End If
            '------------------------------------------------------------------------------------------
        Catch exc As Exception
            intRetCode = -1
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL)
        End Try
        Return intRetCode
    End Function

    '------------------------------------------------------------------------------------------
    'SQL実行処理 
    '　機能：SQLを実行する（Insert.Update.Delete）
    ' 戻値：-1=エラー ,他=処理件数 
    '------------------------------------------------------------------------------------------
    '
    Public Function ExecuteNonQuery(ByVal strSQL As String) As Integer

        Dim intRetCode As Integer

        Try
            With gobjCommDB.mcmdMate
                .CommandType = CommandType.Text
                .Connection = gobjCommDB.mcnnMate
                .CommandText = strSQL
            End With
            intRetCode = gobjCommDB.mcmdMate.ExecuteNonQuery()

        Catch exc As Exception
            intRetCode = -1
            gobjCommDB.psbログ出力ERR(gstrPGMID, strSQL)
        Finally
            ' An insert's values go with it: the statements that follow on this command name none.
            gobjCommDB.mcmdMate.Parameters.Clear()
        End Try

        Return intRetCode

    End Function

End Module
