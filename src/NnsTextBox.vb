Namespace Global.NnsTextBox

    ''' <summary>
    ''' The input field of the back-office screens: Enter moves on, the text is selected on entry, a
    ''' numeric field takes digits only and is checked, defaulted and formatted when it is left, and
    ''' the text is capped at NnsMaxByte Shift_JIS bytes.
    ''' </summary>
    Public Class NnsTextBox
        Inherits System.Windows.Forms.TextBox

        Public Enum CHAR_MODE As Integer
            HANKAKU_BOTH
        End Enum

        Public Enum USE_MODE As Integer
            ALL
            NUMERIC
        End Enum

        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsDecimal As Short
        Public Property NnsDefault As String = ""
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String = ""
        ''' <summary>
        ''' The cap counts Shift_JIS bytes, two for each full-width character: a cap of 50 cuts
        ''' thirty full-width characters (60 bytes) down to twenty-five.
        ''' </summary>
        Public Property NnsMaxByte As Integer = 32767
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMode As USE_MODE
        Public Property NnsMsg As String = ""
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String = ""
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean

        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            If NnsSelAll Then
                SelectAll()
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            ' SuppressKeyPress keeps the Enter out of KeyPress and the text, then focus moves
            ' forward over tab stops, nested ones included, wrapping from the last control to the
            ' first.
            If e.KeyCode = Keys.Enter AndAlso NnsNextFocus Then
                e.SuppressKeyPress = True
                FindForm().SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            ' Backspace and other control characters pass, while the minus sign and decimal point
            ' are dropped like letters, because Handled is set before the base raises KeyPress.
            If NnsMode = USE_MODE.NUMERIC AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            ' Assigning the trimmed Text calls this method again; that pass fits the cap and
            ' raises the event, so listeners never see the overlong text. The caret is moved to
            ' the end because the assignment leaves it at the start.
            If NnsMaxByte < System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Text) Then
                Text = Global.Frm商品緊急登録.fncTrimByteSize(Text, NnsMaxByte)
                SelectionStart = Text.Length
                Exit Sub
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Protected Overrides Sub OnValidating(e As System.ComponentModel.CancelEventArgs)
            ' Blank or space-only text takes NnsDefault first, so an emptied field whose default
            ' is 0 is range-checked and shown as 0.
            If Trim(Text) = "" Then
                Text = NnsDefault
            End If
            If NnsMode = USE_MODE.NUMERIC AndAlso Text <> "" Then
                Dim decValue As Decimal = Global.Frm商品緊急登録.fncCheck_CDec(Text)
                ' Both bounds are inclusive. An out-of-range value keeps its text unformatted and
                ' shows NnsMsg, and leaving is blocked only when NnsExitCheck is set.
                If decValue < NnsMinValue OrElse NnsMaxValue < decValue Then
                    MessageBox.Show(NnsMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Cancel = NnsExitCheck
                ElseIf NnsFormat <> "" Then
                    Text = Format(decValue, NnsFormat)
                End If
            End If
            MyBase.OnValidating(e)
        End Sub
    End Class

End Namespace
