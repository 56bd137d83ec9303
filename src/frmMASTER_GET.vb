Imports System.Data.OracleClient

Namespace Global.frmMASTER_GET

    ''' <summary>
    ''' マスタ呼出画面. Load hands it the connection; nothing in this program opens it.
    ''' </summary>
    Public Class mFrmM501_MasterGet
        Inherits Form
        Public mcnnMate As OracleConnection
    End Class

End Namespace
