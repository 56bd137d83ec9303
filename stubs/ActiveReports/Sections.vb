' Stand-in for the report engine DataDynamics.ActiveReports (not served), written from its callers
' RptYD6021_Out and mFrmRptPrint: sections and fields.
Namespace DataDynamics.ActiveReports

    Public Class Section
        Public Name As String
        Public Height As Single
        Public BackColor As Color = Color.Empty
        Public DataField As String = ""     'グループヘッダー: この項目が変わるとグループが替わる
        Public Repeat As Boolean            'グループヘッダー: 改頁後にも印字
        Public ReadOnly Controls As New ControlCollection
        Public Event Format As EventHandler
        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
        Public ReadOnly Bookmarks As New List(Of String)
        ''' <summary>
        ''' Here a bookmark is only added to this list, while the library records it in the
        ''' document's bookmarks.
        ''' </summary>
        Public Sub AddBookmark(ByVal strText As String)
            Bookmarks.Add(strText)
        End Sub
    End Class

    Public Class SectionCollection
        Inherits System.Collections.ObjectModel.Collection(Of Section)
        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Section
            Get
                For Each s As Section In Me
                    If s.Name = strName Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class FieldCollection
        Friend ReadOnly mdic As New Dictionary(Of String, Field)
        Public Sub Add(ByVal strName As String)
            mdic(strName) = New Field
        End Sub
        Default Public ReadOnly Property Item(ByVal strName As String) As Field
            Get
                Return mdic(strName)
            End Get
        End Property
    End Class

End Namespace
