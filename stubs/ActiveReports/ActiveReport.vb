' Stand-in for the report engine: reads a plain XML layout (sections and their controls), runs the
' report's data and section events, lays the sections out on pages and hands them to Document.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Linq
Imports System.Xml

Namespace DataDynamics.ActiveReports

    Public Class FetchEventArgs
        Inherits EventArgs
        Public EOF As Boolean
    End Class

    Public Class Field
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class FieldCollection
        Inherits KeyedCollection(Of String, Field)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
            Return item.Name
        End Function
        Public Overloads Sub Add(ByVal strName As String)
            If Not Contains(strName) Then Add(New Field With {.Name = strName})
        End Sub
    End Class

    Public Class SectionCollection
        Inherits KeyedCollection(Of String, Section)
        Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
            Return item.Name
        End Function
    End Class

    ''' <summary>
    ''' Run lays out one outermost breaking group at a time (Format events, page breaks, repeated headers),
    ''' then raises BeforePrint/AfterPrint and prints that group's sections, so page counts are
    ''' known before a header prints.
    ''' </summary>
    Public Class ActiveReport
        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)
        Public ReadOnly Property Sections As New SectionCollection
        Public ReadOnly Property Fields As New FieldCollection
        Public ReadOnly Property Document As New Global.DataDynamics.ActiveReports.Document.SectionDocument

        Private Class Placed
            Public Sec As Section
            Public Page As Integer
            Public Texts() As String
            Public Vis() As Boolean
            Public Inst() As Integer
        End Class

        Private mlstPlaced As New List(Of Placed)
        Private mlstGroups As List(Of GroupHeader)
        Private mlstFooters As List(Of GroupFooter)
        Private mlstSums As List(Of TextBox)
        Private mstrKeys() As String
        Private mintInst() As Integer
        Private mlstRange() As List(Of Integer())
        Private mintPage As Integer
        Private mblnBody As Boolean
        Private mblnBreak As Boolean
        Private mdicBind As Dictionary(Of String, Object)

        ''' <summary>
        ''' This stub accepts only a plain XML whose child elements are named after the section and
        ''' control classes here, with each attribute set on the property of the same name, not the
        ''' report engine's own layout format.
        ''' </summary>
        Public Sub LoadLayout(ByVal typ As Type, ByVal strResource As String)
            Dim doc As New XmlDocument
            Using stm As Stream = typ.Assembly.GetManifestResourceStream(strResource)
                doc.Load(stm)
            End Using
            Sections.Clear()
            For Each xs As XmlElement In doc.DocumentElement.SelectNodes("*")
                Dim sec As Section = CType(Make(xs), Section)
                For Each xc As XmlElement In xs.SelectNodes("*")
                    sec.Controls.Add(CType(Make(xc), ReportControl))
                Next
                Sections.Add(sec)
            Next
        End Sub

        Private Shared Function Make(ByVal xe As XmlElement) As Object
            Dim obj As Object = Activator.CreateInstance(GetType(Section).Assembly.GetType("DataDynamics.ActiveReports." & xe.LocalName, True))
            For Each xa As XmlAttribute In xe.Attributes
                Dim prop As Reflection.PropertyInfo = obj.GetType().GetProperty(xa.Name)
                prop.SetValue(obj, If(prop.PropertyType.IsEnum, [Enum].Parse(prop.PropertyType, xa.Value), Convert.ChangeType(xa.Value, prop.PropertyType)))
            Next
            Return obj
        End Function

        Public Sub Run()
            Document.Pages.Clear()
            mlstPlaced.Clear()
            mintPage = 0
            mblnBody = False
            mblnBreak = False
            mdicBind = New Dictionary(Of String, Object)
            RaiseEvent DataInitialize(Me, EventArgs.Empty)

            mlstGroups = Sections.OfType(Of GroupHeader)().ToList()
            mlstFooters = Sections.OfType(Of GroupFooter)().Reverse().ToList()
            mlstSums = Sections.SelectMany(Function(s) s.Controls.OfType(Of TextBox)()).Where(Function(t) t.SummaryType <> SummaryType.None).ToList()
            For Each t As TextBox In mlstSums
                t.mdecSum = 0
            Next
            Dim n As Integer = mlstGroups.Count
            ReDim mstrKeys(n - 1), mintInst(n - 1), mlstRange(n - 1)
            For g As Integer = 0 To n - 1
                mintInst(g) = -1
                mlstRange(g) = New List(Of Integer())
            Next

            Place(SectionOf(Of PageHeader)(), False)
            Place(SectionOf(Of ReportHeader)(), False)
            Dim e As New FetchEventArgs
            Dim blnFirst As Boolean = True
            Do
                e.EOF = True
                RaiseEvent FetchData(Me, e)
                If e.EOF Then Exit Do
                Dim dicRow As Dictionary(Of String, Object) = Fields.ToDictionary(Function(f) f.Name, Function(f) f.Value, StringComparer.OrdinalIgnoreCase)
                Dim lvl As Integer = 0
                If Not blnFirst Then
                    lvl = n
                    For g As Integer = 0 To n - 1
                        If mlstGroups(g).DataField <> "" AndAlso Key(dicRow, g) <> mstrKeys(g) Then
                            lvl = g
                            Exit For
                        End If
                    Next
                    CloseGroups(lvl)
                    If lvl <= mlstGroups.FindIndex(Function(h) h.DataField <> "") Then Flush()
                End If
                mdicBind = dicRow
                OpenGroups(lvl)
                For Each t As TextBox In mlstSums
                    Dim o As Object = Nothing
                    ' Every summary here is a plain sum of the numeric values of its DataField,
                    ' and non-numeric values are skipped; unlike the real TextBox, there is no
                    ' choice of summary function.
                    If mdicBind.TryGetValue(t.DataField, o) AndAlso IsNumeric(o) Then t.mdecSum += CDec(o)
                Next
                Place(SectionOf(Of Detail)(), True)
                blnFirst = False
            Loop
            If Not blnFirst Then CloseGroups(0)
            Place(SectionOf(Of ReportFooter)(), True)
            Place(SectionOf(Of PageFooter)(), False)
            Flush()
            Document.AddLine(mintPage, Nothing)
        End Sub

        Private Function SectionOf(Of T As Section)() As T
            Return Sections.OfType(Of T)().FirstOrDefault()
        End Function

        Private Function Key(ByVal dic As Dictionary(Of String, Object), ByVal g As Integer) As String
            Dim o As Object = Nothing
            dic.TryGetValue(mlstGroups(g).DataField, o)
            Return Convert.ToString(o)
        End Function

        Private Sub CloseGroups(ByVal lvl As Integer)
            For g As Integer = mlstGroups.Count - 1 To lvl Step -1
                If g < mlstFooters.Count Then Place(mlstFooters(g), True)
                mintInst(g) = -1
            Next
        End Sub

        Private Sub OpenGroups(ByVal lvl As Integer)
            Dim blnBefore As Boolean = False
            For g As Integer = lvl To mlstGroups.Count - 1
                If mlstGroups(g).NewPage = NewPage.Before Then blnBefore = True
            Next
            If mblnBreak OrElse (blnBefore AndAlso mblnBody) Then BreakPage()
            For g As Integer = lvl To mlstGroups.Count - 1
                mstrKeys(g) = Key(mdicBind, g)
                For Each t As TextBox In mlstSums
                    If t.SummaryType = SummaryType.SubTotal AndAlso t.SummaryRunning <> SummaryRunning.All AndAlso String.Equals(t.SummaryGroup, mlstGroups(g).Name, StringComparison.OrdinalIgnoreCase) Then t.mdecSum = 0
                Next
                mlstRange(g).Add(New Integer() {mintPage, mintPage})
                mintInst(g) = mlstRange(g).Count - 1
                Place(mlstGroups(g), True)
            Next
        End Sub

        ''' <summary>
        ''' Pages break here only because of NewPage settings, never because a page is full, unlike
        ''' the real engine, which starts a new page when sections no longer fit.
        ''' </summary>
        Private Sub BreakPage()
            Place(SectionOf(Of PageFooter)(), False)
            mintPage += 1
            mblnBody = False
            mblnBreak = False
            Place(SectionOf(Of PageHeader)(), False)
            For g As Integer = 0 To mlstGroups.Count - 1
                If mintInst(g) >= 0 AndAlso mlstGroups(g).RepeatStyle <> RepeatStyle.None Then Place(mlstGroups(g), False)
            Next
        End Sub

        Private Sub Place(ByVal sec As Section, ByVal blnBody As Boolean)
            If sec Is Nothing Then Return
            For Each t As TextBox In sec.Controls.OfType(Of TextBox)()
                Dim o As Object = Nothing
                If t.SummaryType = SummaryType.SubTotal OrElse t.SummaryType = SummaryType.GrandTotal Then
                    t.Value = t.mdecSum
                ElseIf t.SummaryType = SummaryType.None AndAlso t.DataField <> "" AndAlso mdicBind.TryGetValue(t.DataField, o) Then
                    t.Value = o
                End If
            Next
            sec.Raise(0)
            If blnBody AndAlso sec.Controls.Count > 0 AndAlso Not TypeOf sec Is GroupHeader AndAlso
                (mblnBreak OrElse (mblnBody AndAlso sec.NewPage = NewPage.Before)) Then BreakPage()
            If blnBody Then mblnBody = True
            For g As Integer = 0 To mintInst.Length - 1
                If mintInst(g) >= 0 Then mlstRange(g)(mintInst(g))(1) = mintPage
            Next
            mlstPlaced.Add(New Placed With {.Sec = sec, .Page = mintPage, .Inst = CType(mintInst.Clone(), Integer()),
                .Texts = sec.Controls.Select(Function(c) c.Text).ToArray(), .Vis = sec.Controls.Select(Function(c) c.Visible).ToArray()})
            If blnBody AndAlso sec.NewPage = NewPage.After Then mblnBreak = True
        End Sub

        Private Sub Flush()
            For Each p As Placed In mlstPlaced
                Dim ctls As List(Of ReportControl) = p.Sec.Controls
                For i As Integer = 0 To ctls.Count - 1
                    ctls(i).Text = p.Texts(i)
                    ctls(i).Visible = p.Vis(i)
                Next
                For Each t As TextBox In ctls.OfType(Of TextBox)().Where(Function(x) x.SummaryType = SummaryType.PageCount)
                    Dim g As Integer = mlstGroups.FindIndex(Function(h) String.Equals(h.Name, t.SummaryGroup, StringComparison.OrdinalIgnoreCase))
                    Dim intFirst As Integer = 0
                    Dim intLast As Integer = mintPage
                    If g >= 0 AndAlso t.SummaryRunning <> SummaryRunning.All AndAlso p.Inst(g) >= 0 Then
                        intFirst = mlstRange(g)(p.Inst(g))(0)
                        intLast = mlstRange(g)(p.Inst(g))(1)
                    End If
                    t.Value = If(t.SummaryRunning = SummaryRunning.None, intLast, p.Page) - intFirst + 1
                Next
                p.Sec.Raise(1)
                ' Each printed section becomes one text line of its visible, non-empty control
                ' texts, joined by two spaces in Col order, where the real engine renders
                ' positioned graphics.
                Document.AddLine(p.Page, String.Join("  ", ctls.Where(Function(c) c.Visible AndAlso c.Text <> "").OrderBy(Function(c) c.Col).Select(Function(c) c.Text)))
                p.Sec.Raise(2)
            Next
            mlstPlaced.Clear()
        End Sub

    End Class

End Namespace
