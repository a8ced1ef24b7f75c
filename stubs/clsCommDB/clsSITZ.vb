' Stand-in for the company's purchase data class: only the detail arrays the program fills (no job uses it).
Namespace clsSITZ
    Public Class ClsSITZ
        Public Structure Data_M
            Public lngJAN As Long
        End Structure
        Public mudtM() As Data_M
        Public mudtMB() As Data_M
    End Class
End Namespace
