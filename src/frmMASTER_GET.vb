Namespace Global.frmMASTER_GET

    ''' <summary>
    ''' Lookup of a master's codes. The caller sets the In fields, shows the form with ShowDialog and
    ''' reads the Out fields: mblnOutFlag is True when a row was chosen.
    ''' </summary>
    Public Class mfrmMASTER_GET
        'In
        Public mcnnMate As Oracle.DataAccess.Client.OracleConnection
        Public mobjCmn As clsCommDB.mclsCommDB
        ''' <summary>
        ''' 5: departments (BUMON), the only master this program asks for.
        ''' </summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long

        'Out
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String

        ''' <summary>
        ''' The caller shows the same instance again and again, so every showing starts afresh.
        ''' </summary>
        Private Sub mfrmMASTER_GET_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            If Not Me.Visible Then Return
            mblnOutFlag = False
            mlngOutCD = 0
            mstrOutNM = ""
            lblCond1.Text = mstrInCond1_Name
            txtCond1From.Text = mlngInCond1_From.ToString
            txtCond1To.Text = mlngInCond1_To.ToString
            sub一覧表示()
            lvwList.Focus()
        End Sub

        ''' <summary>
        ''' Lists the company's rows whose code lies in the condition's range.
        ''' </summary>
        Private Sub sub一覧表示() Handles txtCond1From.Validated, txtCond1To.Validated
            Dim cmd As Oracle.DataAccess.Client.OracleCommand = clsCommDB.mclsCommDB.fncCommand(mcnnMate,
                "SELECT CD, NVL(NM,' ') AS NM FROM BUMON WHERE KAISYA=:kaisya AND CD BETWEEN :cdfrom AND :cdto ORDER BY CD",
                "kaisya", mintInKaisya, "cdfrom", CLng(Val(txtCond1From.Text)), "cdto", CLng(Val(txtCond1To.Text)))
            lvwList.Items.Clear()
            Try
                Using objDR As Oracle.DataAccess.Client.OracleDataReader = cmd.ExecuteReader()
                    Do While objDR.Read()
                        lvwList.Items.Add(objDR.Item("CD").ToString).SubItems.Add(objDR.Item("NM").ToString)
                    Loop
                End Using
            Catch ex As Oracle.DataAccess.Client.OracleException
                mobjCmn.psbログ出力ERR(mobjCmn.mstrPGMID, cmd.CommandText, ex)
            End Try
            If 0 < lvwList.Items.Count Then
                lvwList.Items(0).Selected = True
                lvwList.Items(0).Focused = True
            End If
        End Sub

        Private Sub sub選択() Handles lvwList.DoubleClick, btnOK.Click
            If lvwList.SelectedItems.Count = 0 Then Return
            mlngOutCD = CLng(lvwList.SelectedItems(0).Text)
            mstrOutNM = lvwList.SelectedItems(0).SubItems(1).Text
            mblnOutFlag = True
            Me.Close()
        End Sub

        Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
            Me.Close()
        End Sub

        Private Sub mfrmMASTER_GET_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            Select Case e.KeyCode
                Case Keys.Enter
                    If Me.ActiveControl Is lvwList Then
                        sub選択()
                    End If
                Case Keys.Escape
                    Me.Close()
            End Select
        End Sub
    End Class

End Namespace
