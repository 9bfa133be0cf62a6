''' <summary>
''' Registration (F12), and the rules it rests on.
''' </summary>
Public Class RegisterTests
    ''' <summary>
    ''' Every helper and assert in a test goes through this one CommDB, so rows written by the form
    ''' are read back on the same connection.
    ''' </summary>
    Private ReadOnly db As clsCommDB.mclsCommDB = NewCommDB()

    ''' <summary>
    ''' Fills in the dialog and presses F12; the dialog is left as F12 leaves it.
    ''' </summary>
    Private Function Register(intBumon As Integer, strPrice As String, Optional strName As String = Nothing) As Frm商品緊急登録.Frm商品緊急登録
        Dim frm = Open(db)
        ' The code prefix is set to 20, which AutoCodesPassCheckDigitAndDoNotRepeat reads back as
        ' the code's first two digits.
        frm.gintJan_Head = 20
        frm.txtBumon.Text = intBumon.ToString
        frm.txtNM.Text = If(strName, Guid.NewGuid().ToString("N"))
        frm.txtUkin.Text = strPrice
        Press(frm, Keys.F12)
        Return frm
    End Function

    Private Function Count(strSQL As String, lngCD As Long) As Integer
        ' The "cd", lngCD pair binds :cd, and the single value read is taken as an integer, so
        ' this also reads UKIN and UKINS.
        Return CInt(Scalar(db, strSQL, "cd", lngCD))
    End Function

    <Fact>
    Public Sub RegistersNewProductThenGivesSameCodeBack()
        Dim strName As String = Guid.NewGuid().ToString("N")
        Dim frm = NewForm(db)
        ' ShowDialog blocks, so F12 is pressed from inside its modal loop, and the harness timer
        ' answers the confirmation Yes.
        Later(Sub()
                  frm.txtBumon.Text = "1"
                  frm.txtNM.Text = strName
                  frm.txtUkin.Text = "100"
                  Press(frm, Keys.F12)
              End Sub)
        Assert.Equal(DialogResult.OK, frm.ShowDialog())
        Assert.Equal({"商品マスターに新規登録します。よろしいですか？　"}, Messages)
        Dim lngCD As Long = frm.SyohnCd
        Assert.Equal(1, Count("SELECT COUNT(*) FROM SYOHN WHERE CD=:cd AND DELDATE=0", lngCD))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM SOSIN_SYOHN WHERE CD=:cd AND KBN=1", lngCD))

        ' The same name again brings no confirmation and gives back the existing code, leaving a
        ' single SYOHN row with that name.
        Dim frmAgain = Register(1, "100", strName)
        Assert.Empty(Messages)
        Assert.Equal(DialogResult.OK, frmAgain.DialogResult)
        Assert.Equal(lngCD, frmAgain.SyohnCd)
        Assert.Equal(1, CInt(Scalar(db, "SELECT COUNT(*) FROM SYOHN WHERE NM=:nm", "nm", strName)))
    End Sub

    <Fact>
    Public Sub UnknownDepartmentIsRefusedWithoutInsert()
        Dim objCount As Object = Scalar(db, "SELECT COUNT(*) FROM SYOHN")
        Dim frm = Register(99, "100")
        Assert.Equal({"部門ｺｰﾄﾞが未登録です。 部門ｺｰﾄﾞを設定し、価格を確認して下さい。"}, Messages)
        Assert.True(frm.Visible)
        Assert.Equal(objCount, Scalar(db, "SELECT COUNT(*) FROM SYOHN"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub TaxTypeDecidesWhichPriceIsEntered()
        ' 部門 1: 税抜 10 %, 2: 税込 8 %, 3: 非課税
        For Each row In {({1, 100, 100, 110}), ({2, 108, 100, 108}), ({3, 100, 100, 100})}
            ' Each row holds department, entered price, expected UKIN and expected UKINS: under
            ' department 2, a price of 108 entered with tax gives 100 without it.
            Dim lngCD As Long = Register(row(0), row(1).ToString).SyohnCd
            Assert.Equal({row(2), row(3)}, {
                Count("SELECT UKIN FROM SYOHN WHERE CD=:cd", lngCD),
                Count("SELECT UKINS FROM SYOHN WHERE CD=:cd", lngCD)})
        Next
    End Sub

    <Fact>
    Public Sub TaxIsRoundedDownHalfUpOrUpBothWays()
        ' The shared tax functions are called only after a form has been opened on db.
        Open(db).Close()
        ' At 10 %: 104 → 10.4, 105 → 10.5; 115 includes 10.45, 116 includes 10.55.
        For Each row In {({0, 114, 115, 105, 106}), ({1, 114, 116, 105, 105}), ({2, 115, 116, 104, 105})}
            ' Each row holds the rounding mode, then the expected results; in mode 1, 105 carries
            ' 10.5 tax, rounded to 11, giving 116.
            Assert.Equal({CDec(row(1)), row(2), row(3), row(4)}, {
                Frm商品緊急登録.fncGet税込額(104, row(0), 1), Frm商品緊急登録.fncGet税込額(105, row(0), 1),
                Frm商品緊急登録.fncGet税抜額(115, row(0), 1), Frm商品緊急登録.fncGet税抜額(116, row(0), 1)})
        Next
    End Sub

    <Fact>
    Public Sub RateSwitchesFromZDATE()
        Open(db).Close()
        db.pfcGetSysdate()
        Dim intTomorrow As Integer = CInt(Date.ParseExact(db.mintSYSDATE.ToString, "yyyyMMdd", Nothing).AddDays(1).ToString("yyyyMMdd"))
        Try
            ' Each row holds the ZDATE and the expected total for 100: with ZDATE today the total
            ' is 110, while with tomorrow or 0 it is 108.
            For Each row In {({db.mintSYSDATE, 110}), ({intTomorrow, 108}), ({0, 108})}
                Assert.True(db.fncNonQuery(clsCommDB.mclsCommDB.fncCommand(db.mcnnMate, "UPDATE TAXMF SET ZDATE=:zdate WHERE CD=1", "zdate", row(0))))
                Assert.Equal(CDec(row(1)), Frm商品緊急登録.fncGet税込額(100, 0, 1))
            Next
        Finally
            ' ZDATE is put back even when an assert fails, so later tests see the same rate table.
            db.fncNonQuery(clsCommDB.mclsCommDB.fncCommand(db.mcnnMate, "UPDATE TAXMF SET ZDATE=20191001 WHERE CD=1"))
        End Try
    End Sub

    <Fact>
    Public Sub AutoCodesPassCheckDigitAndDoNotRepeat()
        Dim lngCodes As Long() = {Register(1, "1").SyohnCd, Register(1, "1").SyohnCd}
        Assert.NotEqual(lngCodes(0), lngCodes(1))
        For Each lngCD In lngCodes
            ' Integer division by 10^11 leaves the first two digits of the 13-digit code.
            Assert.Equal(20, lngCD \ 100000000000L)
            Assert.True(Frm商品緊急登録.fncCheckJAN_Tool(lngCD.ToString, True))
        Next
        ' Adding one changes the final digit, so the check digit no longer matches.
        Assert.False(Frm商品緊急登録.fncCheckJAN_Tool((lngCodes(0) + 1).ToString, True))
    End Sub
End Class
