Option Explicit On
Option Strict On
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.MultiRow

Imports clsSYOHN.mclsSYOHN
Imports clsHINWARI.mclsHINWARI
Imports frmMASTER_GET.mfrmMASTER_GET
Imports System.Text

Public Class frmSK0550

    '定数
    Private Const C_FILE_MyXML As String = "\INI\SK0550_品番割引入力.xml" '

#Region "--- クラス変数 -------------------------------------------------------------------------"
    'Fキー制御
    Private mblnFkeyUse(C_MAX_Fkey) As Boolean 'Fキーフレーム制御
    ''' <summary>
    ''' Set to True while fields are being rewritten or a search dialog is open; while True,
    ''' fncCheckSet_MrsValue shows no message boxes and subTANTO_Get skips its lookup. The methods
    ''' that raise it set it back to False when they finish.
    ''' </summary>
    Private mblnChk_Cancel As Boolean  'キャンセル判定
    ''' <summary>
    ''' Set True at the start of every staff lookup and cleared only by subTANTO_OK, so it stays
    ''' True after an unknown code or a wrong password.
    ''' </summary>
    Private mblnERR_On As Boolean 'Value Check 用

    '排他制御
    Private mblnFlgUpKey As Boolean 'True時、キーの↑で動作している

    'コントロール配列
    Private mctrlKey(C_MAX_項目) As Control

    'Xml 定義ファイル
    Private mXml画面定義 As XmlData

    '開始・終了 同時処理禁止
    Private mblnDoubleAction As Boolean = False

    '処理前オープン状態
    Private mIniCnnState As ConnectionState
    ''' <summary>
    ''' Detail rows for the current store and discount number; fncGet_1伝票 clears and refills it each
    ''' time before sub表示_1伝票 copies it into the grid.
    ''' </summary>
    Private mdtbWARI As New DataTable

#Region " Fkeys "
    Private Const F終了 = 1
    Private Const F中止 = 3

    Private Const F取込HT = 5
    Private Const F新規 = 6
    Private Const F商品選択 = 7
    Private Const F対象 = 9
    Private Const F対外 = 10
    ''' <summary>
    ''' Shares the value 6 with F新規, so the F6 key captioned through F新規 runs Set割引額 in
    ''' CntFP_cntFkey_Down, and turning F新規 on in sub処理区分Fkey設定 is what makes the bulk rate setting
    ''' available.
    ''' </summary>
    Private Const F一括設定 = 6

    Private Const F検索 = 11
    Private Const F実行 = 12

    ''' <summary>
    ''' Slots 13, 17, 21 and 22 are captioned F1, F5, F9 and F10 in subInit_FuncPanel, so each
    ''' shares its key caption with the slot twelve lower: F終了, F取込HT, F対象 and F対外.
    ''' </summary>
    Private Const F担当 = 13
    Private Const F設定 = 17

    Private Const F削消 = 21
    Private Const F削除 = 22
#End Region

#End Region

