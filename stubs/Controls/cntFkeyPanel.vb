' Stand-in for the company library's function key panel: twelve F-key buttons (two pages, the
' second while Shift is held), a message line and a progress bar.
Namespace cntFkeyPanel
    Public Class cntFkeyPanel
        Inherits UserControl

        Public Event cntFkey_Down(ByVal e As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar(0) As Integer

        Private mbtnF(12) As FkeyButton
        Private mlblMsg As New Label
        Private mpgbBar As New ProgressBar
        Private mintPage As Integer = 0

        Private Class FkeyButton
            Inherits Button
            Public Event PreMouseDown(ByVal sender As Object)
            Protected Overrides Sub WndProc(ByRef m As Message)
                If m.Msg = &H201 Then RaiseEvent PreMouseDown(Me)
                MyBase.WndProc(m)
            End Sub
        End Class

        Public Sub New()
            Size = New Size(1012, 100)
            mlblMsg.SetBounds(4, 2, 1004, 26)
            mlblMsg.BorderStyle = BorderStyle.Fixed3D
            mlblMsg.TextAlign = ContentAlignment.MiddleLeft
            mlblMsg.BackColor = Color.White
            Controls.Add(mlblMsg)
            For i As Integer = 1 To 12
                mbtnF(i) = New FkeyButton
                mbtnF(i).Name = "btnF" & i
                mbtnF(i).TabStop = False
                mbtnF(i).Tag = i
                mbtnF(i).SetBounds(4 + (i - 1) * 82 + ((i - 1) \ 4) * 10, 31, 80, 48)
                AddHandler mbtnF(i).PreMouseDown, AddressOf subBtn_PreMouseDown
                AddHandler mbtnF(i).MouseUp, AddressOf subBtn_MouseUp
                AddHandler mbtnF(i).Click, AddressOf subBtn_Click
                Controls.Add(mbtnF(i))
            Next
            mpgbBar.SetBounds(4, 83, 1004, 14)
            mpgbBar.Visible = False
            Controls.Add(mpgbBar)
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            cntsubFP_Disp(1)
            cntsubFP_Disp(5)
        End Sub

        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintPage = If(intMode = 2, 12, 0)
                    For i As Integer = 1 To 12
                        Dim n As Integer = i + mintPage
                        With mbtnF(i)
                            .Text = mcntFPstrL_NAME(n) & vbCrLf & mcntFPstrB_NAME(n)
                            .BackColor = mcntFPcolBColor(n)
                            .ForeColor = mcntFPcolFColor(n)
                            .Enabled = mcntFPintF_FUNC(n)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpgbBar.Value = Math.Max(0, Math.Min(100, mcntFPintPbar(0)))
                    mpgbBar.Visible = mcntFPintPbar(0) > 0
            End Select
            Refresh()
        End Sub

        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey <= 12 Then intKey += mintPage
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
        End Sub

        Public Sub cntsubFP_Focus(ByVal intKey As Integer)
            Dim i As Integer = (intKey - 1) Mod 12 + 1
            mbtnF(i).Focus()
        End Sub

        Private Sub subBtn_PreMouseDown(ByVal sender As Object)
            If CType(sender, Control).Enabled Then RaiseEvent cntFkey_Mouse(True, CInt(CType(sender, Control).Tag) + mintPage)
        End Sub

        Private Sub subBtn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            If Not CType(sender, Control).ClientRectangle.Contains(e.Location) Then
                RaiseEvent cntFkey_Mouse(False, CInt(CType(sender, Control).Tag) + mintPage)
            End If
        End Sub

        Private Sub subBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Control).Tag) + mintPage)
        End Sub
    End Class
End Namespace
