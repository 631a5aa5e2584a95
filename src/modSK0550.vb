''' <summary>
''' Holds the process-wide state of program SK0550: settings copied from the XML initial-settings
''' file, the colours and guide text for each processing mode, the item-record array, the key enums
''' and the shared master-access objects. gobjCommDB starts as Nothing and both functions
''' dereference it, so it must hold an instance before either is called. fncStartMain runs first. It
''' sets the startup directory on gobjCommDB, calls pfc共通開始, and then copies every Xml初期設定 value
''' into the gstrIni/gintIni globals. fncInitDB runs next. It opens the shared connection if it is
''' closed, creates the master objects and the lookup form, and gives each of them the same
''' connection and gobjCommDB. It then records the system date and time and reads two values from
''' the "other names" table under main code 999, with sub codes 40 and 65.
''' </summary>
Module modSK0550
    Public gstrName As String = "NNS_MATE"

    Public gstrVER As String = ""
    Public gstrPGMID As String = "SK0550"
    ''' <summary>
    ''' The shared connection (mcnnMate) and command (mcmdMate) of this object are handed to every
    ''' master object in fncInitDB. The Read and ExecuteNonQuery helpers use them too.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB = Nothing
    Public gobj共通TAX As New cls共通.mclsTAX
    Public gobj共通4Out5In As New cls共通.mcls4Out5in()

    Public gstrIniプリンター As String = ""
    '初期設定値
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintIni複数起動 As Integer        '複数起動
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String    'Readデータパス
    Public gstrIniCSV_READ_PATHLast As String 'Readデータパス（↑の前回入力保存）
    Public gintIniCSV_READ_Last As Integer   'Readデータパス（↑の前回入力保存Flg）0〓１
    Public gstrIniCSV_WRITE_PATH As String   'Writeデータパス
    Public gstrIniCSV_WRITE_PATHLast As String 'Writeデータパス（↑の前回入力保存）
    Public gintIniCSV_WRITE_Last As Integer  'Writeデータパス（↑の前回入力保存Flg）0〓１
    Public gstrIniEXCEL_PATH As String       'EXCELデータパス
    Public gstrIniPDF_PATH As String         'PDFデータパス
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer      'メンテモード
    Public gblnIni実行chk As Boolean         '処理確認
    Public gintIniSuperPassWord As Integer   'スーパーパスワード
    Public gintIniPrintNo As Integer         '基本印字№
    Public gintIni検索 As Integer            '絞込検索
    Public gintIni処理店舗 As Integer       '処理店舗
    Public gintIni週開始曜日 As Integer       '週開始曜日
    Public gintIni合計検証 As Integer        '合計検証 '1.0.5.0
    Public gintIni複数実行 As Integer    '1.0.5.0
    Public gintIni履歴実行 As Integer    '1.0.5.0
    Public gintIniMATE As Integer        '1.0.5.0
    Public gintIni発仕分配 As Integer        '1.0.5.0
    Public gintIni伝票変更Pass As Integer    '1.0.5.0
    Public gintIni伝票削除Pass As Integer    '1.0.5.0
    Public gintIni下代表示 As Integer        '1.0.5.0
    Public gstrAPL_PATH As String        '1.0.5.0

    ''' <summary>
    ''' Both stay 0 until fncInitDB copies the system date and time read through gobjCommDB.
    ''' </summary>
    Public gintSTART_Date As Integer = 0
    Public gintSTART_Time As Integer = 0

    ''' <summary>
    ''' A VB array declaration gives the upper bound, so C_MAX_項目 = 7 makes gudt項目Data hold eight
    ''' records, indices 0 to 7.
    ''' </summary>
    Public Const C_MAX_項目 As Integer = 7
    Public Const C_MAX_Fkey As Integer = 24
    Public Const C_本部店舗 As Integer = 99999

    Public gintLimit As Integer

    '商品店舗ロック日付
    Public gintSyohnTenpoLock As Integer

    '**************
    '***データ
    '**************
    ' 定数宣言 
    '色

    Public gcolF取込HT As System.Drawing.Color = Color.Black
    Public gcolF新規 As System.Drawing.Color = Color.FromArgb(40, 255, 40)
    Public gcolF変更 As System.Drawing.Color = Color.FromArgb(255, 130, 0)
    Public gcolF削除 As System.Drawing.Color = Color.FromArgb(255, 0, 130)
    Public gcolF印字 As System.Drawing.Color = Color.FromArgb(0, 130, 255)       '青

    Public gcolBフリー As System.Drawing.Color = Color.FromArgb(235, 235, 235)
    Public gcolB新規 As System.Drawing.Color = Color.FromArgb(190, 255, 190)
    Public gcolB変更 As System.Drawing.Color = Color.FromArgb(255, 255, 190)
    Public gcolB削除 As System.Drawing.Color = Color.FromArgb(255, 190, 255)
    Public gcolB印字 As Color = Color.FromArgb(190, 255, 255)                     '水

    'ガイド処理
    Public gstrフリー処理 As String = ""
    Public gstr新規処理 As String = "[ 新規処理 ]"
    Public gstr変更処理 As String = "[ 訂正処理 ]"
    Public gstr削除処理 As String = "[ 削除処理 ]"
    Public gstr印字処理 As String = "[ 印字処理 ]"

    '項目構成体
    Public gudt項目Data(C_MAX_項目) As 項目

    '各メニューの構成レコード
    Public Structure 項目
        Dim strName As String       '項目名称
        Dim intLevel As Integer        'レベル
        Dim intInit As Integer      '初期Level
        Dim intIndex As Integer     '項目番号
        Dim intTabStop As Integer   'TabStop
        Dim intFocus As Integer     'Focus
        Dim strNewSet As String     '一括設定値
        Dim strMemo1 As String
        Dim strMemo2 As String
    End Structure

    '**************************************
    'Enum
    '**************************************
    Public genmMode As 処理Mode = 処理Mode.Free

    ''' <summary>
    ''' Numbering starts at 2, so the members run 店舗=2, 割引番号=3, 割引名称=4, 割引率=5, 適用日付_From=6 and
    ''' 適用日付_To=7. The last value equals C_MAX_項目.
    ''' </summary>
    Public Enum KeyCtrl As Integer
        店舗 = 2
        割引番号
        割引名称
        割引率
        適用日付_From
        適用日付_To
    End Enum

    ''' <summary>
    ''' No member has an explicit value, so 新規=0, 変更=1, 削除=2 and Free=3.
    ''' </summary>
    Public Enum 処理Mode As Integer
        新規
        変更
        削除
        Free
    End Enum

    'GUIDEの表示を残す
    Public gblnFlgGuidMsg残す As Boolean = False

    ''' <summary>
    ''' fncInitDB overwrites this with VALUE1 of sub code 65. It stays 0 when that lookup fails.
    ''' </summary>
    Public gint割引端数処理 As Integer = 0

    Public gobjTanto As clsTANTO.mclsTANTO
    Public gobjTenpo As clsTENPO.mclsTENPO
    Public gobjSYOHN As clsSYOHN.mclsSYOHN
    Public gobjMaker As clsMAKER.mclsMAKER
    Public gobjHINWARI As clsHINWARI.mclsHINWARI

    Public gFrmMs_Get As frmMASTER_GET.mfrmMASTER_GET
    Public gobjPassWord As cls共通.mFrmPassWord

    '2014/04/12
    Public gintDispSort_03 As Integer = 0       '店舗を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_07 As Integer = 0       '仕入先を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_06 As Integer = 0       'メーカーを名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_05 As Integer = 0       '部門コードを名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_08 As Integer = 0       '品種を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_09 As Integer = 0       'シーズンを名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_14 As Integer = 0       '行を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_22 As Integer = 0       '棚を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_23 As Integer = 0       '番を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_1308 As Integer = 0       '作者を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_1306 As Integer = 0       '棚を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_1303 As Integer = 0       '割引を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_10 As Integer = 0       'のれん名を名前順で表示する(１：表示する） 2014/04/12
    Public gintDispSort_04 As Integer = 0       '責任者を名前順で表示する(１：表示する） 2014/09/22

#Region "プログラムを開始する"
    ''' <summary>
    ''' Returns False after showing the message box when common start-up fails. In that case none of
    ''' the Ini globals are loaded and they keep their declared defaults. Returns True once all
    ''' settings have been copied.
    ''' </summary>
    Public Function fncStartMain() As Boolean
        Dim strMsg As String = ""

        ' The startup directory is stored on gobjCommDB before pfc共通開始 runs, so the value is
        ' already in place during that call.
        gstrAPL_PATH = Application.StartupPath

        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' A False result ends start-up here, before any Xml初期設定 value is read.
        If gobjCommDB.pfc共通開始() = False Then
            strMsg = "プログラム開始できませんでした。強制終了いたします。"
            MessageBox.Show(strMsg, _
                            "確認", _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation)
            Return False
        End If

        '****************************************************
        ' 環境変数→シェアコントロール
        '****************************************************
        '会社
        gintIni会社 = gobjCommDB.Xml初期設定.Xml会社
        '店舗
        gintIni店舗 = gobjCommDB.Xml初期設定.Xml店舗
        '名称
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        '端末
        gintIni端末 = gobjCommDB.Xml初期設定.Xml端末
        '端末名称
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        '担当者
        glngIni担当者 = gobjCommDB.Xml初期設定.Xml担当者
        '複数起動
        gintIni複数起動 = gobjCommDB.Xml初期設定.Xml複数起動

        'オラクル
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル

        'CSV_READ_PATH
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        'CSV_READ_PATHLast
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        'CSV_READ_Last
        gintIniCSV_READ_Last = gobjCommDB.Xml初期設定.XmlCSV_READ_Last

        'CSV_WRITE_PATH
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        'CSV_WRITE_PATHLast
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        'CSV_WRITE_Last
        gintIniCSV_WRITE_Last = gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last

        'EXCELデータパス
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        'PDFデータパス
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH

        'LOG_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        'LOG
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG

        '端末Level
        gintIni端末Level = gobjCommDB.Xml初期設定.Xml端末Level
        '担当Level
        gintIni担当Level = gobjCommDB.Xml初期設定.Xml担当Level
        'メンテMode
        gintIniメンテMode = gobjCommDB.Xml初期設定.XmlメンテMode
        '実行チェック
        gblnIni実行chk = gobjCommDB.Xml初期設定.Xml実行チェック
        'SuperPassWord
        gintIniSuperPassWord = gobjCommDB.Xml初期設定.XmlSuperPassWord
        'PrintNo
        gintIniPrintNo = gobjCommDB.Xml初期設定.XmlPrintNo
        '絞込検索
        gintIni検索 = gobjCommDB.Xml初期設定.Xml検索
        '処理店舗
        gintIni処理店舗 = gobjCommDB.Xml初期設定.Xml処理店舗

        '週開始曜日
        gintIni週開始曜日 = gobjCommDB.Xml初期設定.Xml週開始曜日

        'プリンター
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター

        '合計検証 '1.0.5.0
        gintIni合計検証 = gobjCommDB.Xml初期設定.Xml合計検証
        '複数実行 '1.0.5.0
        gintIni複数実行 = gobjCommDB.Xml初期設定.Xml複数実行
        '履歴実行 '1.0.5.0
        gintIni履歴実行 = gobjCommDB.Xml初期設定.Xml履歴実行
        'MATE '1.0.5.0
        gintIniMATE = gobjCommDB.Xml初期設定.XmlMATE
        '発仕分配 '1.0.5.0
        gintIni発仕分配 = gobjCommDB.Xml初期設定.Xml発仕分配
        '伝票変更Pass '1.0.5.0
        gintIni伝票変更Pass = gobjCommDB.Xml初期設定.Xml伝票変更Pass
        '伝票削除Pass '1.0.5.0
        gintIni伝票削除Pass = gobjCommDB.Xml初期設定.Xml伝票削除Pass

        '下代表示 '1.0.5.0
        gintIni下代表示 = gobjCommDB.Xml初期設定.Xml下代表示

        ' Reached only after every setting has been copied from Xml初期設定.
        Return True

    End Function
