' Stand-in for the sections and controls of DataDynamics.ActiveReports, which no registry serves.
' Only the members that MT0806A calls; positions and sizes are in inches, as in the layout file.
Namespace DataDynamics.ActiveReports

    Public Enum NewPage
        None
        Before
    End Enum

    Public Enum RepeatStyle
        None
        OnPage
    End Enum

    Public Enum SummaryType
        None
        PageCount
    End Enum

    ''' <summary>PageCount text boxes: All = page in the report, Group = page in the group, None = pages in the group.</summary>
    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum

    Public MustInherit Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Public Property Name As String = ""
        Public Property Visible As Boolean = True
        Public Property BackColor As Color = Color.Empty
        Public Property Height As Single
        Public ReadOnly Property Controls As New List(Of ARControl)
        Friend Bookmark As String

        ''' <summary>The bookmark goes with the next print of this section.</summary>
        Public Sub AddBookmark(ByVal text As String)
            Bookmark = text
        End Sub

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        Public Property NewPage As NewPage
        Public Property RepeatStyle As RepeatStyle
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class GroupFooter
        Inherits Section
    End Class

    Public MustInherit Class ARControl
        Public Property Name As String = ""
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single = 0.2F
        Public Property Visible As Boolean = True
        Public Property Text As String = ""
        Public Property DataField As String = ""
        Public Property Alignment As TextAlignment
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public Property SummaryType As SummaryType
        Public Property SummaryRunning As SummaryRunning
        Public Property SummaryGroup As String = ""
    End Class

    Public Class Line
        Inherits ARControl
    End Class

End Namespace
