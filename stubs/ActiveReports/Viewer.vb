' Stand-in for the report engine DataDynamics.ActiveReports (not served), written from its callers
' RptYD6021_Out and mFrmRptPrint: the viewer, the pages of a Document one under another, scrollable.
Namespace DataDynamics.ActiveReports

    Public Class Viewer
        Inherits Panel
        Private mdoc As Document

        Public Sub New()
            AutoScroll = True
            BackColor = Color.Gray
        End Sub

        Public Property Document As Document
            Get
                Return mdoc
            End Get
            Set(ByVal value As Document)
                mdoc = value
                Controls.Clear()
                Dim intY As Integer = 10
                For Each pg As Page In mdoc.Pages
                    Dim pic As New PictureBox With {.Image = pg.ToImage(96), .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(10, intY)}
                    Controls.Add(pic)
                    intY += pic.Height + 10
                Next
            End Set
        End Property
    End Class

End Namespace