#End Region

    ''' <summary>
    ''' Returns an empty string on success and a message text when the connection cannot be opened,
    ''' so a non-empty result means failure. It must run after fncStartMain, because gintIni会社 is
    ''' used as the company key below.
    ''' </summary>
    Public Function fncInitDB() As String

        '***************************************
        '共用DBセット参照
        '***************************************

        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then
            ' Opening is attempted only when the state is Closed. Any other state skips straight
            ' to creating the objects.
            If gobjCommDB.pfcDBOpen() = False Then
                Return ("データベースに接続できませんでした。強制終了いたします。")
            End If
        End If

        ' Each call creates fresh instances, which replace whatever the globals held before. The
        ' subMF_Index_Get_* routines use gobjTanto, gobjTenpo and gobjMaker.
        gobjTanto = New clsTANTO.mclsTANTO
        gobjTenpo = New clsTENPO.mclsTENPO
        gobjSYOHN = New clsSYOHN.mclsSYOHN
        gobjMaker = New clsMAKER.mclsMAKER
        gobjHINWARI = New clsHINWARI.mclsHINWARI

        gFrmMs_Get = New frmMASTER_GET.mfrmMASTER_GET
        gobjPassWord = New cls共通.mFrmPassWord

        '担当者マスター
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        '店舗マスター
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        '商品マスター
        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjHINWARI.mcnnMate = gobjCommDB.mcnnMate

        'master照会
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        '担当者マスター
        gobjTanto.mobjcommDB = gobjCommDB
        '店舗マスター
        gobjTenpo.mobjcommDB = gobjCommDB
        '商品マスター
        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjHINWARI.mobjcommDB = gobjCommDB

        'master照会
        gFrmMs_Get.mobjCmn = gobjCommDB

        'システム日付を求める
        gobjCommDB.pfcGetSysdate()
        ' These are read after pfcGetSysdate has been called on the same object.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        'データベース参照
        Dim objSNAME As New clsSNAME.mclsSNAME
        objSNAME.mcnnMate = gobjCommDB.mcnnMate 'データベースへのコネクション
        objSNAME.mobjcommDB = gobjCommDB        '共通クラス

        '***********************************************************
        'その他取得
        '***********************************************************
        '商品店舗ロック日付
        With objSNAME
            ' The lookup key is placed in element 0 of mudtSNAME, and VALUE1 is read back from
            ' that same element after fncその他名_get.
            .mudtSNAME(0).mintKAISYA = gintIni会社  '会社
            .mudtSNAME(0).mintMAIN = 999          'メイン
            .mudtSNAME(0).mlngSUB = 40            'その他コード
        End With

        ' The value is reset first so that a failed lookup leaves 0. CInt rounds the decimal
        ' VALUE1 to the nearest integer, with halves going to even, so 2.5 gives 2 and 3.5 gives
        ' 4.
        gintSyohnTenpoLock = 0
        If objSNAME.fncその他名_get() = True Then
            gintSyohnTenpoLock = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        '商品マスターに設定
        gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock

        '割引端数処理
        With objSNAME
            ' The same objSNAME is reused. Only the sub code changes, from 40 to 65, and this
            ' overwrites the key left in element 0.
            .mudtSNAME(0).mintKAISYA = gintIni会社  '会社
            .mudtSNAME(0).mintMAIN = 999          'メイン
            .mudtSNAME(0).mlngSUB = 65            'その他コード
        End With

        ' The same reset-then-read pattern applies here: a failed lookup leaves gint割引端数処理 at 0.
        gint割引端数処理 = 0
        If objSNAME.fncその他名_get() = True Then
            gint割引端数処理 = CInt(objSNAME.mudtSNAME(0).mdecVALUE1)
        End If

        ' An empty string signals success.
        Return ""

    End Function

End Module
