' Stand-in for the report engine's document and printer. There is no printer: Print appends each page
' as plain text lines to <MT0525_PRINT_DIR or program folder\PRINT>\<printer name>.txt, form feed between pages.
Imports System.IO

Namespace DataDynamics.ActiveReports.Document

    Public Class Page
        Public ReadOnly Property Lines As New List(Of String)
    End Class

    Public Class Printer
        Public Property PrinterName As String = ""
    End Class

    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of Page)
        Public ReadOnly Property Printer As New Printer

        Friend Sub AddLine(ByVal intPage As Integer, ByVal strLine As String)
            While Pages.Count <= intPage
                Pages.Add(New Page)
            End While
            If strLine <> "" Then Pages(intPage).Lines.Add(strLine)
        End Sub

        ''' <summary>
        ''' Print ignores both arguments and any real printer, appending the pages as text to a file
        ''' named after PrinterName, whereas the real method sends them to that printer.
        ''' </summary>
        Public Function Print(ByVal blnShowPrintDialog As Boolean, ByVal blnShowProgress As Boolean) As Boolean
            Dim strDir As String = Environment.GetEnvironmentVariable("MT0525_PRINT_DIR")
            If String.IsNullOrEmpty(strDir) Then strDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PRINT")
            Directory.CreateDirectory(strDir)
            Dim strName As String = If(Printer.PrinterName, "")
            For Each c As Char In New String(Path.GetInvalidFileNameChars()) & "\/:*?""<>|"
                strName = strName.Replace(c, "_"c)
            Next
            Dim strFile As String = Path.Combine(strDir, If(strName = "", "PRINTER", strName) & ".txt")
            Dim blnSep As Boolean = File.Exists(strFile) AndAlso New FileInfo(strFile).Length > 0
            Dim sb As New System.Text.StringBuilder
            For Each pg As Page In Pages
                If blnSep Then sb.AppendLine(vbFormFeed)
                blnSep = True
                For Each s As String In pg.Lines
                    sb.AppendLine(s)
                Next
            Next
            File.AppendAllText(strFile, sb.ToString, New System.Text.UTF8Encoding(False))
            Return True
        End Function
    End Class

End Namespace
