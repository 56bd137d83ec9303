Imports System.Data.OracleClient

Namespace Global.clsTENPO

    ''' <summary>
    ''' 店舗マスタクラス: the master that holds the departments (部署). mudtTENPO(0) holds the key and
    ''' receives the name found.
    ''' </summary>
    Public Class mclsTENPO
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        Public Structure TENPO
            Public mintKAISYA As Integer
            Public mintTENPO As Integer
            Public mstrNM As String
        End Structure
        ''' <summary>
        ''' A one-element slot: the company and department code go in, and the name comes out.
        ''' </summary>
        Public mudtTENPO(0) As TENPO

        Public Sub psb構造体内容初期化()
            mudtTENPO(0) = New TENPO
        End Sub

        Public Function fnc店舗_get() As Boolean
            ' Looked up by company and CD. ExecuteScalar returns the first row's NM, or Nothing
            ' when no row matches.
            Dim cmd As New OracleCommand("SELECT NM FROM TENPO WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
            cmd.Parameters.AddWithValue(":KAISYA", mudtTENPO(0).mintKAISYA)
            cmd.Parameters.AddWithValue(":CD", mudtTENPO(0).mintTENPO)
            Dim objNM As Object = cmd.ExecuteScalar()
            ' On a miss the slot keeps its earlier name, so reset the slot with psb構造体内容初期化 before
            ' reusing it.
            If objNM Is Nothing Then
                Return False
            End If
            mudtTENPO(0).mstrNM = CStr(objNM)
            Return True
        End Function

    End Class

End Namespace