#Region "--- 初期処理 ---------------------------------------------------------------------------"
    Public Sub New()
        InitializeComponent()
        ' gstrVER is shown in header slot 2 by subInit_HeadPanel.
        gstrVER = "Ver " + Me.ProductVersion
    End Sub
    Public Sub New(ByVal strArg As String)
        Me.New()
    End Sub
    ''' <summary>
    ''' Lets a calling program share its database object; Load creates a new one only when
    ''' gobjCommDB is still Nothing.
    ''' </summary>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        Me.New()

        gobjCommDB = objCommDB
    End Sub
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        Me.New()
        gobjCommDB = objCommDB
    End Sub

    ''' <summary>
    ''' The setup order matters: the XML definition is read before subInit_HeadPanel because the
    ''' header title comes from mXml画面定義.XmlTitle, and subInit_FuncPanel fills mblnFkeyUse, which
    ''' every later function-key update copies back to the panel.
    ''' </summary>
    Private Sub frmSK0550_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'データベースオープン
        If gobjCommDB Is Nothing Then
            gobjCommDB = New clsCommDB.mclsCommDB
        End If
        ' Remembers whether the connection was already open, so FormClosed closes it only when
        ' this form found it closed.
        mIniCnnState = gobjCommDB.mcnnMate.State

        '共通基本処理
        genmMode = 処理Mode.Free
        ' End stops the whole application at once, so a failed common start-up never leaves a
        ' half-built form.
        If Not fncStartMain() Then
            End
        End If

        'Xml 定義ファイルから画面設定情報を取得する
        subXml_画面定義_Read()

        'ヘッダーパネル項目設定 及び 初期設定データ取得
        subInit_HeadPanel()

        'ファンクションパネル項目設定 及び 画面制御ボタン配列設定
        subInit_FuncPanel(mblnFkeyUse)

        'マルチロー・シートの設定
        subSet_MrsPropaty()

        'ラベル
        Me.txtSDate_To.Visible = False
        ' Both are hidden after subXml_画面定義_Read has applied the XML visibility, so the end date
        ' never shows whatever its level is; subInit_KeyControl still fills it with 9999/99/99,
        ' which lets the required-field check pass.
        Me.lblSDate_To.Visible = False


    End Sub

    ''' <summary>
    ''' Shown runs once the form is on screen, so the wait cursor and the loading message drawn in
    ''' subInitDB are visible while the masters load.
    ''' </summary>
    Private Sub frmSK0550_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '画面項目初期化
        sub画面初期化(True)

        'ファンクションパネル表示
        subFkey_Function()

        'ヘッダーパネル表示
        Me.CntHP.mcntHP_Disp()
        ' Forces the header and function panel to paint before the slow subInitDB starts.
        Me.Refresh()

        ' ===== データベース初期設定
        subInitDB()

    End Sub

    ''' <summary>
    ''' Writes the staff code, staff level and last CSV path back into Xml初期設定 before psb共通終了 runs,
    ''' so it receives the values current at closing.
    ''' </summary>
    Private Sub frmSK0550_FormClosed(sender As Object, _
                                     e As FormClosedEventArgs) Handles Me.FormClosed
        '----終了
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        gobjCommDB.psb共通終了()
        ' A connection that was already open when the form loaded belongs to the caller and is
        ' left open.
        If mIniCnnState = ConnectionState.Closed Then
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads start-up data in order: initial database settings, store and maker lists, the staff
    ''' member, then the screen reset and the discount list for the store. A non-empty message from
    ''' fncInitDB ends the application.
    ''' </summary>
    Private Sub subInitDB()

        '---時間がかかるので
        Me.Cursor = Cursors.WaitCursor
        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(5)
        CntFP.Refresh()
        '---初期設定
        Dim strMsg As String = fncInitDB()
        If strMsg <> "" Then
            Me.Cursor = Cursors.Default  '元に戻す
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If

        '---店舗項目設定
        subMF_Index_Get_Tenpo(Me.cboTenpo)
        subMF_Index_Get_Maker(Nothing)

        '---担当者既定値取得
        subTANTO_Get(False)

        'パスワード有りの場合，表示操作
        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        ' Repeats until header slot 8 holds a staff code above zero; each pass that finds no staff
        ' member opens the staff picker through subTANTO_Get, so start-up cannot go on without
        ' one.
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            subTANTO_Get(False)
        Loop
        CntHP.mcntHP_Disp()

        '---画面初期化
        sub画面初期化(False)

        '---割引区分項目設定
        subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)

        '初期処理店舗セット
        If gintIni処理店舗 <> C_本部店舗 Then
            ' A store other than head office is fixed: its code and name are filled in and both
            ' the text box and the combo are disabled, so focus starts at the discount number.
            Me.txtTenpo.Text = gintIni処理店舗.ToString
            Me.txtTenpo.Enabled = False : Me.cboTenpo.Enabled = False
            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
            Me.txtYOYAKU.Focus()
        Else
            ' Head office starts on the default store gintIni店舗 with the store inputs left open.
            Me.txtTenpo.Text = gintIni店舗.ToString
            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
            Me.txtTenpo.Focus()

        End If

        ' Cleared so the first field change after start-up is validated normally.
        mblnChk_Cancel = False

        '---元に戻す
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Copies every slot of mblnFkeyUse to the function panel and redraws it; changes to
    ''' mblnFkeyUse only show after this call.
    ''' </summary>
    Private Sub subFkey_Function()

        '変更可のFkey制御
        For i As Integer = 1 To C_MAX_Fkey
            Me.CntFP.mcntFPintF_FUNC(i) = mblnFkeyUse(i)
        Next

        Me.CntFP.cntsubFP_Disp(1)

    End Sub

    ''' <summary>
    ''' With True it resets every header field, whatever its intInit, and sets 処理Mode.Free; with
    ''' False it resets only fields whose intInit is above zero, re-enables the key inputs, restores
    ''' the idle function keys and empties the grid.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)

        ' Raised while the fields are rewritten so the validation fired by those changes shows no
        ' messages.
        mblnChk_Cancel = True
        'キー初期化
        subInit_KeyControl(blnKeyInit)

        '---処理区分をフリーに設定---
        genmMode = 処理Mode.Free
        sub処理区分画面設定(genmMode)

        '---画面初期化---
        If blnKeyInit = False Then
            With Me
                'キー操作制御
                If .pnlKey.Enabled = False Then .pnlKey.Enabled = True
                ' Store inputs are unlocked again only for a head-office processing store; a fixed
                ' store stays disabled.
                If gintIni処理店舗 = C_本部店舗 AndAlso Not .txtTenpo.Enabled Then
                    If .txtTenpo.Enabled = False Then .txtTenpo.Enabled = True
                    If .cboTenpo.Enabled = False Then .cboTenpo.Enabled = True
                End If
                If .txtYOYAKU.Enabled = False Then .txtYOYAKU.Enabled = True
                If .cboYOYAKU.Enabled = False Then .cboYOYAKU.Enabled = True


            End With
            '-- End With Me -----------------------

            'キー操作制御( ボタン ）
            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = True

            ' Item search, bulk rate, execute and the select and delete toggles stay off until a
            ' header is accepted; this idle set is the only one in which F1 exit is on.
            mblnFkeyUse(F取込HT) = False
            mblnFkeyUse(F商品選択) = False

            mblnFkeyUse(F一括設定) = False

            mblnFkeyUse(F検索) = False
            mblnFkeyUse(F実行) = False

            mblnFkeyUse(F担当) = True
            mblnFkeyUse(F設定) = False

            mblnFkeyUse(F対象) = False
            mblnFkeyUse(F対外) = False

            mblnFkeyUse(F削消) = False
            mblnFkeyUse(F削除) = False

            'Fキー設定
            subFkey_Function()

            ' Clearing and setting MaxMRows to 0 removes the "*" entry row too; txtYOYAKU_KeyDown
            ' and txtSDate_From_KeyDown read MaxMRows 0 as no discount loaded.
            If 0 < Me.mrsMEISAI.MaxMRows Then
                mrsMEISAI.Clear()
                mrsMEISAI.MaxMRows = 0
            End If

        End If ' Init False
        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' KeyPreview is set in subInit_HeadPanel, so this handler sees keys before the focused control
    ''' does.
    ''' </summary>
    Private Sub frmSK0550_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.ShiftKey  'F1..F12 キーの表示
                Me.CntFP.cntsubFP_Disp(2)

            ' Keys.F1 is 112, so subtracting 111 maps F1 to F24 onto panel slots 1 to 24; F12, for
            ' example, becomes slot 12, F実行.
            Case Keys.F1 To Keys.F24
                'Fキーパネルのキー制御
                Me.CntFP.cntFkey_Down_Chk(e.KeyCode - 111)    'Keys.F1 = 112

            Case Keys.Up

                If Not (Me.ActiveControl Is Me.mrsMEISAI) Then
                    ' The Up arrow moves to the previous control in tab order; txtTenpo is treated
                    ' as the first field, so Up does nothing there, and the grid keeps its own
                    ' arrow handling.
                    If Me.ActiveControl Is Me.txtTenpo Then Exit Sub
                    ' Raised only for the duration of the backward move, so handlers fired by that
                    ' focus change can tell it came from the Up arrow.
                    mblnFlgUpKey = True
                    Me.SelectNextControl(Me.ActiveControl, False, True, True, True)
                    mblnFlgUpKey = False
                End If
            Case Keys.Down

                ' Down moves forward except from the grid and the start date; from the start date
                ' the grid is entered with Return, which runs txtSDate_From_KeyDown.
                If Not (Me.ActiveControl Is Me.mrsMEISAI OrElse _
                        Me.ActiveControl Is Me.txtSDate_From) Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End If

            Case Keys.Prior

            Case Keys.Next

        End Select

    End Sub

    Private Sub frmSK0550_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.ShiftKey       'F1..F12 キーの表示
                Me.CntFP.cntsubFP_Disp(1)
        End Select
    End Sub

    ''' <summary>
    ''' When e is True for the exit, cancel or staff key, the cancel flag is raised and
    ''' NnsExitCheckSh set to False before the click, so leaving a grid cell or field to press that
    ''' key shows no validation message; e False puts both back.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        If e = False Then
            mblnChk_Cancel = False
            'ｸﾘｺﾞｰｸ対応
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        ElseIf F終了 = intI Or F中止 = intI Or F担当 = intI Then
            'ｸﾘｺﾞｰｸ対応
            NnsTextBox.NnsTextBox.NnsExitCheckSh = False
            mblnChk_Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Dispatches a function-panel slot number, from a click or from frmSK0550_KeyDown, to its
    ''' action; slots with no case do nothing.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Select Case e

            Case F終了 '終了
                Me.Close()

            Case F中止 '中止
                '画面初期化
                sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                ' F取込HT is 5, the same display mode used elsewhere to show mcntFPstrMsg, so this
                ' redraws the now empty message line.
                CntFP.cntsubFP_Disp(F取込HT)
                subSetFocus_KeyControl()
            Case F取込HT
                Disp_HinbanSelect()

            Case F商品選択

            ' Reached by the F6 key, since F一括設定 and F新規 are both 6.
            Case F一括設定
                Set割引額()

            Case F実行
                ' Ignores another F12 while fnc実行処理_通常 is still running, for example while its
                ' store dialog is open; that function raises the flag and it is cleared below
                ' either way.
                If mblnDoubleAction Then
                    Exit Sub
                End If
                ' Moving focus off the grid makes its Validated handler check the active cell
                ' before anything is saved.
                Me.CntFP.Focus()
                If fnc実行処理(genmMode) Then
                    ' After a successful save the screen goes back to the idle state, and the flag
                    ' set next makes HeddaControl_GotFocus skip one guide message so the result
                    ' text stays on the panel.
                    sub画面初期化(False)
                    '表示を残す
                    gblnFlgGuidMsg残す = True
                    subSetFocus_KeyControl()
                End If
                mblnDoubleAction = False

            Case F担当 '担当者コードFOCUS設定
                '----担当者変更
                mblnChk_Cancel = False
                ' -14 opens the staff picker for master 14; the negative value makes
                ' fnc検索ByMasterGet load the picked code into the header and rerun subTANTO_Get
                ' with password checking.
                fnc検索ByMasterGet(-14, Nothing)
                ' F終了 is 1, the same display mode subFkey_Function uses to redraw the keys.
                CntFP.cntsubFP_Disp(F終了)
                subSetFocus_KeyControl()

            Case F設定

            Case F対象
                Sub全対象()

            Case F対外
                Sub全対象外()

            Case F削消
                Sub全削除取消()

            Case F削除
                Sub全削除()

        End Select
    End Sub

    ''' <summary>
    ''' Writes the current gudt項目Data back to the XML definition in the same comma format
    ''' subXml_to_項目Data reads, replacing the file's content.
    ''' </summary>
    Private Sub subSaveMyXML()

        Dim strFilePathName As String = gstrAPL_PATH + C_FILE_MyXML

        'StreamWriterクラスの作成
        Dim sw As StreamWriter
        ' False replaces the file instead of appending, and the Default encoding matches the one
        ' subXml_画面定義_Read reads with.
        sw = New StreamWriter(strFilePathName, False, System.Text.Encoding.Default)

        ' XmlSerializerオブジェクトを作成
        'オブジェクトの型を指定する
        Dim xs4Write As XmlSerializer
        xs4Write = New XmlSerializer(GetType(XmlData))

        '各項目Dataを Xml形式に再設定する
        With mXml画面定義

            .Xml店舗 = fncMake1Line(gudt項目Data(KeyCtrl.店舗))
            .Xml割引番号 = fncMake1Line(gudt項目Data(KeyCtrl.割引番号))
            .Xml割引名称 = fncMake1Line(gudt項目Data(KeyCtrl.割引名称))
            .Xml割引率 = fncMake1Line(gudt項目Data(KeyCtrl.割引率))
            .Xml適用日付_From = fncMake1Line(gudt項目Data(KeyCtrl.適用日付_From))
            .Xml適用日付_To = fncMake1Line(gudt項目Data(KeyCtrl.適用日付_To))
        End With


        'シリアル化し、XMLファイルに保存する
        xs4Write.Serialize(sw, mXml画面定義)

        '最後に忘れずに閉じる
        sw.Close()
    End Sub

    ''' <summary>
    ''' Sets the form and key-panel colours, the mode label and the grid edit type for a mode; 削除 is
    ''' the only mode that uses OverwriteOnly, every other mode uses InsertOnly.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)

        Select Case enmMode

            Case 処理Mode.新規 '1
                Me.BackColor = gcolB新規
                Me.pnlKey.BackColor = gcolB新規
                Me.lbl処理区分.Text = gstr新規処理 ' "【新規】"
                Me.lbl処理区分.ForeColor = gcolF新規
                Me.lbl処理区分.Text = gstr新規処理 ' "【新規】"

                Me.mrsMEISAI.EditType = EditType.InsertOnly

            Case 処理Mode.変更 '2
                Me.BackColor = gcolB変更
                Me.pnlKey.BackColor = gcolB変更
                Me.lbl処理区分.Text = gstr新規処理 ' "【新規】"
                Me.lbl処理区分.ForeColor = gcolF変更
                Me.lbl処理区分.Text = gstr変更処理 ' "【変更】"

                Me.mrsMEISAI.EditType = EditType.InsertOnly

            Case 処理Mode.削除 '3

                Me.BackColor = gcolB削除
                Me.pnlKey.BackColor = gcolB削除
                Me.lbl処理区分.Text = gstr新規処理 ' "【新規】"
                Me.lbl処理区分.ForeColor = gcolF削除
                Me.lbl処理区分.Text = gstr削除処理 ' "【削除】"

                Me.mrsMEISAI.EditType = EditType.OverwriteOnly

            Case 処理Mode.Free 'Else

                Me.BackColor = gcolBフリー
                Me.pnlKey.BackColor = gcolBフリー
                Me.lbl処理区分.Text = ""
                Me.lbl処理区分.ForeColor = gcolBフリー
                Me.lbl処理区分.Text = ""

                Me.mrsMEISAI.EditType = EditType.InsertOnly

        End Select

    End Sub

    ''' <summary>
    ''' Builds the key set for an active header: exit is off, so the user has to cancel with F3
    ''' before F1 can close the form, while F3, F5 item search and F12 are on. 新規, Free and 変更 also
    ''' turn on F6 and the four select and delete toggles; 削除 turns F6 off and leaves the toggles
    ''' off.
    ''' </summary>
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)
        '---Fキー設定---

        '初期化
        mblnFkeyUse(F終了) = False
        mblnFkeyUse(F中止) = True
        mblnFkeyUse(F取込HT) = True
        mblnFkeyUse(F新規) = False
        mblnFkeyUse(F新規) = True

        mblnFkeyUse(F検索) = False
        mblnFkeyUse(F実行) = True

        mblnFkeyUse(F担当) = False
        mblnFkeyUse(F設定) = False

        mblnFkeyUse(F対象) = False
        mblnFkeyUse(F対外) = False

        mblnFkeyUse(F削消) = False
        mblnFkeyUse(F削除) = False

        Select Case enmMode
            Case 処理Mode.新規, 処理Mode.Free
                mblnFkeyUse(F新規) = True
                'Fキー設定
                mblnFkeyUse(F対象) = True
                mblnFkeyUse(F対外) = True
                mblnFkeyUse(F削消) = True
                mblnFkeyUse(F削除) = True

            Case 処理Mode.変更
                mblnFkeyUse(F新規) = True
                'Fキー設定
                mblnFkeyUse(F対象) = True
                mblnFkeyUse(F対外) = True
                mblnFkeyUse(F削消) = True
                mblnFkeyUse(F削除) = True

            Case 処理Mode.削除
                mblnFkeyUse(F新規) = False

        End Select

        subFkey_Function()

    End Sub


#End Region

#Region "--- 担当者 -----------------------------------------------------------------------------"
    '担当者情報を取得する
    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        Dim blnFind As Boolean
        Dim intErrCode As Integer = -14

        '検索キャンセル後の2度動作をチェック
        mblnERR_On = True
        ' The lookup is skipped while the cancel flag is up, the state a cancelled search leaves
        ' behind, so the same check does not run twice.
        If mblnChk_Cancel = False Then

            '2.担当者コードからの担当者情報の取得
            Dim lngTANTO As Long = CLng(CntHP.mcntHP_NAME(8))
            ' Looks the code in header slot 8 up in the staff master for the current company.
            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO
            blnFind = gobjTanto.fncTANTO_Check()
            If blnFind Then
                'パスワードチェックをしない場合
                If blnCheck = False Then
                    ' Without password checking a found staff member is accepted at once;
                    ' subInitDB calls it this way, while a code picked in the staff dialog comes
                    ' back here with checking on.
                    Call subTANTO_OK(lngTANTO)
                    '取得した担当者のパスワードが０の場合
                ElseIf gobjTanto.mintPassWord = 0 Then
                    Call subTANTO_OK(lngTANTO)
                    'パスワードを入力した時、値がマッチしたら
                Else
                    ' The value typed in the password form is compared with the master's; a
                    ' mismatch opens the staff picker again, which repeats the check for whatever
                    ' code is chosen.
                    gobjPassWord.ShowDialog()
                    If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                        Call subTANTO_OK(lngTANTO)
                    Else
                        Dim strMsg As String = "パスワードが違います。担当者入力できません"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        mblnERR_On = True
                        fnc検索ByMasterGet(intErrCode, Nothing)
                    End If
                End If

            Else
                ' Slot 9 holds the staff name shown beside the code in slot 8.
                CntHP.mcntHP_NAME(9) = "担当者未登録"

                mblnERR_On = True
                fnc検索ByMasterGet(intErrCode, Nothing)
            End If
        End If
        CntHP.mcntHP_Disp()
        ' Cleared on the way out whether or not the lookup ran.
        mblnChk_Cancel = False

    End Sub

    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        ' Zero-pads the code to five digits, e.g. 42 becomes 00042, and keeps code and level in
        ' the globals that FormClosed saves.
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False

    End Sub

#End Region

