Imports System.Data.OracleClient

Namespace clsSYOHN

    ''' <summary>
    ''' 商品マスター (SYOHN): 画面が読む商品 1 件の項目と、未登録のメッセージ。
    ''' </summary>
    Public Class mclsSYOHN

        ''' <summary>
        ''' Screens can show this constant when an item cannot be found.
        ''' </summary>
        Public Const gstrMsg商品未登録 As String = "商品未登録です"

        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        '商品店舗ロック日付 (その他名 999/40)
        Public mintSyohnTenpoLock As Integer

        ''' <summary>
        ''' A plain holder for one item's fields. No method in this class fills it, so the caller
        ''' sets and reads every field.
        ''' </summary>
        Public Structure Data
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mintMAKER As Integer
            Public mstrHINBAN As String
            Public mstrNM As String
            Public mintBUMON As Integer
            Public mdecDKIN As Decimal
            Public mdecDKINS As Decimal
            Public mdecUKIN As Decimal
            Public mdecUKINS As Decimal
        End Structure

    End Class

End Namespace
