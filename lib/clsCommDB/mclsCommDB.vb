Imports System.IO
Imports System.Xml.Serialization
Imports System.Data.OracleClient

Namespace clsCommDB

    ''' <summary>
    ''' 共通クラス: 共通設定 (INI\NnsMate.xml)、データベース接続、システム日付、エラーログ。
    ''' </summary>
    Public Class mclsCommDB

        ''' <summary>
        ''' This path is appended to mstrPATH, so mstrPATH must be set before settings are read or
        ''' written. For example, "C:\App" gives "C:\App\INI\NnsMate.xml".
        ''' </summary>
        Private Const C_FILE_XML As String = "\INI\NnsMate.xml"

        '実行フォルダ
        Public mstrPATH As String = ""
        '共通設定
        Public Xml初期設定 As XmlData

        'データベース
        Public mcnnMate As OracleConnection
        ''' <summary>
        ''' The command is created once in the constructor and shared. mclsHINWARI fills its
        ''' Parameters when it builds insert statements.
        ''' </summary>
        Public mcmdMate As OracleCommand
        Public mtrnMate As OracleTransaction

        'システム日付 (yyyymmdd) と時刻 (hhmmss)
        Public mintSYSDATE As Integer
        ''' <summary>
        ''' The server time is stored as a six-digit number. For example, 14:05:09 becomes 140509.
        ''' </summary>
        Public mintSYSDATE_Time As Integer

        ''' <summary>
        ''' XmlSerializer writes each public field as an element named after the field. Renaming or
        ''' removing a field changes which element the settings file must contain.
        ''' </summary>
        <Serializable()> Public Structure XmlData
            Public Xml会社 As String
            Public Xml店舗 As String
            Public Xml名称 As String
            Public Xml端末 As String
            Public Xml端末名称 As String
            Public Xml担当者 As String
            Public Xml複数起動 As String
            Public Xmlオラクル As String
            Public XmlCSV_READ_PATH As String
            Public XmlCSV_READ_PATHLast As String
            Public XmlCSV_READ_Last As String
            Public XmlCSV_WRITE_PATH As String
            Public XmlCSV_WRITE_PATHLast As String
            Public XmlCSV_WRITE_Last As String
            Public XmlEXCEL_PATH As String
            Public XmlPDF_PATH As String
            Public XmlLOG_PATH As String
            Public XmlLOG As String
            Public Xml端末Level As String
            Public Xml担当Level As String
            Public XmlメンテMode As String
            Public Xml実行チェック As String
            Public XmlSuperPassWord As String
            Public XmlPrintNo As String
            Public Xml検索 As String
            Public Xml処理店舗 As String
            Public Xml週開始曜日 As String
            Public Xmlプリンター As String
            Public Xml合計検証 As String
            Public Xml複数実行 As String
            Public Xml履歴実行 As String
            Public XmlMATE As String
            Public Xml発仕分配 As String
            Public Xml伝票変更Pass As String
            Public Xml伝票削除Pass As String
            Public Xml下代表示 As String
        End Structure

        Public Sub New()
            mcnnMate = New OracleConnection
            mcmdMate = New OracleCommand
        End Sub

        '共通設定を読む
        Public Function pfc共通開始() As Boolean
            Try
                Using sr As New StreamReader(mstrPATH & C_FILE_XML)
                    Xml初期設定 = CType(New XmlSerializer(GetType(XmlData)).Deserialize(sr), XmlData)
                End Using
            Catch ex As Exception
                ' On any read or parse failure, Xml初期設定 keeps whatever value it had before.
                Return False
            End Try
            Return True
        End Function

        '共通設定を書き戻す
        Public Sub psb共通終了()
            ' The whole settings file is overwritten with the current Xml初期設定. This method has no
            ' Try, so write errors reach the caller.
            Using sw As New StreamWriter(mstrPATH & C_FILE_XML, False)
                Call New XmlSerializer(GetType(XmlData)).Serialize(sw, Xml初期設定)
            End Using
        End Sub

        'データベース接続
        Public Function pfcDBOpen() As Boolean
            Try
                ' The connection string comes from the settings, so pfc共通開始 must succeed before
                ' this call.
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        'システム日付取得
        Public Function pfcGetSysdate() As Boolean
            Dim strSQL As String = "select sysdate from dual"
            Try
                ' The date comes from the database server rather than the local clock, and the
                ' query runs on mcnnMate, which must already be open.
                Using dr As OracleDataReader = New OracleCommand(strSQL, mcnnMate).ExecuteReader()
                    dr.Read()
                    ' An eight-digit yyyyMMdd value is at most 99991231, which fits in an Integer.
                    mintSYSDATE = CInt(dr.GetDateTime(0).ToString("yyyyMMdd"))
                    mintSYSDATE_Time = CInt(dr.GetDateTime(0).ToString("HHmmss"))
                End Using
            Catch ex As Exception
                ' A failure is logged with the query text under the ID "clsCommDB".
                psbログ出力ERR("clsCommDB", strSQL)
                Return False
            End Try
            Return True
        End Function

        'エラーログ出力 (日時, プログラムID, 失敗したSQL)
        Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String)
            Dim strDir As String = Xml初期設定.XmlLOG_PATH
            ' The log goes under mstrPATH\LOG when no log folder is configured, including when the
            ' settings were never loaded.
            If strDir = "" Then strDir = mstrPATH & "\LOG"
            ' CreateDirectory does nothing when the folder already exists, so this line is safe to
            ' run on every call.
            Directory.CreateDirectory(strDir)
            ' Each call appends one tab-separated line of time, program ID and SQL. The file is
            ' created if it does not exist.
            File.AppendAllText(strDir & "\NnsMateERR.log",
                               Now.ToString("yyyy/MM/dd HH:mm:ss") & vbTab & strPGMID & vbTab & strSQL & vbCrLf)
        End Sub

    End Class

End Namespace
