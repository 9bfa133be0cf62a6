''' <summary>
''' Opening, the department, clearing, exiting and moving between fields.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub OpenLoadsDepartmentsAndScreenXml()
        Dim frm = Open()
        Assert.Equal(3, frm.cboBumon.Items.Count)
        Assert.StartsWith("商品緊急登録  Ver ", frm.Text)
        Assert.Equal("部門コードを入力して下さい（Home:検索）", frm.lblMessage.Text)
        Assert.Equal("1", frm.txtTenpo.Text)
        Assert.Same(frm.txtBumon, frm.ActiveControl)
        frm.Close()
    End Sub

    <Fact>
    Public Sub BrokenOrMissingScreenXmlClosesWithMessage()
        ' A screen XML with a broken Xml部門 entry and a base folder with no INI at all must both
        ' give the one settings error and leave the form hidden.
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "frm-broken")
        IO.Directory.CreateDirectory(IO.Path.Combine(strDir, "INI"))
        IO.File.WriteAllText(IO.Path.Combine(strDir, "INI", "Frm商品緊急登録.xml"), "<XmlData><Xml部門>部門,x</Xml部門></XmlData>")
        For Each db In {NewCommDB(strDir), NewCommDB("/nonexistent")}
            Dim frm = Open(db)
            Assert.Equal({"運用設定情報の取得エラー" & vbCrLf & "プログラムを終了します"}, Messages)
            Assert.False(frm.Visible)
        Next
    End Sub

    <Fact>
    Public Sub FailedStartSaysSoAndCloses()
        Dim frm = NewForm()
        ' Without a CommDB the start-up can't run, so showing the form must end in the forced-exit
        ' message.
        frm.CommDB = Nothing
        frm.Show()
        Application.DoEvents()
        Assert.Equal({"プログラム開始できませんでした。強制終了いたします。"}, Messages)
        Assert.False(frm.Visible)
    End Sub

    <Fact>
    Public Sub TypedDepartmentShowsNameAndTaxType()
        Dim frm = Open()
        frm.txtBumon.Text = "2"
        Press(frm, Keys.Enter)
        Assert.Equal("食品", frm.lblBumonNM.Text)
        Assert.Equal("税 込", frm.lblTax.Text)
        ' Focus goes back first because the Enter above moved it on. Code 99 is expected to be
        ' unregistered, so the name reads 未登録 and the tax type is blank.
        frm.txtBumon.Focus()
        frm.txtBumon.Text = "99"
        Press(frm, Keys.Enter)
        Assert.Equal("未登録", frm.lblBumonNM.Text)
        Assert.Equal("", frm.lblTax.Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub PickedDepartmentFillsInAndListShrinksBack()
        Dim frm = Open()
        Dim intWidth As Integer = frm.cboBumon.Width
        ' The drop-down events are raised directly because a test can't open the list. The width
        ' taken before opening must come back after closing, and picking the third entry fills in
        ' code 3 and moves to the name.
        Raise(frm.cboBumon, "OnDropDown", EventArgs.Empty)
        frm.cboBumon.SelectedIndex = 2
        Raise(frm.cboBumon, "OnSelectionChangeCommitted", EventArgs.Empty)
        Raise(frm.cboBumon, "OnDropDownClosed", EventArgs.Empty)
        Assert.Equal("3", frm.txtBumon.Text)
        Assert.Equal("切手・印紙", frm.lblBumonNM.Text)
        Assert.Equal("非課税", frm.lblTax.Text)
        Assert.Same(frm.txtNM, frm.ActiveControl)
        Assert.Equal(intWidth, frm.cboBumon.Width)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ClearPutsStartValuesBack()
        Dim frm = Open()
        frm.txtBumon.Text = "1"
        frm.txtUkin.Text = "500"
        frm.txtUkin.Focus()
        ' F3 is expected to put numeric fields back to 0, blank the department name and return to
        ' the department code, whichever field has the cursor.
        Press(frm, Keys.F3)
        Assert.Equal("0", frm.txtBumon.Text)
        Assert.Equal("0", frm.txtUkin.Text)
        Assert.Equal("", frm.lblBumonNM.Text)
        Assert.Same(frm.txtBumon, frm.ActiveControl)
        frm.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesWithoutCode()
        For Each exitBy As Action(Of Frm商品緊急登録.Frm商品緊急登録) In {
                Sub(frm As Frm商品緊急登録.Frm商品緊急登録) Press(frm, Keys.F1),
                Sub(frm As Frm商品緊急登録.Frm商品緊急登録) frm.btnExit.PerformClick()}
            Dim frmDialog = NewForm()
            ' ShowDialog blocks until the form closes, so the exit is queued to run once the
            ' dialog is up; both ways must give Cancel and no product code.
            Later(Sub() exitBy(frmDialog))
            Assert.Equal(DialogResult.Cancel, frmDialog.ShowDialog())
            Assert.Equal(0, frmDialog.SyohnCd)
        Next
    End Sub

    <Fact>
    Public Sub KeysMoveBetweenFieldsWithGuide()
        Dim frm = Open()
        Press(frm, Keys.Enter)
        Assert.Same(frm.txtNM, frm.ActiveControl)
        Assert.Equal("商品名を入力して下さい", frm.lblMessage.Text)
        Press(frm, Keys.Down)
        Assert.Same(frm.txtUkin, frm.ActiveControl)
        Press(frm, Keys.Down)
        ' Down on the price field stays put, since it is the last field that Down reaches.
        Assert.Same(frm.txtUkin, frm.ActiveControl)
        Press(frm, Keys.Up)
        Assert.Same(frm.txtNM, frm.ActiveControl)
        ' Two Enters from the name pass through the price to the register button.
        Press(frm, Keys.Enter)
        Press(frm, Keys.Enter)
        Assert.Same(frm.btn実行, frm.ActiveControl)
        frm.Close()
    End Sub

    <Fact>
    Public Sub FieldsTakeDigitsCapBytesCheckRangeAndFormat()
        Dim frm = Open()
        Dim e As New KeyPressEventArgs("a"c)
        Raise(frm.txtUkin, "OnKeyPress", e)
        Assert.True(e.Handled)
        frm.txtNM.Text = New String("あ"c, 30)
        Assert.Equal(New String("あ"c, 25), frm.txtNM.Text)
        frm.txtBumon.Text = "100000"
        ' 100000 is out of the department code's range, so the message shows and leaving is
        ' refused; a blank department code then defaults to 0.
        Press(frm, Keys.Enter)
        Assert.Equal({"入力の値が正しくありません"}, Messages)
        Assert.Same(frm.txtBumon, frm.ActiveControl)
        frm.txtBumon.Text = ""
        Press(frm, Keys.Enter)
        Assert.Equal("0", frm.txtBumon.Text)
        Press(frm, Keys.Down)
        ' Leaving the price with Up formats it with thousands separators.
        frm.txtUkin.Text = "1234567"
        Press(frm, Keys.Up)
        Assert.Equal("1,234,567", frm.txtUkin.Text)
        frm.Close()
    End Sub
End Class
