Imports System.Data.OracleClient

Namespace Global.clsSYSTM

    ''' <summary>
    ''' システムマスタクラス: 期首 (first month of the business year) and 締日 (closing day) of a company.
    ''' </summary>
    Public Class mclsSYSTM
        ''' <summary>
        ''' Set by the caller. The query below runs on this connection.
        ''' </summary>
        Public mcnnMate As OracleConnection

        Public Structure SYSTM
            Public mintKAISYA As Integer
            Public mintHAJIME As Integer    '期首月
            Public mintSIME As Integer      '締日
        End Structure
        ''' <summary>
        ''' A one-element slot: the company goes in, and HAJIME and SIME come out.
        ''' </summary>
        Public mudtSYSTM(0) As SYSTM

        Public Sub subシステム_Clear_All()
            ' Resets the company, 期首 and 締日 to zero.
            mudtSYSTM(0) = New SYSTM
        End Sub

        Public Function fncシステム_get() As Boolean
            Dim dt As New DataTable
            Dim cmd As New OracleCommand("SELECT HAJIME, SIME FROM SYSTM WHERE KAISYA = :KAISYA", mcnnMate)
            cmd.Parameters.AddWithValue(":KAISYA", mudtSYSTM(0).mintKAISYA)
            Call New OracleDataAdapter(cmd).Fill(dt)
            ' When no row matches, it returns False and leaves the earlier 期首 and 締日 in the slot.
            If dt.Rows.Count = 0 Then
                Return False
            End If
            mudtSYSTM(0).mintHAJIME = CInt(dt.Rows(0)("HAJIME"))
            mudtSYSTM(0).mintSIME = CInt(dt.Rows(0)("SIME"))
            Return True
        End Function

    End Class

End Namespace
