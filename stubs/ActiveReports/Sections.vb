' Stand-in for the report engine's sections, controls and settings: plain objects that LoadLayout
' builds from the layout file and that ActiveReport.Run fills and prints.
Namespace DataDynamics.ActiveReports

    Public Enum NewPage
        None
        Before
        After
    End Enum

    Public Enum GroupKeepTogether
        None
        All
    End Enum

    Public Enum RepeatStyle
        None
        OnPage
        All
        OnPageIncludeNoDetail
    End Enum

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Enum SummaryType
        None
        SubTotal
        GrandTotal
        PageCount
    End Enum

    Public MustInherit Class Section
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Public Event BeforePrint(ByVal sender As Object, ByVal e As EventArgs)
        Public Event AfterPrint(ByVal sender As Object, ByVal e As EventArgs)
        Public Property Name As String = ""
        Public Property NewPage As NewPage
        Public ReadOnly Property Controls As New List(Of ReportControl)

        Friend Sub Raise(ByVal intEvent As Integer)
            Select Case intEvent
                Case 0 : RaiseEvent Format(Me, EventArgs.Empty)
                Case 1 : RaiseEvent BeforePrint(Me, EventArgs.Empty)
                Case Else : RaiseEvent AfterPrint(Me, EventArgs.Empty)
            End Select
        End Sub
    End Class

    Public Class ReportHeader : Inherits Section : End Class
    Public Class PageHeader : Inherits Section : End Class
    Public Class Detail : Inherits Section : End Class
    Public Class GroupFooter : Inherits Section : End Class
    Public Class PageFooter : Inherits Section : End Class
    Public Class ReportFooter : Inherits Section : End Class

    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        ''' <summary>
        ''' Run never reads GroupKeepTogether or KeepTogether, so they change nothing in this stub,
        ''' whereas the real engine keeps groups or sections together on one page.
        ''' </summary>
        Public Property GroupKeepTogether As GroupKeepTogether
        Public Property KeepTogether As Boolean
        ''' <summary>
        ''' Run repeats a header alike for every RepeatStyle other than None; the real engine treats
        ''' these values differently.
        ''' </summary>
        Public Property RepeatStyle As RepeatStyle
    End Class

    ''' <summary>Col orders the control's text within its section's printed line.</summary>
    Public MustInherit Class ReportControl
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        Public Property Col As Integer
    End Class

    Public Class Label : Inherits ReportControl : End Class
    Public Class Line : Inherits ReportControl : End Class
    Public Class Shape : Inherits ReportControl : End Class

    Public Class TextBox
        Inherits ReportControl
        Private mobjValue As Object
        Friend mdecSum As Decimal
        Public Property DataField As String = ""
        Public Property OutputFormat As String = ""
        Public Property SummaryGroup As String = ""
        Public Property SummaryRunning As SummaryRunning
        Public Property SummaryType As SummaryType

        Public Property Value As Object
            Get
                Return mobjValue
            End Get
            Set(ByVal value As Object)
                mobjValue = value
                If value Is Nothing OrElse IsDBNull(value) Then
                    Text = ""
                ElseIf OutputFormat <> "" AndAlso IsNumeric(value) Then
                    Text = Microsoft.VisualBasic.Format(CDec(value), OutputFormat)
                Else
                    Text = CStr(value)
                End If
            End Set
        End Property
    End Class

End Namespace
