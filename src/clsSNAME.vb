Imports System.Data.OracleClient

Namespace Global.clsSNAME

    ''' <summary>
    ''' その他名称マスタ呼出し. mudtSNAME(0) holds the key (会社, MAIN, SUB) and receives the row found.
    ''' </summary>
    Public Class mclsSNAME
        ''' <summary>
        ''' Set by the caller. Every query below runs on this connection.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>
        ''' The caller fills the key fields (company, MAIN, SUB). fncその他名_get fills NM and VALUE1.
        ''' </summary>
        Public Structure SNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mstrNM As String
            Public mdecVALUE1 As Decimal
        End Structure
        ''' <summary>
        ''' A one-element array used as a single shared slot for both key and result.
        ''' </summary>
        Public mudtSNAME(0) As SNAME

        Public Sub psb構造体内容初期化()
            ' Replaces the slot with defaults: zero keys, a Nothing name and a zero value.
            mudtSNAME(0) = New SNAME
        End Sub

        Public Sub subその他名_Clear_All()
            ' Has the same effect as psb構造体内容初期化.
            Call psb構造体内容初期化()
        End Sub

        '############################################################################
        '#　機能： その他名称１件取得
        '#　戻値： True = 有り　False = 無し
        '############################################################################
        Public Function fncその他名_get() As Boolean
            Dim dt As New DataTable
            ' All three key parts are bound from the slot. Only the first row is used.
            Dim cmd As New OracleCommand("SELECT NM, VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB", mcnnMate)
            cmd.Parameters.AddWithValue(":KAISYA", mudtSNAME(0).mintKAISYA)
            cmd.Parameters.AddWithValue(":MAIN", mudtSNAME(0).mintMAIN)
            cmd.Parameters.AddWithValue(":SUB", mudtSNAME(0).mlngSUB)
            Call New OracleDataAdapter(cmd).Fill(dt)
            ' When no row matches, the slot's name and value keep whatever they held before.
            If dt.Rows.Count = 0 Then
                Return False
            End If
            mudtSNAME(0).mstrNM = CStr(dt.Rows(0)("NM"))
            mudtSNAME(0).mdecVALUE1 = CDec(dt.Rows(0)("VALUE1"))
            Return True
        End Function

        '############################################################################
        '#　機能： MAINの全行を読むSQL（:KAISYA, :MAIN は FncSQL_DataTable_Get が渡す）
        '############################################################################
        Public Function fncSNAME_Select() As String
            ' Only returns text. The binds are supplied when the text runs through
            ' FncSQL_DataTable_Get, and the rows come sorted by SUB.
            Return "SELECT SUB, NM, NM2, VALUE1, VALUE2 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN ORDER BY SUB"
        End Function

        ''' <summary>
        ''' Fills dt with SQL that uses :KAISYA and :MAIN, both bound from the slot. SUB is not
        ''' bound here.
        ''' </summary>
        Public Sub FncSQL_DataTable_Get(ByVal dt As DataTable, ByVal strSQL As String)
            Dim cmd As New OracleCommand(strSQL, mcnnMate)
            cmd.Parameters.AddWithValue(":KAISYA", mudtSNAME(0).mintKAISYA)
            cmd.Parameters.AddWithValue(":MAIN", mudtSNAME(0).mintMAIN)
            ' Fill adds to the rows already present, so clearing first keeps repeated calls from
            ' piling up rows.
            dt.Clear()
            Call New OracleDataAdapter(cmd).Fill(dt)
        End Sub

    End Class

End Namespace
