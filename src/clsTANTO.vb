Imports System.Data.OracleClient

Namespace Global.clsTANTO

    ''' <summary>
    ''' 担当者マスタクラス
    ''' </summary>
    Public Class mclsTANTO
        ''' <summary>
        ''' Both fields start as Nothing, and nothing in this class assigns them.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
