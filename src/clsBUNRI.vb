Imports System.Data.OracleClient

Namespace Global.clsBUNRI

    ''' <summary>
    ''' 分類マスタクラス
    ''' </summary>
    Public Class mclsBUNRI
        ''' <summary>
        ''' Both fields start as Nothing, and nothing in this class assigns them.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