#Region "--- 実行処理----------------------------------------------------------------------------"

    ''' <summary>
    ''' In 削除 mode nothing runs and True comes back; every other mode goes through fnc実行処理_通常.
    ''' </summary>
    Private Function fnc実行処理(ByVal enmMode As 処理Mode) As Boolean
        Dim blnRet As Boolean = True

        If enmMode <> 処理Mode.削除 Then
            '通常
            blnRet = fnc実行処理_通常(enmMode)
        End If

        Return blnRet
    End Function

    ''' <summary>
    ''' Checks that the grid has a data row and the header is complete, decides the target stores,
    ''' runs Execute and reports the result. The Exit Function paths return False, the function's
    ''' default value.
    ''' </summary>
    Private Function fnc実行処理_通常(ByVal enmMode As 処理Mode) As Boolean
        Dim blnRet As Boolean = False
        Dim ArrintTenpo() As Integer
        Dim intRecord As Integer

        Dim strMsg As String = ""

        ' Raised for the whole call and cleared by the F12 handler once this returns.
        mblnDoubleAction = True

        ' One row or fewer means only the "*" entry row exists, so there is nothing to save.
        If mrsMEISAI.MaxMRows <= 1 Then
            CntFP.mcntFPstrMsg = "登録データがありません。"
            CntFP.cntsubFP_Disp(5)
            Return False
        Else
            If fncCheck_HeddaKeyValue() = False Then
                Exit Function
            End If

        End If

        Dim frm配信 As frmSK0550_配信
        ' The head-office code stands for all stores, so the discount is saved once under that
        ' code instead of once per store.
        If Me.txtTenpo.Text = C_本部店舗.ToString Then
            ReDim ArrintTenpo(0)
            ArrintTenpo(0) = C_本部店舗
            intRecord = 1
            CntFP.mcntFPstrMsg = "品番割引データ作成中・・・"
        Else
            CntFP.mcntFPstrMsg = "配信する店舗を選択して下さい。"
            CntFP.cntsubFP_Disp(5)
            frm配信 = New frmSK0550_配信
            With frm配信
                ' The dialog receives the entered store and the store table and hands back its
                ' choice in mlstSelTenpo.
                .mintInTenpo = fncCheck_CInt(Me.txtTenpo.Text)
                .mdtbInTenpo = gdtbTENPO
            End With
            frm配信.ShowDialog()
            ' Any answer but Yes cancels the save and clears the message line.
            If frm配信.DialogResult <> Windows.Forms.DialogResult.Yes Then
                frm配信 = Nothing
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                Exit Function
            End If
            ' intRecord is the store count for the success message, e.g. three stores chosen gives
            ' 配信店舗数 : 3件.
            intRecord = frm配信.mlstSelTenpo.Count
            ArrintTenpo = frm配信.mlstSelTenpo.ToArray
            frm配信 = Nothing
            CntFP.mcntFPstrMsg = "配信店舗の品番割引データ作成中・・・"

        End If
        CntFP.cntsubFP_Disp(5)
        Me.Refresh()
        ' Execute handles all stores in one transaction, so either every store is saved or none
        ' is.
        blnRet = Execute(ArrintTenpo)

        ' On success the discount list is reloaded before the message is built, so cboYOYAKU also
        ' offers a number created just now.
        If blnRet Then
            'キャッシュデータ更新
            subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)
            strMsg = "割引番号 : " + Me.txtYOYAKU.Text + " を  配信店舗数 : " + intRecord.ToString + "件に登録しました。"
            If Me.txtTenpo.Text = C_本部店舗.ToString Then
                strMsg = "割引番号 : " + Me.txtYOYAKU.Text + " を全店に登録しました。  "
            End If
            CntFP.mcntFPstrMsg = strMsg
            CntFP.cntsubFP_Disp(5)
        Else
            '配信失敗
            strMsg = "割引番号 : " + Me.txtYOYAKU.Text + " の登録(削除)に失敗しました。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)

        End If
        Return blnRet

    End Function

    ''' <summary>
    ''' Turns one item definition into the nine comma-separated fields sub各項目定義変換処理 reads back:
    ''' name, then level, init, index and tab stop as four digits, focus as five digits, the default
    ''' right-aligned in eight characters, and the two memos.
    ''' </summary>
    Private Function fncMake1Line(ByVal udt項目Data As 項目) As String
        Dim strWork As String = udt項目Data.strName
        strWork = strWork + "," + Format(udt項目Data.intLevel, "0000")
        strWork = strWork + "," + Format(udt項目Data.intInit, "0000")
        strWork = strWork + "," + Format(udt項目Data.intIndex, "0000")
        strWork = strWork + "," + Format(udt項目Data.intTabStop, "0000")
        strWork = strWork + "," + Format(udt項目Data.intFocus, "00000")
        ' PadLeft(8) turns a default of 0 into seven spaces and 0; the reader trims it back to 0.
        strWork = strWork + "," + udt項目Data.strNewSet.PadLeft(8)
        strWork = strWork + "," + udt項目Data.strMemo1
        strWork = strWork + "," + udt項目Data.strMemo2

        Return strWork
    End Function

    ''' <summary>
    ''' Applies the header rate to every data row after a Yes in the confirmation; with only the
    ''' entry row it shows a message instead.
    ''' </summary>
    Private Sub Set割引額()
        Dim strMsg As String = ""

        ' Converted to full-width only for the confirmation text; the rows get the numeric value
        ' of the original text.
        Dim strWARI As String = StrConv(Me.txt割引率.Text, VbStrConv.Wide)
        If Me.mrsMEISAI.MaxMRows <= 1 Then
            CntFP.mcntFPstrMsg = "登録データがありません。"
            CntFP.cntsubFP_Disp(5)
            Exit Sub
        Else
            strMsg = "全ての割引率を " + strWARI + "% に設定します。" + (vbCrLf & "             " & "よろしいですか ？")
            If MessageBox.Show(strMsg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            Else
                ' Every line gets the same <100 split as when a cell is edited: a percentage below
                ' 100, a yen amount from 100. The last row is the empty * entry row and is skipped.
                For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 2
                    Me.mrsMEISAI(Ix, "WARIBIKI").Value = fncCheck_CInt(Me.txt割引率.Text)
                    ' For example a rate of 20 on a UKINS of 1980 gives 1980 minus 396, i.e. 1584,
                    ' while a value of 500 is taken as yen and gives 1980 minus 500, i.e. 1480.
                    If CDec(Me.mrsMEISAI(Ix, "WARIBIKI").Value) < 100 Then
                        Me.mrsMEISAI(Ix, "NEW_UKINS").Value = GetNewUKINS(CDec(Me.mrsMEISAI(Ix, "WARIBIKI").Value), CDec(Me.mrsMEISAI(Ix, "UKINS").Value))
                    Else
                        Me.mrsMEISAI(Ix, "NEW_UKINS").Value = CDec(Me.mrsMEISAI(Ix, "UKINS").Value) - CDec(Me.mrsMEISAI(Ix, "WARIBIKI").Value)
                    End If

                Next
                Return
            End If
        End If

    End Sub
#End Region

#Region "--- 削除処理 ---------------------------------------------------------------------------"

    Private Function fnc実行処理_削除() As Boolean
        Dim blnRet As Boolean = True

        Return blnRet

    End Function


#End Region

#Region " My Sub Set Function "

    ''' <summary>
    ''' A set ChkTaisyo means the row is excluded, as the grid's guide message says, so clearing it
    ''' on every row, the entry row included, makes all items targets.
    ''' </summary>
    Private Sub Sub全対象()
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 1
            Me.mrsMEISAI(Ix, "ChkTaisyo").Value = False
        Next
        Return
    End Sub
    ''' <summary>
    ''' Marks every row, the entry row included, as excluded from the discount.
    ''' </summary>
    Private Sub Sub全対象外()
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 1
            Me.mrsMEISAI(Ix, "ChkTaisyo").Value = True

        Next
        Return
    End Sub

    ''' <summary>
    ''' Clears every delete mark, so all rows are saved again.
    ''' </summary>
    Private Sub Sub全削除取消()
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 1
            Me.mrsMEISAI(Ix, "chkDelete").Value = False

        Next
        Return
    End Sub

    ''' <summary>
    ''' Marks every row for deletion; when no data row is left unmarked, Execute only deletes the
    ''' discount and inserts nothing.
    ''' </summary>
    Private Sub Sub全削除()
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 1
            Me.mrsMEISAI(Ix, "chkDelete").Value = True

        Next
        Return
    End Sub


    ''' <summary>
    ''' For each target store it deletes the existing HINWARI and HINWANM rows for the company,
    ''' store and discount number, then inserts the unmarked grid rows and a new HINWANM header, all
    ''' inside one transaction on gobjCommDB. Returns False after a rollback.
    ''' </summary>
    Private Function Execute(ByVal intSelTenpo() As Integer) As Boolean

        Dim flgRet, flgChk As Boolean
        Dim intRet, intRet2 As Integer
        Dim intTenpo As Integer
        flgRet = True
        flgChk = True

        ' flgChk stays True only if every data row is marked for deletion, in which case the
        ' stores are only cleared.
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 2
            If CInt(Me.mrsMEISAI(Ix, "chkDelete").Value) = 0 Then
                flgChk = False
                Exit For
            End If
        Next

        ' The transaction is attached to the shared mcmdMate command so statements issued through
        ' it join the transaction.
        gobjCommDB.mtrnMate = gobjCommDB.mcnnMate.BeginTransaction
        gobjCommDB.mcmdMate.Transaction = gobjCommDB.mtrnMate

        For Ix As Integer = 0 To intSelTenpo.Length - 1

            intTenpo = intSelTenpo(Ix)
            '---HINWARI から Delete (KAISYA,TENPO,CD)
            intRet = Delete_Hinwari(intTenpo)

            '---HINWANM から Delete (KAISYA,TENPO,CD)
            If intRet >= 0 Then
                ' A delete count of zero is accepted, so a discount that did not exist yet for a
                ' store is simply inserted.
                intRet = Delete_HinwaNM(intTenpo)

                '---HINWARI Insert_Hinwari

                If intRet >= 0 AndAlso flgChk = False Then
                    ' Inserts only when there is at least one row to keep, and the header row is
                    ' written only after the detail inserts return a count above zero.
                    intRet2 = Insert_Hinwari(intTenpo)

                    '---HINWANM Insert_HinwaNM
                    If intRet2 > 0 Then
                        intRet2 = Insert_HinwaNM(intTenpo)
                    End If

                End If

            End If

            ' And binds tighter than Or, so this fails on a negative delete count, or on an insert
            ' count of zero or less when rows were to be inserted. A failure rolls back every
            ' store done so far: with three stores, a failed insert for the second also undoes the
            ' first.
            If intRet < 0 Or intRet2 <= 0 And flgChk = False Then
                flgRet = False
                gobjCommDB.mtrnMate.Rollback()
                Exit For
            End If

        Next
        ' Commits only after every store has succeeded.
        If flgRet And intSelTenpo.Length > 0 Then gobjCommDB.mtrnMate.Commit()

        Return flgRet

    End Function
    ''' <summary>
    ''' Returns the affected row count from ExecuteNonQuery; Execute treats a negative value as
    ''' failure and zero as nothing to delete.
    ''' </summary>
    Private Function Delete_Hinwari(ByVal intTenpo As Integer) As Integer
        Dim intRet As Integer
        Dim strSQL As String = ""

        intRet = 0
        strSQL += " delete from HINWARI"
        strSQL += " where "
        strSQL += "       KAISYA = " & gintIni会社
        strSQL += "   and TENPO  = " & intTenpo
        strSQL += "   and CD     = " & fncCheck_CInt(Me.txtYOYAKU.Text)
        intRet = ExecuteNonQuery(strSQL)

        Return intRet
    End Function
    ''' <summary>
    ''' Same key and result rule as Delete_Hinwari, applied to the header table.
    ''' </summary>
    Private Function Delete_HinwaNM(ByVal intTenpo As Integer) As Integer
        Dim intRet As Integer
        Dim strSQL As String = ""

        intRet = 0
        strSQL += " delete from HINWANM"
        strSQL += " where "
        strSQL += "       KAISYA = " & gintIni会社
        strSQL += "   and TENPO  = " & intTenpo
        strSQL += "   and CD     = " & fncCheck_CInt(Me.txtYOYAKU.Text)
        intRet = ExecuteNonQuery(strSQL)


        Return intRet
    End Function

    ''' <summary>
    ''' Writes one HINWARI row per unmarked grid row, all sharing the header dates and the store
    ''' passed in.
    ''' </summary>
    Private Function Insert_Hinwari(ByVal intTenpo As Integer) As Integer
        Dim intRet As Integer
        Dim strSQL As String = ""

        intRet = 0
        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 2
            ' Lines whose chkDelete is nonzero are left out. Returns the count from the last
            ' insert; 0 or less stops the loop, and Execute then rolls back.
            If CInt(Me.mrsMEISAI(Ix, "chkDelete").Value) = 0 Then
                With gobjHINWARI
                    .gintKAISYA = gintIni会社
                    .gintTENPO = intTenpo
                    ' Every row takes the discount number from the header text box.
                    .gintCD = fncCheck_CInt(Me.txtYOYAKU.Text)
                    .gintMAKER = fncCheck_CInt(Me.mrsMEISAI(Ix, "MAKER").Text)
                    .gstrHINBAN = Me.mrsMEISAI(Ix, "HINBAN").Text

                    .gudtHINWARI.intSTRDATE = fncCheck_CInt(Me.txtSDate_From.Text)
                    .gudtHINWARI.intENDDATE = fncCheck_CInt(Me.txtSDate_To.Text)

                    ' WARIBIKI is stored as entered, so below 100 it is a percentage and from 100
                    ' a yen amount, the same split the grid uses for NEW_UKINS.
                    .gudtHINWARI.decWARITU = CDec(Me.mrsMEISAI(Ix, "WARIBIKI").Value)
                    .gudtHINWARI.intTAISYO = CInt(Val(Me.mrsMEISAI(Ix, "ChkTaisyo").Value))

                    .gintTNMTNO = gintIni端末
                    .gstrPGMID = gstrPGMID

                End With

                ' FncHinWari_Insert_SQL builds the statement from the fields just set on
                ' gobjHINWARI.
                strSQL = gobjHINWARI.FncHinWari_Insert_SQL()
                intRet = ExecuteNonQuery(strSQL)

                If intRet <= 0 Then Exit For
            End If

        Next
        Return intRet

    End Function
    ''' <summary>
    ''' Writes the discount header for the given store: name and both dates come from the header
    ''' fields.
    ''' </summary>
    Private Function Insert_HinwaNM(ByVal intTenpo As Integer) As Integer

        Dim intRet As Integer
        Dim strSQL As String = ""

        intRet = 0
        With gobjHINWARI
            .gintKAISYA = gintIni会社
            .gintTENPO = intTenpo
            .gintCD = fncCheck_CInt(Me.txtYOYAKU.Text)

            .gudtHINWANM.intSTRDATE = fncCheck_CInt(txtSDate_From.Text)
            .gudtHINWANM.intENDDATE = fncCheck_CInt(txtSDate_To.Text)
            .gudtHINWANM.strNM = Me.txtYOYAKU_NM.Text

            .gintTNMTNO = gintIni端末
            .gstrPGMID = gstrPGMID
        End With
        strSQL = gobjHINWARI.FncHinWanm_Insert_SQL()
        intRet = ExecuteNonQuery(strSQL)


        Return intRet
    End Function

#End Region

#Region "--- Private Sub / Function -------------------------------------------------------------"


    ''' <summary>
    ''' Fills header slots 0 to 8, fixes the window chrome, and ties each header control to its
    ''' KeyCtrl index both through Tag and through mctrlKey.
    ''' </summary>
    Private Sub subInit_HeadPanel()

        With Me.CntHP

            .mcntHP_Init()
            .mcntHP_NAME(0) = mXml画面定義.XmlTitle '商品変更入力
            .mcntHP_NAME(1) = gstrName
            .mcntHP_NAME(2) = gstrVER
            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString
            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString
            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = glngIni担当者.ToString

        End With

        With Me
            .MaximizeBox = False '--- 後でTrueにする
            .MinimizeBox = False
            .ControlBox = False '--- 後でTrueにする

            .StartPosition = FormStartPosition.CenterScreen '--- 画面の中央に表示
            .KeyPreview = True  '--- キーイベントを拾う

            ' The window title is SK0550 followed by the XML title with its spaces removed.
            .Text = "SK0550" & Replace(.CntHP.mcntHP_NAME(0), " ", "")
            .lbl処理区分.BorderStyle = BorderStyle.None
        End With

        With Me
            '各テキストの Tag にキー操作時に使用するKey名をセット
            .txtTenpo.Tag = KeyCtrl.店舗
            ' HeddaControl_GotFocus reads Tag as the index into gudt項目Data to pick the guide
            ' message.
            .txtYOYAKU.Tag = KeyCtrl.割引番号
            .txtYOYAKU_NM.Tag = KeyCtrl.割引名称
            .txt割引率.Tag = KeyCtrl.割引率
            .txtSDate_From.Tag = KeyCtrl.適用日付_From
            .txtSDate_To.Tag = KeyCtrl.適用日付_To

            'キー制御をするオブジェクト配列
            mctrlKey(KeyCtrl.店舗) = .txtTenpo
            ' fncCheck_HeddaKeyValue, subInit_KeyControl and subSetFocus_KeyControl index this
            ' array with every value from 店舗 to 適用日付_To, so each of those slots needs a control.
            mctrlKey(KeyCtrl.割引番号) = .txtYOYAKU
            mctrlKey(KeyCtrl.割引名称) = .txtYOYAKU_NM
            mctrlKey(KeyCtrl.割引率) = .txt割引率
            mctrlKey(KeyCtrl.適用日付_From) = .txtSDate_From
            mctrlKey(KeyCtrl.適用日付_To) = .txtSDate_To

        End With

    End Sub

    ''' <summary>
    ''' Sets slot number, caption and colours for each panel key, then copies the panel's enable
    ''' flags into blnFkeyUse so mblnFkeyUse starts in step with the panel.
    ''' </summary>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)

        With Me.CntFP

            '初期化
            .mcntFP_Init()

            'Ｆ１～Ｆ１２をセット
            .mcntFPintF_FUNC(0) = True
            ' At start only exit and the staff key are enabled.
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = Color.LightCoral
            .mcntFPcolFColor(F終了) = Color.Black

            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = Color.LightPink
            .mcntFPcolFColor(F中止) = Color.Red

            .mcntFPintF_FUNC(F取込HT) = False
            .mcntFPstrL_NAME(F取込HT) = "F5"
            .mcntFPstrB_NAME(F取込HT) = "品番検索"
            .mcntFPcolBColor(F取込HT) = gcolBフリー
            .mcntFPcolFColor(F取込HT) = gcolF取込HT

            .mcntFPintF_FUNC(F新規) = False
            .mcntFPstrL_NAME(F新規) = "F6"
            ' F新規 carries the F6 caption, but its slot 6 is also F一括設定, whose action is the bulk
            ' rate setting.
            .mcntFPstrB_NAME(F新規) = "割引"
            .mcntFPcolBColor(F新規) = gcolB印字
            .mcntFPcolFColor(F新規) = gcolF印字

            .mcntFPintF_FUNC(F商品選択) = False
            .mcntFPstrL_NAME(F商品選択) = "F7"
            .mcntFPstrB_NAME(F商品選択) = ""
            .mcntFPcolBColor(F商品選択) = Color.LightGray
            .mcntFPcolFColor(F商品選択) = Color.Black

            .mcntFPintF_FUNC(F対象) = False
            .mcntFPstrL_NAME(F対象) = "F9"
            .mcntFPstrB_NAME(F対象) = "全対象"
            .mcntFPcolBColor(F対象) = gcolB変更
            .mcntFPcolFColor(F対象) = gcolF変更

            .mcntFPintF_FUNC(F対外) = False
            .mcntFPstrL_NAME(F対外) = "F10"
            .mcntFPstrB_NAME(F対外) = "全対外"
            .mcntFPcolBColor(F対外) = gcolB削除
            .mcntFPcolFColor(F対外) = gcolF削除

            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = Color.DarkGreen

            .mcntFPintF_FUNC(F担当) = True
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = "担当者"
            .mcntFPcolBColor(F担当) = Color.LightGray
            .mcntFPcolFColor(F担当) = Color.Black

            .mcntFPintF_FUNC(F設定) = False
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = Color.LightGray
            .mcntFPcolFColor(F設定) = Color.Black

            .mcntFPintF_FUNC(F削消) = False
            .mcntFPstrL_NAME(F削消) = "F9"
            .mcntFPstrB_NAME(F削消) = "全削消"
            .mcntFPcolBColor(F削消) = gcolB変更
            .mcntFPcolFColor(F削消) = gcolF変更

            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F10"
            .mcntFPstrB_NAME(F削除) = "全削除"
            .mcntFPcolBColor(F削除) = gcolB削除
            .mcntFPcolFColor(F削除) = gcolF削除


            'Fキーセット
            For Ix As Integer = 1 To C_MAX_Fkey
                ' Slot 0 is set on the panel but not copied; the array is read from slot 1.
                blnFkeyUse(Ix) = .mcntFPintF_FUNC(Ix)
            Next

        End With

    End Sub

    ''' <summary>
    ''' Grid rows are added only by code (txtSDate_From_KeyDown, fncCheckSet_MrsValue,
    ''' Disp_HinbanSelect, sub表示MrsGrid), which keep exactly one trailing "*" entry row, so adding
    ''' rows by the user is switched off below.
    ''' </summary>
    Private Sub subSet_MrsPropaty()

        With Me.mrsMEISAI
            '奇数行，偶数行の背景色を変える
            .AlternateMRowColor = True

            '奇数行，偶数行のパターンを指定する
            .MRowColorPattern = New System.Drawing.Color() {Color.White, Color.FromArgb(192, 255, 255)}

            Dim list As MKeyAction() = _
                                    {MKeyAction.NextRowMCell2}
            .Shortcuts.Add(System.Windows.Forms.Keys.Enter, list)
            ' 以下のものはツールバーで取り消すことが出来るが、基本設定として取り消し禁止。
            '検索ダイアログ表示
            .Shortcuts.Add(System.Windows.Forms.Keys.F4, _
                           New Integer() {-1})

            '入力モードの設定
            .KeepHighlighted = False

            '    変更可更新型：入力可，追加可，貼り付け可，削除可
            '    上書き限定型：                                            貼り付け可，
            '    入力限定型  ：          入力可，          貼り付け可，
            '    更新限定型  ：          入力可， 追加可，
            .EditType = GrapeCity.Win.ElTabelle.EditType.InsertOnly

            .HighlightEditText = True

            .ExitOnArrows = True

            '自動追加を不可とする
            .AllowUserToAddMRows = False
        End With

    End Sub

    ''' <summary>
    ''' Reads the XML definition into mXml画面定義, converts it into gudt項目Data and applies it to the
    ''' header controls; any failure on the way, a missing file or a malformed item line, ends the
    ''' application after a message.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        Dim strFilePathName As String = gstrAPL_PATH + C_FILE_MyXML

        'XmlSerializerオブジェクトを作成
        'オブジェクトの型を指定する
        Dim xs4Read As XmlSerializer
        xs4Read = New XmlSerializer(GetType(XmlData))

        Dim sr As System.IO.StreamReader = Nothing

        Try
            sr = New System.IO.StreamReader(strFilePathName, System.Text.Encoding.Default)
            Me.mXml画面定義 = CType(xs4Read.Deserialize(sr), XmlData)
            sr.Close()

            '各項目Dataを設定する
            subXml_to_項目Data()

            '画面に反映する
            sub画面項目セット処理()

        Catch ex As Exception
            ' Closes the reader when deserializing or a later step threw.
            If sr IsNot Nothing Then sr.Close()
            Dim strMsg As String _
               = "運用設定情報の取得エラー" & vbCrLf & _
                 "プログラムを終了します"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End

        End Try

    End Sub

    Private Sub subXml_to_項目Data()

        ' Slots 0 and 1 only take the title and printer name; the key items use their KeyCtrl
        ' index.
        gudt項目Data(0).strName = mXml画面定義.XmlTitle
        gudt項目Data(1).strName = mXml画面定義.XmlMyPrinter

        Dim strData As String()

        strData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.店舗)

        strData = Split(mXml画面定義.Xml割引番号, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.割引番号)

        strData = Split(mXml画面定義.Xml割引名称, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.割引名称)

        strData = Split(mXml画面定義.Xml割引率, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.割引率)

        strData = Split(mXml画面定義.Xml適用日付_From, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.適用日付_From)

        strData = Split(mXml画面定義.Xml適用日付_To, ",")
        Call sub各項目定義変換処理(strData, KeyCtrl.適用日付_To)

    End Sub

    ''' <summary>
    ''' Expects at least nine fields in the order fncMake1Line writes them; fewer fields or a
    ''' non-numeric level, init, index, tab stop or focus raises, which the caller turns into a
    ''' fatal message. A comma inside a memo splits it and shifts the later fields.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)
        With gudt項目Data(intI)

            .strName = strData(0)
            .intLevel = CInt(strData(1))
            .intInit = CInt(strData(2))
            .intIndex = CInt(strData(3))
            .intTabStop = CInt(strData(4))
            .intFocus = CInt(strData(5))

            ' Trimmed so the left padding written by fncMake1Line disappears.
            .strNewSet = strData(6).Trim
            .strMemo1 = strData(7).Trim.TrimEnd
            .strMemo2 = strData(8).TrimEnd
        End With

    End Sub

    Private Sub sub画面項目セット処理()

        With Me
            subSet画面項目属性(KeyCtrl.店舗, .lblTenpoCD, .txtTenpo, .lblTenpoNM)
            subSet画面項目属性(KeyCtrl.割引番号, .lbl特売CD, .txtYOYAKU, Nothing)
            subSet画面項目属性(KeyCtrl.割引名称, Nothing, .txtYOYAKU_NM, Nothing)
            subSet画面項目属性(KeyCtrl.割引率, Nothing, .txt割引率, Nothing)
            ' Both date fields share the lblSDate caption label.
            subSet画面項目属性(KeyCtrl.適用日付_From, .lblSDate, .txtSDate_From, Nothing)
            subSet画面項目属性(KeyCtrl.適用日付_To, .lblSDate, .txtSDate_To, Nothing)


        End With

    End Sub

    ''' <summary>
    ''' Hides caption, input and comment label, then shows them only when intLevel is above zero,
    ''' also setting the caption text, tab index and tab stop; any nonzero intTabStop means True.
    ''' </summary>
    Private Sub subSet画面項目属性(ByVal intI As Integer, _
                                   ByVal lbl項目名 As System.Windows.Forms.Label, _
                                   ByVal NnsTxt As System.Windows.Forms.Control, _
                                   Optional ByVal lblコメント As System.Windows.Forms.Label = Nothing)

        'item配列には Level 等が入っているので，画面には Init の数の列数分の項目を設定する
        '配置すべき場所に配置されていない場合は，ここを修正（デフォルト値を変更）する
        If lbl項目名 IsNot Nothing Then lbl項目名.Visible = False
        NnsTxt.Visible = False
        If lblコメント IsNot Nothing Then lblコメント.Visible = False

        With gudt項目Data(intI)
            If 0 < .intLevel Then

                If lbl項目名 IsNot Nothing Then lbl項目名.Visible = True
                NnsTxt.Visible = True

                If lbl項目名 IsNot Nothing Then lbl項目名.Text = Trim(.strName)
                NnsTxt.TabIndex = .intIndex
                NnsTxt.TabStop = CBool(.intTabStop)

                If lblコメント IsNot Nothing Then lblコメント.Visible = True
            End If
        End With

    End Sub


    ''' <summary>
    ''' Return or Tab on the discount number loads an existing discount into the grid, but only
    ''' while the grid is empty, so rows already on screen are not replaced.
    ''' </summary>
    Private Sub txtYOYAKU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtYOYAKU.KeyDown
        Dim intTenpo As Integer = fncCheck_CInt(Me.txtTenpo.Text)
        Dim intCode As Integer = fncCheck_CInt(Me.txtYOYAKU.Text)

        Select Case e.KeyCode
            Case Keys.Home    '検索
            Case Keys.Return, Keys.Tab
                '割引データからＩｎｄｅｘして表示
                If Me.mrsMEISAI.MaxMRows = 0 Then

                    ' The count query only tests whether detail rows exist; fncGet_1伝票 then reads
                    ' them.
                    If fncCheck_HINWARI(intTenpo, intCode) > 0 Then
                        ''見出しにヒットした場合
                        If fncGet_1伝票(mdtbWARI) > 0 Then
                            genmMode = 処理Mode.変更
                            Call sub処理区分画面設定(genmMode)
                            Call sub表示_1伝票(mdtbWARI)
                        End If
                    End If
                    mblnChk_Cancel = False

                End If
        End Select

    End Sub

    ''' <summary>
    ''' Return on the start date opens the grid: an existing discount is loaded in 変更 mode,
    ''' otherwise an empty grid with its "*" entry row starts 新規 mode. Once the grid has rows,
    ''' Return just moves into it.
    ''' </summary>
    Private Sub txtSDate_From_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate_From.KeyDown
        Dim intTenpo As Integer = fncCheck_CInt(Me.txtTenpo.Text)
        Dim intCode As Integer = fncCheck_CInt(Me.txtYOYAKU.Text)

        If e.KeyCode = Keys.Return Then
            If Me.mrsMEISAI.MaxMRows > 0 Then
                Me.mrsMEISAI.Focus()
                ' Handled stops the Return from being processed again after focus has moved.
                e.Handled = True
            Else
                If fncCheck_HeddaKeyValue() = False Then
                    Exit Sub
                End If
                With Me
                    ' Store and discount number are locked before the lookup so the key cannot
                    ' change while rows are entered; F3 unlocks them again through sub画面初期化.
                    .txtTenpo.Enabled = False : .cboTenpo.Enabled = False
                    .txtYOYAKU.Enabled = False : .cboYOYAKU.Enabled = False
                End With
                '見出し存在チェック
                If fncCheck_HINWARI(intTenpo, intCode) > 0 Then
                    '見出しにヒットした場合
                    If fncGet_1伝票(mdtbWARI) > 0 Then
                        genmMode = 処理Mode.変更
                        Call sub処理区分画面設定(genmMode)
                        Call sub表示_1伝票(mdtbWARI)
                    End If
                Else
                    If Me.mrsMEISAI.MaxMRows = 0 Then
                        ' The first row becomes the entry row and is captioned *.
                        Me.mrsMEISAI.MaxMRows += 1
                        Me.mrsMEISAI.RowHeaders(0, 0, 0).Caption = "*"
                    End If
                    '------新規登録
                    genmMode = 処理Mode.新規
                    Call sub処理区分画面設定(genmMode)
                    Call sub処理区分Fkey設定(genmMode)
                    Me.ActiveControl = Me.mrsMEISAI
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' After a store change, its name is shown (全 店舗 for the head-office code), the header for the
    ''' discount number is reread for the new store and the discount list reloaded.
    ''' </summary>
    Private Sub txtTenpo_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo.Validated

        If fncCheck_CInt(Me.txtTenpo.Text) = C_本部店舗 Then
            lblTenpoNM.Text = "全 店舗"
        Else : lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))
        End If
        lblTenpoNM.Refresh()

        fncGetDsp_HINWANM()

        '-----割引区分表示項目再設定
        subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)

    End Sub

    ''' <summary>
    ''' Rereads the name and dates for the store and discount number just entered.
    ''' </summary>
    Private Sub txtYOYAKU_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYOYAKU.Validated

        fncGetDsp_HINWANM()

    End Sub

    ''' <summary>
    ''' 見出し項目 必須チェック
    ''' </summary>
    ''' <returns>True エラーなし</returns>
    ''' <remarks></remarks>
    Private Function fncCheck_HeddaKeyValue() As Boolean

        Dim Ix As Integer
        Dim strMsg As String = ""

        ' Walks the fields in KeyCtrl order and stops at the first empty one, so only one message
        ' shows and focus lands on that field.
        For Ix = KeyCtrl.店舗 To KeyCtrl.適用日付_To
            If mctrlKey(Ix).Text = "" Then
                Select Case Ix

                    Case KeyCtrl.店舗
                        strMsg = "店舗番号の入力がありません"
                    Case KeyCtrl.割引番号
                        strMsg = "割引番号の入力がありません"
                    Case KeyCtrl.割引名称
                        strMsg = "割引名称の入力がありません"
                    Case KeyCtrl.割引率
                        strMsg = "割引率の入力がありません"
                    Case KeyCtrl.適用日付_From
                        strMsg = "適用日付 開始の入力がありません"
                    Case KeyCtrl.適用日付_To
                        strMsg = "適用日付 終了の入力がありません"
                End Select
                Exit For

            End If
        Next
        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(Ix).Focus()
            Return False
        End If
        If Me.txtTenpo.Text <> C_本部店舗.ToString Then
            ' C_NM_NG is the name fncGetNM_MyTable gives for a code it does not find. 99999 is
            ' skipped because it stands for all stores.
            If fncGetNM_MyTable(gdtbTENPO, Me.txtTenpo.Text) = C_NM_NG Then
                strMsg = "店舗番号の登録がありません"
                Ix = KeyCtrl.店舗
            End If
        End If

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mctrlKey(Ix).Focus()
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' With bln初期化 True every key field is reset, otherwise only those whose intInit is above zero.
    ''' The cancel flag is up while texts change and cleared after the loop.
    ''' </summary>
    Private Sub subInit_KeyControl(ByVal bln初期化 As Boolean)

        For Ix As Integer = KeyCtrl.店舗 To KeyCtrl.適用日付_To
            If 0 < gudt項目Data(Ix).intInit Or bln初期化 Then
                'ｷｬﾝｾﾙﾌﾗｸﾞの設定
                mblnChk_Cancel = True
                Select Case Ix
                    Case KeyCtrl.店舗
                        ' Same store choice as subInitDB: the fixed processing store, or the
                        ' default store for head office.
                        If gintIni処理店舗 <> C_本部店舗 Then
                            mctrlKey(Ix).Text = gintIni処理店舗.ToString
                            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni処理店舗)
                        Else
                            mctrlKey(Ix).Text = gintIni店舗.ToString
                            Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, gintIni店舗)
                        End If

                    Case KeyCtrl.適用日付_From  '*-- 日付 
                        ' A blank default counts as 0. With 0 the field shows 0000/00/00, since
                        ' Format(0, "0000/00/00") pads the digits; any other default puts today's
                        ' date in yyyy/MM/dd.
                        If Trim(gudt項目Data(Ix).strNewSet) = "" Then
                            gudt項目Data(Ix).strNewSet = "0"
                        End If
                        '----
                        If Trim(gudt項目Data(Ix).strNewSet) = "0" Then
                            mctrlKey(Ix).Text = Format(CInt(gudt項目Data(Ix).strNewSet.Trim), "0000/00/00")
                        Else
                            mctrlKey(Ix).Text = Format(Today, "yyyy/MM/dd")
                        End If

                    Case KeyCtrl.適用日付_To  '*-- 日付 
                        ' The end date always starts open-ended as 9999/99/99.
                        mctrlKey(Ix).Text = "9999/99/99"

                    Case Else
                        ' Other fields take the XML default text unchanged.
                        mctrlKey(Ix).Text = gudt項目Data(Ix).strNewSet
                End Select
            End If
            '----


        Next
        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Focuses the first key field in KeyCtrl order whose intFocus is above zero, falling back to
    ''' the discount number.
    ''' </summary>
    Private Sub subSetFocus_KeyControl()

        'ｷｬﾝｾﾙﾌﾗｸﾞの設定
        mblnChk_Cancel = True

        '初回起動時の表示項目へのセット
        For Ix As Integer = KeyCtrl.店舗 To KeyCtrl.適用日付_To
            If 0 < gudt項目Data(Ix).intFocus Then
                '−−−　検索項目と制限　−−−
                mctrlKey(Ix).Focus()
                mblnChk_Cancel = False
                Exit Sub
            End If
        Next
        mctrlKey(KeyCtrl.割引番号).Focus()
        mblnChk_Cancel = False

    End Sub

    ''' <summary>
    ''' Shows the field's memo1 text from the XML definition as a guide on the function panel.
    ''' </summary>
    Private Sub HeddaControl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtSDate_From.GotFocus _
                        , txtTenpo.GotFocus, txtYOYAKU.GotFocus, txtSDate_To.GotFocus, txtYOYAKU_NM.GotFocus, txt割引率.GotFocus

        ' One-shot flag set after a successful save: it skips a single guide message so the result
        ' text stays, then clears itself.
        If gblnFlgGuidMsg残す Then
            gblnFlgGuidMsg残す = False
            Exit Sub
        End If

        '---ガイドメッセージ表示
        Dim intI As Integer = CInt(CType(sender, Control).Tag)
        CntFP.mcntFPstrMsg = gudt項目Data(intI).strMemo1
        CntFP.cntsubFP_Disp(5)

    End Sub

    Private Sub txt割引率_MouseClick(sender As Object, e As MouseEventArgs) Handles txt割引率.MouseClick
        Me.txt割引率.SelectAll()

    End Sub

    Private Sub txt割引率_Validated(sender As Object, e As EventArgs) Handles txt割引率.Validated


    End Sub

    ''' <summary>
    ''' Home opens the store picker; a picked code fills the field, otherwise the name is looked up
    ''' again from the typed code. Either way the discount header and list are reloaded for the
    ''' store.
    ''' </summary>
    Private Sub txtTenpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                        Handles txtTenpo.KeyDown

        Dim lngRet As Int64
        Dim intMaster As Integer = 3


        Select Case e.KeyCode
            Case Keys.Home
                lngRet = fnc検索ByMasterGet(intMaster, Me.lblTenpoNM)
                ' fnc検索ByMasterGet returns -1 when nothing was picked.
                If -1 < lngRet Then
                    Me.txtTenpo.Text = lngRet.ToString
                Else
                    Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))
                End If
                fncGetDsp_HINWANM()
                '-----割引区分表示項目支店設定
                subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)

        End Select
        Me.lblTenpoNM.Refresh()

    End Sub

    ''' <summary>
    ''' Same as Home, for a double click on the field or its caption, but only while the store field
    ''' is enabled, so a fixed store cannot be changed this way.
    ''' </summary>
    Private Sub txtTenpo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtTenpo.DoubleClick, lblTenpoCD.Click

        Dim lngRet As Int64
        Dim intMaster As Integer = 3

        If Me.txtTenpo.Enabled Then
            lngRet = fnc検索ByMasterGet(intMaster, Me.lblTenpoNM)
            If -1 < lngRet Then
                Me.txtTenpo.Text = lngRet.ToString
                Me.txtYOYAKU.Focus()
            Else
                Me.lblTenpoNM.Text = fncGetNM_MyTable(gdtbTENPO, fncCheck_CInt(Me.txtTenpo.Text))
                Me.txtTenpo.Focus()
            End If

            Me.lblTenpoNM.Refresh()
            fncGetDsp_HINWANM()
            '-----割引区分表示項目支店設定
            subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)
        End If

    End Sub

    Private Sub txtYOYAKU_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles txtYOYAKU.DoubleClick, lbl特売CD.Click

    End Sub

    ''' <summary>
    ''' Widens the combo by the name label's width while its list is open; DropDownClosed takes the
    ''' same width off again.
    ''' </summary>
    Private Sub cboTenpo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDown
        ' ﾜｲﾄﾞﾁｪｯｸ
        cboTenpo.Width = cboTenpo.Width + lblTenpoNM.Width

    End Sub

    Private Sub cboTenpo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.DropDownClosed
        'ﾜｲﾄﾞﾁｪｯｸ
        cboTenpo.Width = cboTenpo.Width - lblTenpoNM.Width
        Me.txtYOYAKU.Focus()

    End Sub

    Private Sub cboTenpo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo.SelectionChangeCommitted
        ' SelectedIndex is used directly as a row index into gdtbTENPO, so this relies on the
        ' combo items being in the same order as that table.
        Me.txtTenpo.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex)("CD").ToString
        Me.lblTenpoNM.Text = gdtbTENPO.Rows(cboTenpo.SelectedIndex)("NM").ToString

        fncGetDsp_HINWANM()

        '-----割引名称項目再設定
        subMF_Index_Get_WariNM(Me.txtTenpo.Text, Me.cboYOYAKU)
        Me.txtYOYAKU.Focus()


    End Sub

    Private Sub cboYOYAKU_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYOYAKU.DropDown
        'ﾜｲﾄﾞﾁｪｯｸ  
        cboYOYAKU.Width = cboYOYAKU.Width + txtYOYAKU_NM.Width

    End Sub

    Private Sub cboYOYAKU_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYOYAKU.DropDownClosed
        'ﾜｲﾄﾞﾁｪｯｸ
        cboYOYAKU.Width = cboYOYAKU.Width - txtYOYAKU_NM.Width
        Me.txtYOYAKU_NM.Focus()

    End Sub

    Private Sub cboYOYAKU_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYOYAKU.SelectionChangeCommitted
        ' As with the store combo, SelectedIndex indexes gdtbHINWANM directly.
        Me.txtYOYAKU.Text = gdtbHINWANM.Rows(cboYOYAKU.SelectedIndex)("CD").ToString
        fncGetDsp_HINWANM()

        Me.txtYOYAKU_NM.Focus()

    End Sub

    Private Sub txtDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                    Handles txtSDate_To.DoubleClick _
                    , txtSDate_From.DoubleClick

        ' Opens the calendar for the date field; when its mblnOutFlag is set, focus moves to the
        ' next control.
        subShowCalendar(sender)
        If mFrmMCalender.mblnOutFlag Then
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
        End If

    End Sub

    Private Sub txtDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                            Handles txtSDate_To.KeyDown _
                                            , txtSDate_From.KeyDown
        If e.KeyCode = Keys.Home Then
            subShowCalendar(sender)
            If mFrmMCalender.mblnOutFlag Then
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A double click in column 8 or 9 toggles ChkTaisyo or chkDelete between 0 and 1 on the active
    ''' row.
    ''' </summary>
    Private Sub mrsMEISAI_CellNotify(sender As Object, e As GrapeCity.Win.ElTabelle.MCellNotifyEventArgs) Handles mrsMEISAI.CellNotify
        Dim intActiveMRowIndex As Integer = Me.mrsMEISAI.ActiveMRowIndex
        Select Case e.Name
            Case CellNotifyEvents.KeyDown
            Case CellNotifyEvents.DoubleClick
                Select Case e.Position.Column
                    Case 8
                        If CInt(Me.mrsMEISAI(intActiveMRowIndex, "ChkTaisyo").Value) = 0 Then
                            Me.mrsMEISAI(intActiveMRowIndex, "ChkTaisyo").Value = 1
                        Else
                            Me.mrsMEISAI(intActiveMRowIndex, "ChkTaisyo").Value = 0

                        End If
                    Case 9
                        If CInt(Me.mrsMEISAI(intActiveMRowIndex, "chkDelete").Value) = 0 Then
                            Me.mrsMEISAI(intActiveMRowIndex, "chkDelete").Value = 1
                        Else
                            Me.mrsMEISAI(intActiveMRowIndex, "chkDelete").Value = 0

                        End If
                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Shows a guide for the column being edited; columns not listed redisplay the message already
    ''' current.
    ''' </summary>
    Private Sub mrsMEISAI_EnterEdit(sender As Object, e As GrapeCity.Win.ElTabelle.MEnterEditEventArgs) Handles mrsMEISAI.EnterEdit

        Dim ColKey As String = Me.mrsMEISAI.ActiveCellKey
        Select Case ColKey
            Case "MAKER"
                CntFP.mcntFPstrMsg = "メーカーコードを入力してください"
            Case "HINBAN"
                CntFP.mcntFPstrMsg = "品番コードを入力してください"
            Case "WARIBIKI"
                CntFP.mcntFPstrMsg = "割引率を入力してください"
            Case "chkDelete"
                CntFP.mcntFPstrMsg = "この品番を割引リストから削除する場合、チェックしてください"
            Case "ChkTaisyo"
                CntFP.mcntFPstrMsg = "この品番を割引の対象外とする場合、チェックしてください"
        End Select
        CntFP.cntsubFP_Disp(5)

    End Sub

    Private Sub mrsMEISAI_KeyDown(sender As Object, e As KeyEventArgs) Handles mrsMEISAI.KeyDown
        Dim intActiveMRowIndex As Integer = Me.mrsMEISAI.ActiveMRowIndex

        If intActiveMRowIndex < 0 Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Left   ' 左矢印キー
            Case Keys.Right    ' 右矢印キー
            Case Keys.Up    ' 上矢印キー
            Case Keys.Down

            Case Keys.Home

                '検索 ＦＯＣＵＳ ＊＊

                Select Case Me.mrsMEISAI.ActiveCellKey
                    Case "MAKER"

                End Select
            Case Else

        End Select

    End Sub

    Private Sub mrsMEISAI_DoubleClick(sender As Object, e As EventArgs) Handles mrsMEISAI.DoubleClick
        If 0 < Me.mrsMEISAI.MaxMRows Then

            Select Case Me.mrsMEISAI.ActiveCellKey

                Case "MAKER"
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Cancelling the leave keeps the cursor in a cell whose value failed fncCheckSet_MrsValue.
    ''' </summary>
    Private Sub mrsMEISAI_LeaveCell(sender As Object, e As MLeaveCellEventArgs) Handles mrsMEISAI.LeaveCell
        If fncCheckSet_MrsValue(sender) Then

        Else
            'フォーカスが移動するのを防ぐ
            e.Cancel = True

        End If
    End Sub

    ''' <summary>
    ''' Runs the same check when focus leaves the grid and pulls focus back if it fails.
    ''' </summary>
    Private Sub mrsMEISAI_Validated(sender As Object, e As EventArgs) Handles mrsMEISAI.Validated
        If 0 <= Me.mrsMEISAI.ActiveMRowIndex Then
            If Not fncCheckSet_MrsValue(sender) Then
                Me.mrsMEISAI.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks and completes the active cell by column: MAKER and HINBAN are checked for duplicates
    ''' and against the masters, HINBAN also fills the product fields and grows the entry row, and
    ''' WARIBIKI recalculates NEW_UKINS. False keeps the user in the cell; messages show only while
    ''' mblnChk_Cancel is False.
    ''' </summary>
    Private Function fncCheckSet_MrsValue(sender As Object) As Boolean
        Dim intActiveMRowIndex As Integer = Me.mrsMEISAI.ActiveMRowIndex
        Dim intERR_Row As Integer
        Dim strMsg As String = ""
        Dim strColname As String = Me.mrsMEISAI.ActiveCellKey

        Select Case strColname
            Case "MAKER"
                ' A maker of 0 on the last row, when that row is not the first, is the untouched
                ' entry row and may be left.
                If Me.mrsMEISAI.ActiveCell.Text = "0" AndAlso _
                    intActiveMRowIndex + 1 = Me.mrsMEISAI.MaxMRows AndAlso _
                    0 < intActiveMRowIndex Then
                    Return True

                End If

                '同一メーカー番号、同一品番、未削除チェック
                intERR_Row = CheckSameRow(intActiveMRowIndex)
                ' A duplicate is the same maker and item number on another row not marked for
                ' deletion; the message uses 1-based numbers, so index 2 shows as 3行目.
                If 0 <= intERR_Row Then  '同じメーカー/品番が存在する
                    If Not mblnChk_Cancel Then
                        strMsg = (intERR_Row + 1).ToString + "行目に 同じメーカー，品番が在ります"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                    Return False
                Else
                    Me.mrsMEISAI(intActiveMRowIndex, "MAKER_NM").Text _
                                                    = fncGetNM_MyTable(gdtbMAKER, Me.mrsMEISAI(intActiveMRowIndex, "MAKER").Value)
                    ' C_NM_NG as the looked-up name means the maker code is not in gdtbMAKER.
                    If Me.mrsMEISAI(intActiveMRowIndex, "MAKER_NM").Text = C_NM_NG Then
                        If Not mblnChk_Cancel Then
                            MessageBox.Show("メーカー未登録です", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If

                        Return False

                    End If

                End If

            Case "HINBAN"

                ' An empty item number is allowed so the user can leave a row unfinished.
                If Me.mrsMEISAI.ActiveCell.Text = "" Then
                    Return True
                End If

                intERR_Row = CheckSameRow(intActiveMRowIndex)
                If 0 <= intERR_Row Then  '同じメーカー/品番が存在する
                    If Not mblnChk_Cancel Then
                        strMsg = (intERR_Row + 1).ToString + "行目に 同じメーカー，品番が在ります"
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If
                    Return False
                End If
                '時間がかかるので
                Me.Cursor = Cursors.WaitCursor

                CntFP.mcntFPstrMsg = " 品番情報を取得中・・・  しばらくお待ち下さい"
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()

                ' Returns an empty string on success or the not-registered message.
                strMsg = fncCell_HINBAN(intActiveMRowIndex)

                '-----表示消去
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()

                Me.Cursor = Cursors.Default
                If strMsg <> "" Then
                    If Not mblnChk_Cancel Then
                        MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    End If

                    Return False
                Else
                    ' When the entry row was completed it gets its number and a new entry row is
                    ' added: with MaxMRows 3, finishing row 2 captions it 3, MaxMRows becomes 4
                    ' and row 3 shows *.
                    If intActiveMRowIndex + 1 = Me.mrsMEISAI.MaxMRows Then
                        Me.mrsMEISAI.RowHeaders(intActiveMRowIndex, 0, 0).Caption = CStr(intActiveMRowIndex + 1)
                        Me.mrsMEISAI.MaxMRows += 1
                        Me.mrsMEISAI.RowHeaders(Me.mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"
                    End If

                End If

            Case "WARIBIKI"
                ' Below 100 the value is a percentage; otherwise it is a yen amount subtracted
                ' directly.
                If CDec(Me.mrsMEISAI.ActiveCell.Value) < 100 Then
                    Me.mrsMEISAI(intActiveMRowIndex, "NEW_UKINS").Value _
                        = GetNewUKINS(CDec(Me.mrsMEISAI.ActiveCell.Value), CDec(Me.mrsMEISAI(intActiveMRowIndex, "UKINS").Value))
                Else
                    Me.mrsMEISAI(intActiveMRowIndex, "NEW_UKINS").Value _
                        = CDec(Me.mrsMEISAI(intActiveMRowIndex, "UKINS").Value) - CDec(Me.mrsMEISAI.ActiveCell.Value)

                End If
        End Select


        Return True

    End Function

    ''' <summary>
    ''' Looks the item up in SYOHN for the company, store and the row's maker; only when
    ''' GetDataFromSYOHN returns 1 are name, department and UKINS copied to the row.
    ''' </summary>
    Private Function fncCell_HINBAN(ByVal intMRow As Integer) As String
        Dim udt As clsSYOHN.mclsSYOHN.Data = Nothing

        udt.mintKAISYA = gintIni会社
        udt.mintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
        udt.mintMAKER = CInt(Me.mrsMEISAI(intMRow, "MAKER").Value)
        udt.mstrHINBAN = Me.mrsMEISAI.ActiveCell.Text

        If GetDataFromSYOHN(udt) <> 1 Then
            Return gstrMsg商品未登録
        End If

        Me.mrsMEISAI(intMRow, "HINBAN").Value = Me.mrsMEISAI.ActiveCell.Value
        Me.mrsMEISAI(intMRow, "HINBAN_NM").Value = udt.mstrNM
        Me.mrsMEISAI(intMRow, "BUMON").Value = udt.mintBUMON
        Me.mrsMEISAI(intMRow, "UKINS").Value = udt.mdecUKINS

        ' A row without its own rate takes the header rate, so new rows start at the default
        ' discount.
        If CDec(Me.mrsMEISAI(intMRow, "WARIBIKI").Value) = 0 Then
            Me.mrsMEISAI(intMRow, "WARIBIKI").Value = CDec(Me.txt割引率.Text)
        End If

        Return ""


    End Function

    ''' <summary>
    ''' Fills the grid from HINWARI rows, one grid row per data row plus the trailing entry row.
    ''' SYOHN details are added where the item is found, and NEW_UKINS follows the same below-100
    ''' rule as editing.
    ''' </summary>
    Private Sub sub表示MrsGrid(ByVal dtb As DataTable)

        Dim intRowIX As Integer = 0
        Dim udt As clsSYOHN.mclsSYOHN.Data = Nothing

        ' Two data rows, for example, give MaxMRows 3, with row 2 becoming the * entry row.
        Me.mrsMEISAI.MaxMRows = dtb.Rows.Count + 1

        For Each dtrow As DataRow In dtb.Rows
            Me.mrsMEISAI(intRowIX, "MAKER").Value = dtrow("MAKER")
            Me.mrsMEISAI(intRowIX, "MAKER_NM").Value = fncGetNM_MyTable(gdtbMAKER, dtrow("MAKER"))
            Me.mrsMEISAI(intRowIX, "HINBAN").Value = dtrow("HINBAN")
            Me.mrsMEISAI(intRowIX, "WARIBIKI").Value = dtrow("WARITU")
            Me.mrsMEISAI(intRowIX, "ChkTaisyo").Value = dtrow("TAISYO")
            ' Loaded rows start unmarked for deletion.
            Me.mrsMEISAI(intRowIX, "chkDelete").Value = False

            udt.mintKAISYA = gintIni会社
            udt.mintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
            udt.mintMAKER = CInt(dtrow("MAKER"))
            udt.mstrHINBAN = dtrow("HINBAN").ToString
            If GetDataFromSYOHN(udt) = 1 Then
                Me.mrsMEISAI(intRowIX, "HINBAN_NM").Value = udt.mstrNM
                Me.mrsMEISAI(intRowIX, "BUMON").Value = udt.mintBUMON
                Me.mrsMEISAI(intRowIX, "UKINS").Value = udt.mdecUKINS
            End If

            If CDec(dtrow("WARITU")) < 100 Then
                Me.mrsMEISAI(intRowIX, "NEW_UKINS").Value _
                        = GetNewUKINS(CDec(dtrow("WARITU")), CDec(Me.mrsMEISAI(intRowIX, "UKINS").Value))
            Else
                Me.mrsMEISAI(intRowIX, "NEW_UKINS").Value _
                        = CDec(Me.mrsMEISAI(intRowIX, "UKINS").Value) - CDec(dtrow("WARITU"))

            End If

            intRowIX += 1
        Next
        Me.mrsMEISAI.RowHeaders(Me.mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"

    End Sub
    ''' <summary>
    ''' Returns the price after a percentage discount: UKINS times the rate over 100 is rounded to 0
    ''' decimals by gobj共通4Out5In in the mode gint割引端数処理, then subtracted. For 1999 at 15 the
    ''' discount is 299.85, so the result is 1700 or 1699 depending on how that mode rounds.
    ''' </summary>
    Private Function GetNewUKINS(ByVal decWARIBIKI As Decimal, ByVal decUKINS As Decimal) As Decimal

        With gobj共通4Out5In
            .mdecInData = decUKINS * decWARIBIKI / 100
            .mintInType = gint割引端数処理
            .mintInKETA = 0
            .sub4Out5In()
        End With
        Return decUKINS - gobj共通4Out5In.mdecOutData

    End Function

    ''' <summary>
    ''' Returns the first other data row with the same maker and item number that is not marked for
    ''' deletion, or -1. The entry row itself is never searched, so it can be checked against all
    ''' data rows.
    ''' </summary>
    Private Function CheckSameRow(ByVal intIn_MRow As Integer) As Integer
        Dim intMaker As Integer = CInt(Me.mrsMEISAI(intIn_MRow, "MAKER").Value)
        Dim strHinban As String = Me.mrsMEISAI(intIn_MRow, "HINBAN").Text

        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 2
            If CInt(Me.mrsMEISAI(Ix, "MAKER").Value) = intMaker AndAlso _
                Me.mrsMEISAI(Ix, "HINBAN").Text = strHinban AndAlso _
                CInt(Me.mrsMEISAI(Ix, "chkDelete").Value) = 0 AndAlso Not intIn_MRow = Ix Then
                Return Ix
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Same search without excluding a row, for items arriving from the item dialog.
    ''' </summary>
    Private Function CheckSameRow(ByVal intMaker As Integer, ByVal strHinban As String) As Integer

        For Ix As Integer = 0 To Me.mrsMEISAI.MaxMRows - 2
            If CInt(Me.mrsMEISAI(Ix, "MAKER").Value) = intMaker AndAlso _
                Me.mrsMEISAI(Ix, "HINBAN").Text = strHinban AndAlso _
                CInt(Me.mrsMEISAI(Ix, "chkDelete").Value) = 0 Then
                Return Ix
            End If
        Next
        Return -1

    End Function

    ''' <summary>
    ''' Opens the item dialog for the store and adds every checked item at the entry row, pushing
    ''' the entry row down. All added rows take the maker and department typed in the dialog, a rate
    ''' and NEW_UKINS of 0 and unchecked boxes; items already listed are skipped and reported
    ''' together.
    ''' </summary>
    Private Sub Disp_HinbanSelect()
        Dim frm As frmHinban
        Dim intMaker As Integer
        Dim intBumon As Integer
        Dim intActive, intRow, intRet As Integer
        Dim strErrList As String


        frm = New frmHinban(Me.txtTenpo.Text)
        If frm.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            '存在しなかった場合には登録する。
            intMaker = fncCheck_CInt(frm.txtMaker.Text)
            intBumon = fncCheck_CInt(frm.txtBumon.Text)
            ' Index of the entry row before adding, which becomes the first new row; it is
            ' numbered and made active at the end.
            intActive = Me.mrsMEISAI.MaxMRows - 1
            strErrList = ""
            intRet = 0
            For Each row As DataGridViewRow In frm.dgvJanList.Rows
                With row
                    If CBool(.Cells("chkSelect").Value) Then
                        '新規登録 
                        intRet = CheckSameRow(intMaker, .Cells("HINBAN").Value.ToString)

                        If 0 <= intRet Then  '同じメーカー/品番が存在する
                            strErrList = strErrList + (intRet + 1).ToString.PadLeft(3) + _
                                "行目　ブランド：" + intMaker.ToString + "  品番：" + .Cells("HINBAN").Value.ToString + (vbCrLf)
                        Else
                            ' Each new item goes into the current entry row and MaxMRows grows by
                            ' one; with MaxMRows 3, two items land in rows 2 and 3 and MaxMRows
                            ' ends at 5.
                            intRow = Me.mrsMEISAI.MaxMRows - 1

                            Me.mrsMEISAI(intRow, "MAKER").Value = intMaker
                            Me.mrsMEISAI(intRow, "MAKER_NM").Value = fncGetNM_MyTable(gdtbMAKER, intMaker)

                            Me.mrsMEISAI(intRow, "HINBAN").Value = .Cells("HINBAN").Value
                            Me.mrsMEISAI(intRow, "HINBAN_NM").Value = .Cells("NM").Value
                            Me.mrsMEISAI(intRow, "BUMON").Value = intBumon
                            Me.mrsMEISAI(intRow, "UKINS").Value = .Cells("UKINS").Value

                            Me.mrsMEISAI(intRow, "WARIBIKI").Value = 0
                            Me.mrsMEISAI(intRow, "NEW_UKINS").Value = 0

                            Me.mrsMEISAI(intRow, "ChkTaisyo").Value = False
                            Me.mrsMEISAI(intRow, "chkDelete").Value = False
                            Me.mrsMEISAI.MaxMRows += 1

                        End If  '同じメーカー，品番が在る場合
                    End If
                End With

            Next
            Me.mrsMEISAI.RowHeaders(intActive, 0, 0).Caption = CStr(intActive + 1)
            '＊＊最後に新規行を追加 
            Me.mrsMEISAI.RowHeaders(Me.mrsMEISAI.MaxMRows - 1, 0, 0).Caption = "*"

            If strErrList <> "" Then
                strErrList = strErrList + (vbCrLf + "　上記は既に登録がありましたので登録しませんでした")
                MessageBox.Show(strErrList, "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.ActiveControl = Me.mrsMEISAI
            Me.mrsMEISAI.ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(intActive, 6, 0)
        End If

    End Sub
    '----処理データを取得
    Private Function fncGet_1伝票(ByRef dtb As DataTable) As Integer
        ' Clears the table and fills it with the HINWARI rows for the company, store and discount
        ' number; the row count is returned.
        dtb.Clear()
        With gobjHINWARI
            .gintKAISYA = gintIni会社
            .gintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
            .gintCD = fncCheck_CInt(Me.txtYOYAKU.Text)

        End With

        gobjHINWARI.FncHinWari_Raed_DT1(dtb)
        Return dtb.Rows.Count

    End Function


    ''' <summary>
    ''' Locks store and discount number, shows the rows, applies the function keys for the current
    ''' mode and puts the cursor on the grid.
    ''' </summary>
    Private Sub sub表示_1伝票(ByVal dtb As DataTable)
        '----処理区分，
        With Me
            .txtTenpo.Enabled = False : .cboTenpo.Enabled = False
            .txtYOYAKU.Enabled = False : .cboYOYAKU.Enabled = False
        End With

        sub表示MrsGrid(dtb)
        sub処理区分Fkey設定(genmMode) 'F3時
        Me.mrsMEISAI.Focus()
        ' LastMCell goes to the trailing entry row and PriorRowMCell steps back onto the last data
        ' row.
        Me.mrsMEISAI.KeyAction(MKeyAction.LastMCell)
        Me.mrsMEISAI.KeyAction(MKeyAction.PriorRowMCell)

    End Sub

#End Region

#Region "--- fnc検索ByMasterGet 関連 -----------------------------------------------------------"
    ''' <summary>
    ''' Opens the shared master search form. A negative intMaster selects the master given by its
    ''' absolute value, and the later Select on the original value gives -14 its own follow-up: the
    ''' picked code goes into the header and subTANTO_Get reruns with password checking. Returns the
    ''' picked code or -1, writing the picked name to lblNM when given.
    ''' </summary>
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, Optional ByVal lblNM As Control = Nothing) As Long
        Dim lngRet As Long = -1

        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0

            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0

            If intMaster < 0 Then
                .mintInMaster = intMaster * -1
            Else
                .mintInMaster = intMaster

            End If
            .mintInKaisya = gintIni会社
            mblnChk_Cancel = True

            ' Masters 3 and 5 get a first search condition with a code range, 0 to 999 for 店舗 and
            ' 0 to 9999 for 部門, and the dialog is made taller to fit it.
            Select Case .mintInMaster
                Case 3 ' gstr店舗
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0    '-- 検索項目と制限
                    .mlngInCond1_To = 999   '-- 検索項目と制限

                Case 5
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "部門:"
                    .mlngInCond1_From = 0    '-- 検索項目と制限
                    .mlngInCond1_To = 9999   '-- 検索項目と制限
            End Select

            If .mblnInCond1_Flag = True Then
                .Height = 500
                If .mblnInCond2_Flag = True Then
                    .Height = 525
                End If
            End If

        End With

        gFrmMs_Get.ShowDialog()

        With gFrmMs_Get
            If .mblnOutFlag = True Then

                Select Case intMaster

                    Case -14 '----
                        CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                        mblnChk_Cancel = False
                        subTANTO_Get(True)

                    Case Else ' 上記以外
                        ' For any other search the cancel flag stays up while focus moves on, so
                        ' the next field's validation shows no message.
                        mblnChk_Cancel = True
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                End Select

                lngRet = .mlngOutCD
                If lblNM IsNot Nothing Then
                    lblNM.Text = .mstrOutNM.TrimEnd
                End If
            End If
        End With

        ' Cleared before returning, picked or not.
        mblnChk_Cancel = False
        Return lngRet

    End Function


#End Region

#Region " CheckDataExists Chk-Run TAISYO "

    '割引データの件数を取得する
    Private Function fncCheck_HINWARI(ByVal intTenpo As Integer, ByVal intCD As Integer) As Integer

        Dim drOracle As OracleClient.OracleDataReader
        Dim strSQL As String = ""

        Dim intRet As Integer = 0

        drOracle = Nothing

        ' Counts the HINWARI detail rows for the company, store and discount number; returns 0
        ' when Read does not return 1.
        strSQL += " select count(*) from HINWARI"
        strSQL += " where "
        strSQL += "       KAISYA = " & gintIni会社
        strSQL += "   and TENPO  = " & intTenpo
        strSQL += "   and CD     = " & intCD

        If Read(strSQL, drOracle) = 1 Then

            With drOracle
                If .Read Then
                    intRet = CInt(.Item(0))
                End If

            End With

        End If

        ' The reader is closed whenever it was opened and is still open.
        If drOracle Is Nothing = False Then
            If drOracle.IsClosed = False Then
                drOracle.Close()
            End If
        End If

        Return intRet

    End Function

#End Region

#Region "割引内容取得  "

    ''' <summary>
    ''' Reads the HINWANM header for the entered store and number. If found, name and dates fill the
    ''' header, a yyyymmdd integer shown as yyyy/mm/dd; if not, the name is cleared and, when the
    ''' start-date default is 1, today and 9999/99/99 are set. Returns whether the header was found.
    ''' </summary>
    Private Function fncGetDsp_HINWANM() As Boolean
        Dim blnRet As Boolean

        With gobjHINWARI

            .gintKAISYA = gintIni会社
            .gintTENPO = fncCheck_CInt(Me.txtTenpo.Text)
            .gintCD = fncCheck_CInt(Me.txtYOYAKU.Text)

        End With

        blnRet = gobjHINWARI.FncHINWANM_Read()

        If blnRet Then
            With gobjHINWARI
                Me.txtYOYAKU_NM.Text = .gudtHINWANM.strNM
                Me.txtSDate_From.Text = .gudtHINWANM.intSTRDATE.ToString("0000/00/00")
                Me.txtSDate_To.Text = .gudtHINWANM.intENDDATE.ToString("0000/00/00")

            End With
        Else
            '追加時初期設定
            With Me
                .txtYOYAKU_NM.Text = ""
                If 1 = fncCheck_CInt(gudt項目Data(KeyCtrl.適用日付_From).strNewSet) Then
                    .txtSDate_From.Text = Format(Today, "yyyy/MM/dd")
                    .txtSDate_To.Text = "9999/99/99"
                End If
            End With

        End If

        Return blnRet

    End Function

#End Region

#Region "商品情報取得  "

    ''' <summary>
    ''' Reads one live SYOHN row (DELDATE = 0) for company, maker and item number into udtSYOHN,
    ''' with NVL giving a blank or 0 for empty columns. Returns Read's result; callers treat 1 as
    ''' found.
    ''' </summary>
    Public Function GetDataFromSYOHN(ByRef udtSYOHN As clsSYOHN.mclsSYOHN.Data) As Integer

        Dim drOracle As OracleClient.OracleDataReader
        Dim intRet As Integer
        Dim strSQL As String = ""

        intRet = 0
        drOracle = Nothing

        strSQL = "select"
        strSQL += "  NVL(NM , ' ') as NM "
        strSQL += ", NVL(BUMON, 0) as BUMON"
        strSQL += ", NVL(DKIN , 0) as DKIN "
        strSQL += ", NVL(DKINS, 0) as DKINS"
        strSQL += ", NVL(UKIN , 0) as UKIN "
        strSQL += ", NVL(UKINS, 0) as UKINS"
        strSQL += " from SYOHN"
        strSQL += " where KAISYA = " & udtSYOHN.mintKAISYA
        strSQL += "   and MAKER  = " & udtSYOHN.mintMAKER
        ' Single quotes in the item number are doubled so the value stays inside the SQL string
        ' literal.
        strSQL += "   and HINBAN = '" & Replace(udtSYOHN.mstrHINBAN, "'", "''") & "'"
        ' The store filter is added only for a store other than head office and only while
        ' gintSyohnTenpoLock is 0; otherwise a row of any store may match.
        If Not (udtSYOHN.mintTENPO = C_本部店舗) And gintSyohnTenpoLock = 0 Then
            strSQL += "   and TENPO   =  " & udtSYOHN.mintTENPO
        End If
        strSQL += "   and  DELDATE = 0"
        ' ROWNUM = 1 makes Oracle return at most the first matching row.
        strSQL += "   and  ROWNUM  = 1"

        intRet = Read(strSQL, drOracle)
        If intRet = 1 Then
            With drOracle
                If .Read Then
                    udtSYOHN.mstrNM = .Item("NM").ToString
                    udtSYOHN.mintBUMON = CInt(.Item("BUMON"))
                    udtSYOHN.mdecDKIN = CDec(.Item("DKIN"))
                    udtSYOHN.mdecDKINS = CDec(.Item("DKINS"))
                    udtSYOHN.mdecUKIN = CDec(.Item("UKIN"))
                    udtSYOHN.mdecUKINS = CDec(.Item("UKINS"))
                End If
            End With
        End If

        If drOracle IsNot Nothing AndAlso Not drOracle.IsClosed Then
            drOracle.Close()
        End If

        Return intRet

    End Function

#End Region

#Region "Xml 定義データ  "

    ''' <summary>
    ''' XmlSerializer maps each public field to an element of the same name in the definition file;
    ''' the item fields hold the comma lines that sub各項目定義変換処理 parses.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public XmlTitle As String
        Public XmlMyPrinter As String
        Public Xml店舗 As String
        Public Xml割引番号 As String
        Public Xml割引名称 As String
        Public Xml割引率 As String
        Public Xml適用日付_From As String
        Public Xml適用日付_To As String
    End Structure

#End Region


End Class
