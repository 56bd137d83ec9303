Imports System.Data.OracleClient

Namespace Global.clsSIIRE

    ''' <summary>
    ''' 仕入先マスタクラス
    ''' </summary>
    Public Class mclsSIIRE
        ''' <summary>
        ''' Both fields start as Nothing, and nothing in this class assigns them.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
