Imports System.Data.OracleClient

Namespace Global.clsDBNRI

    ''' <summary>
    ''' データベース分類クラス
    ''' </summary>
    Public Class mclsDBNRI
        ''' <summary>
        ''' Both fields start as Nothing, and nothing in this class assigns them.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
