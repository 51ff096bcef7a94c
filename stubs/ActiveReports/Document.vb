' Stand-in for DataDynamics.ActiveReports.Document, which no registry serves: what each page of a
' run printed. Positions are in inches from the page's top left corner.
Namespace DataDynamics.ActiveReports.Document

    Public Class Document
        Public Property PageWidth As Single
        Public Property PageHeight As Single
        Public Property Margin As Single
        Public ReadOnly Property Pages As New List(Of Page)
    End Class

    Public Class Page
        Public ReadOnly Property Sections As New List(Of PageSection)
    End Class

    Public Class PageSection
        Public Property Name As String
        Public Property Top As Single
        Public Property Height As Single
        Public Property BackColor As Color
        Public Property Bookmark As String
        Public ReadOnly Property Items As New List(Of PageItem)
    End Class

    ''' <summary>A visible control as printed: its text, or a line from (Left, Top) by (Width, Height).</summary>
    Public Class PageItem
        Public Property Name As String
        Public Property Text As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property IsLine As Boolean
        Public Property Alignment As TextAlignment
    End Class

End Namespace
