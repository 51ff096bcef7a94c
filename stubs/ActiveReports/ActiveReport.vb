' Stand-in for DataDynamics.ActiveReports.ActiveReport, which no registry serves: a small engine for
' unbound reports. It loads the embedded layout, fetches records through FetchData, prints group
' headers, Detail and group footers onto pages and fills the page-count text boxes.
Imports System.Globalization
Imports DataDynamics.ActiveReports.Document

Namespace DataDynamics.ActiveReports

    Public Class Field
        Public Property Value As Object
    End Class

    Public Class FieldCollection
        Inherits Dictionary(Of String, Field)

        Public Overloads Sub Add(ByVal name As String)
            Me(name) = New Field
        End Sub
    End Class

    Public Class SectionCollection
        Inherits List(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Section
            Get
                Return Find(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class ActiveReport

        Public Class FetchEventArgs
            Inherits EventArgs
            ''' <summary>True ends the data unless the FetchData handler sets it False.</summary>
            Public Property EOF As Boolean = True
        End Class

        ''' <summary>
        ''' Only these two report events exist here; ActiveReports also raises ReportStart,
        ''' ReportEnd, PageStart and PageEnd.
        ''' </summary>
        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Sections As New SectionCollection
        Public Property Document As Global.DataDynamics.ActiveReports.Document.Document

        Private mLayout As XElement

        ''' <summary>A group from the fresh print of its header to its last printed section.</summary>
        Private Class GroupRun
            Public StartPage As Integer
            Public LastPage As Integer
        End Class

        Private mPage As Page
        Private mY As Single
        Private ReadOnly mRuns As New Dictionary(Of String, GroupRun)
        Private ReadOnly mRepeat As New List(Of GroupHeader)
        Private ReadOnly mCounts As New List(Of Tuple(Of PageItem, TextBox, Integer, GroupRun))

        ''' <summary>Reads the layout embedded in the assembly of t: page size, sections and controls.</summary>
        Public Sub LoadLayout(ByVal t As Type, ByVal resourceName As String)
            Using stream = t.Assembly.GetManifestResourceStream(resourceName)
                mLayout = XElement.Load(stream)
            End Using
            Dim own = GetType(ActiveReport).Assembly
            Sections.Clear()
            For Each s In mLayout.Elements("Section")
                ' Only GroupHeader, Detail and GroupFooter have classes here. A layout with a
                ' PageHeader, PageFooter, ReportHeader or ReportFooter section, all of which
                ' ActiveReports prints, fails to load.
                Dim section = CType(Activator.CreateInstance(own.GetType("DataDynamics.ActiveReports." & s.@Type)), Section)
                SetAttributes(section, s)
                For Each c In s.Elements("Control")
                    Dim control = CType(Activator.CreateInstance(own.GetType("DataDynamics.ActiveReports." & If(c.@Type = "AR.Field", "TextBox", c.@Type.Substring(3)))), ARControl)
                    SetAttributes(control, c)
                    section.Controls.Add(control)
                Next
                Sections.Add(section)
            Next
        End Sub

        Private Shared Sub SetAttributes(ByVal target As Object, ByVal element As XElement)
            For Each a In element.Attributes()
                Dim p = target.GetType().GetProperty(a.Name.LocalName)
                If p Is Nothing OrElse Not p.CanWrite Then Continue For
                If p.PropertyType.IsEnum Then
                    p.SetValue(target, [Enum].Parse(p.PropertyType, a.Value))
                Else
                    p.SetValue(target, Convert.ChangeType(a.Value, p.PropertyType, CultureInfo.InvariantCulture))
                End If
            Next
        End Sub

        Private Function Inches(ByVal name As String) As Single
            Return Single.Parse(mLayout.Attribute(name).Value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Runs the report into Document.</summary>
        Public Sub Run()
            Document = New Global.DataDynamics.ActiveReports.Document.Document With {
                .PageWidth = Inches("PageWidth"), .PageHeight = Inches("PageHeight"), .Margin = Inches("Margin")}
            mPage = Nothing
            mRuns.Clear()
            mRepeat.Clear()
            mCounts.Clear()
            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            Dim headers = Sections.OfType(Of GroupHeader)().ToList()
            Dim footers = Sections.OfType(Of GroupFooter)().ToList()
            Dim detail = Sections.OfType(Of Detail)().FirstOrDefault()
            Dim keys(headers.Count - 1) As String
            Dim first = True
            Do
                Dim args As New FetchEventArgs
                RaiseEvent FetchData(Me, args)
                If args.EOF Then Exit Do
                ' The first header whose key changed breaks, and every header inside it with it.
                Dim broken = headers.Count
                For k = 0 To headers.Count - 1
                    Dim key = FieldText(headers(k).DataField)
                    If broken = headers.Count AndAlso (first OrElse key <> keys(k)) Then broken = k
                    keys(k) = key
                Next
                If Not first Then PrintFooters(headers.Count - 1, broken, footers)
                mRepeat.RemoveAll(Function(h) headers.IndexOf(h) >= broken)
                For k = broken To headers.Count - 1
                    Print(headers(k), True)
                    If headers(k).RepeatStyle = RepeatStyle.OnPage Then mRepeat.Add(headers(k))
                Next
                If detail IsNot Nothing Then Print(detail)
                first = False
            Loop
            If Not first Then PrintFooters(headers.Count - 1, 0, footers)
            FillPageCounts()
        End Sub

        ''' <summary>Footers pair with headers in reverse order; they print innermost first.</summary>
        Private Sub PrintFooters(ByVal fromHeader As Integer, ByVal toHeader As Integer, ByVal footers As List(Of GroupFooter))
            For k = fromHeader To toHeader Step -1
                Dim f = footers.Count - 1 - k
                If f >= 0 Then Print(footers(f))
            Next
        End Sub

        Private Function FieldText(ByVal name As String) As String
            If String.IsNullOrEmpty(name) OrElse Not Fields.ContainsKey(name) Then Return ""
            Return Convert.ToString(Fields(name).Value)
        End Function

        ''' <summary>Binds the section's controls, raises Format and places it when visible.</summary>
        Private Sub Print(ByVal s As Section, Optional ByVal fresh As Boolean = False)
            For Each c In s.Controls
                If Fields.ContainsKey(c.DataField) Then c.Text = FieldText(c.DataField)
            Next
            ' Format is the only section event here; ActiveReports also raises BeforePrint and
            ' AfterPrint.
            s.OnFormat()
            If s.Visible Then Place(s, fresh)
        End Sub

        Private Sub Place(ByVal s As Section, ByVal fresh As Boolean)
            Dim header = TryCast(s, GroupHeader)
            If mPage Is Nothing OrElse (fresh AndAlso header IsNot Nothing AndAlso header.NewPage = NewPage.Before AndAlso mPage.Sections.Count > 0) Then
                StartPage()
            ElseIf mY + s.Height > Document.PageHeight - Document.Margin AndAlso mPage.Sections.Count > 0 Then
                StartPage()
                For Each h In mRepeat
                    Place(h, False)
                Next
            End If
            Dim pageIndex = Document.Pages.Count - 1
            If fresh AndAlso header IsNot Nothing Then mRuns(header.Name) = New GroupRun With {.StartPage = pageIndex}

            ' Each section takes exactly its layout Height. ActiveReports can grow a section
            ' (CanGrow) when its text needs more room, which never happens here.
            Dim printed As New PageSection With {.Name = s.Name, .Top = mY, .Height = s.Height, .BackColor = s.BackColor, .Bookmark = s.Bookmark}
            s.Bookmark = Nothing
            For Each c In s.Controls.Where(Function(x) x.Visible)
                Dim item As New PageItem With {.Name = c.Name, .Text = c.Text, .Left = Document.Margin + c.Left, .Top = mY + c.Top,
                    .Width = c.Width, .Height = c.Height, .IsLine = TypeOf c Is Line, .Alignment = c.Alignment}
                printed.Items.Add(item)
                Dim box = TryCast(c, TextBox)
                If box IsNot Nothing AndAlso box.SummaryType = SummaryType.PageCount Then
                    mCounts.Add(Tuple.Create(item, box, pageIndex, If(mRuns.ContainsKey(box.SummaryGroup), mRuns(box.SummaryGroup), Nothing)))
                End If
            Next
            mPage.Sections.Add(printed)
            mY += s.Height
            For Each groupRun In mRuns.Values
                groupRun.LastPage = pageIndex
            Next
        End Sub

        Private Sub StartPage()
            mPage = New Page
            Document.Pages.Add(mPage)
            mY = Document.Margin
        End Sub

        Private Sub FillPageCounts()
            For Each c In mCounts
                Dim item = c.Item1, groupRun = c.Item4, page = c.Item3
                Select Case c.Item2.SummaryRunning
                    Case SummaryRunning.All
                        item.Text = CStr(page + 1)
                    Case SummaryRunning.Group
                        item.Text = CStr(page - If(groupRun Is Nothing, 0, groupRun.StartPage) + 1)
                    Case Else
                        item.Text = CStr(If(groupRun Is Nothing, Document.Pages.Count, groupRun.LastPage - groupRun.StartPage + 1))
                End Select
            Next
        End Sub

    End Class

End Namespace
