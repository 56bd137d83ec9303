Namespace Global.NnsTextBox

    ''' <summary>
    ''' SKELETON
    ''' </summary>
    Public Class NnsTextBox
        Inherits TextBox
    End Class

End Namespace
