' Stand-in for the company library's screen header: title, process name, version, and the store,
' terminal and staff of the session.
Namespace cntHaedPanel
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(9) As String
        Private mlbl(9) As Label

        Public Sub New()
            Dim intX() As Integer = {8, 330, 880, 270, 342, 408, 480, 536, 596, 670}
            Dim intW() As Integer = {320, 420, 124, 72, 60, 72, 50, 60, 70, 260}
            Size = New Size(1012, 96)
            BackColor = Color.LightSteelBlue
            For i As Integer = 0 To 9
                mlbl(i) = New Label
                mlbl(i).Name = "lblHP" & i
                mlbl(i).AutoSize = False
                mlbl(i).TextAlign = ContentAlignment.MiddleLeft
                mlbl(i).SetBounds(intX(i), If(i < 3, 10, 56), intW(i), If(i < 3, 36, 28))
                If i < 3 Then mlbl(i).Font = New Font(Font.FontFamily, If(i = 0, 16.0F, 12.0F), FontStyle.Bold)
                If i = 4 OrElse i = 6 OrElse i = 8 OrElse i = 9 Then mlbl(i).BackColor = Color.White
                Controls.Add(mlbl(i))
            Next
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
            mcntHP_Disp()
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                mlbl(i).Text = mcntHP_NAME(i)
            Next
            Refresh()
        End Sub
    End Class
End Namespace
