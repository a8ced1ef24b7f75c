' Stand-in for the company library's input box: a TextBox with key filtering, Enter to the next
' control and a check of number and date values on leaving.
Namespace NnsTextBox
    Public Class NnsTextBox
        Inherits TextBox

        Public Enum CHAR_MODE
            All
            NUMBER_X
        End Enum

        Public Enum USE_MODE
            MathExpr
            NUMBER_ONLY
            DATE_MODE
            Calendar
        End Enum

        Public Shared NnsExitCheckSh As Boolean = True

        Public Property NnsCharMode As CHAR_MODE = CHAR_MODE.All
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean = True
        Public Property NnsFormat As String = ""
        Public Property NnsMaxValue As Decimal = 999999999D
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE = USE_MODE.MathExpr
        Public Property NnsMsg As String = "入力の値が正しくありません"
        Public Property NnsNextFocus As Boolean = True
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean = True
        Public Property Nnsﾏｲﾅｽ As Boolean

        Public Property NnsMaxByte As Integer
            Get
                Return MaxLength
            End Get
            Set(ByVal value As Integer)
                MaxLength = value
            End Set
        End Property

        Private ReadOnly Property IsDate As Boolean
            Get
                Return NnsMode = USE_MODE.DATE_MODE OrElse NnsMode = USE_MODE.Calendar
            End Get
        End Property

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            NnsExitCheckSh = True
            MyBase.OnEnter(e)
            If NnsSelAll Then BeginInvoke(New MethodInvoker(AddressOf SelectAll))
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Return AndAlso NnsNextFocus AndAlso Not e.Handled Then
                e.SuppressKeyPress = True
                If FindForm() IsNot Nothing Then FindForm().SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim strOK As String = NnsOnlyChar
            If strOK = "" Then
                strOK = "0123456789" & If(IsDate, "/", If(NnsMode = USE_MODE.MathExpr AndAlso NnsCharMode = CHAR_MODE.All, ".+-*/()", _
                        If(NnsDecimal > 0, ".", "") & If(Nnsﾏｲﾅｽ, "-", "")))
            End If
            If Not Char.IsControl(e.KeyChar) AndAlso strOK.IndexOf(e.KeyChar) < 0 Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
            If NnsExitCheck AndAlso NnsExitCheckSh Then
                If fncCheck() Then
                    NnsErrValue = False
                Else
                    NnsErrValue = True
                    MessageBox.Show(NnsMsg, "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = True
                    Focus()
                    SelectAll()
                    Return
                End If
            End If
            MyBase.OnValidating(e)
        End Sub

        Private Function fncCheck() As Boolean
            Dim strText As String = Text.Trim
            Dim decValue As Decimal
            Dim dteValue As Date

            If strText = "" Then strText = NnsDefault
            If strText = "" Then
                Text = ""
                Return True
            End If
            If IsDate Then
                If Not Date.TryParseExact(strText, New String() {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d"}, _
                        Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dteValue) Then Return False
                decValue = CDec(dteValue.ToString("yyyyMMdd"))
            ElseIf Not Decimal.TryParse(strText, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, decValue) Then
                If NnsMode <> USE_MODE.MathExpr Then Return False
                Try
                    decValue = CDec(New DataTable().Compute(strText, ""))
                Catch
                    Return False
                End Try
            End If
            If decValue < NnsMinValue OrElse decValue > NnsMaxValue Then Return False
            If decValue < 0 AndAlso Not Nnsﾏｲﾅｽ Then Return False
            If decValue <> Math.Round(decValue, NnsDecimal) Then Return False
            If NnsFormat <> "" Then
                Text = Format(decValue, NnsFormat)
            Else
                Text = decValue.ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            Return True
        End Function
    End Class
End Namespace
