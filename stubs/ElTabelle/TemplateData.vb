' Stand-in for GrapeCity.Win.ElTabelle.TemplateData : the grid template, kept in the resx as plain text,
' one cell a line "line,col,key,caption,width,locked(0/1),kind(number/code/text/check)", "#" = comment.
Namespace GrapeCity.Win.ElTabelle
    <System.ComponentModel.TypeConverter(GetType(TemplateDataConverter))> _
    Public Class TemplateData
        Friend Cells As New List(Of TemplateCell)

        Public Sub New(ByVal strText As String)
            For Each strLine As String In strText.Split(ControlChars.Lf)
                strLine = strLine.Trim
                If strLine = "" OrElse strLine.StartsWith("#") Then Continue For
                Dim s() As String = strLine.Split(","c)
                Cells.Add(New TemplateCell With {.Line = CInt(s(0)), .Col = CInt(s(1)), .Key = s(2), .Caption = s(3), _
                    .Width = CInt(s(4)), .Locked = (s(5) = "1"), .Kind = s(6)})
            Next
        End Sub
    End Class

    Friend Class TemplateCell
        Public Line, Col, Width As Integer
        Public Key, Caption, Kind As String
        Public Locked As Boolean
    End Class

    Public Class TemplateDataConverter
        Inherits System.ComponentModel.TypeConverter

        Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
            If TypeOf value Is String Then Return New TemplateData(CStr(value))
            Return MyBase.ConvertFrom(context, culture, value)
        End Function
    End Class
End Namespace
