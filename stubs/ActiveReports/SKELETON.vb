' SKELETON of the report engine stand-in
Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Class ARControl
        Public Name As String
        Public Visible As Boolean = True
    End Class

    Public Class Label
        Inherits ARControl
        Public Text As String = ""
        Public Left As Single
    End Class

    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning
    End Class

    Public Class Line
        Inherits ARControl
        Public Y1 As Single
        Public Y2 As Single
    End Class

    Public Class ControlCollection
        Inherits System.Collections.ObjectModel.Collection(Of ARControl)
        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As ARControl
            Get
                For Each c As ARControl In Me
                    If c.Name = strName Then Return c
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class Section
        Public Name As String
        Public Height As Single
        Public BackColor As System.Drawing.Color
        Public ReadOnly Controls As New ControlCollection
        Public Event Format As EventHandler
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
        Public Sub AddBookmark(ByVal strText As String)
        End Sub
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class FieldCollection
        Private mdic As New Dictionary(Of String, Field)
        Public Sub Add(ByVal strName As String)
            mdic(strName) = New Field
        End Sub
        Default Public ReadOnly Property Item(ByVal strName As String) As Field
            Get
                Return mdic(strName)
            End Get
        End Property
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

    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class
        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public Event DataInitialize As EventHandler
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
        Public Sub LoadLayout(ByVal t As Type, ByVal strResource As String)
        End Sub
    End Class

End Namespace
