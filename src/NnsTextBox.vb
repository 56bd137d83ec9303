Namespace Global.NnsTextBox

    ''' <summary>
    ''' 入力枠: Enter で次の項目へ進む TextBox（KeyDown で Handled にされた Enter は進まない）。
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Enter AndAlso Not e.Handled Then
                e.Handled = True
                FindForm().SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

    End Class

End Namespace
