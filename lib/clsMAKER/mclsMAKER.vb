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
            ' The connection, the log object, this class's ID, the table name "MAKER" and the
            ' company code are passed to fncIndex_Get. The TANTO and TENPO classes call it the
            ' same way with their own table names.
            Return fncIndex_Get(mcnnMate, mobjcommDB, C_ID, "MAKER", mintKaisya, dt)
        End Function

    End Class

End Namespace
