''' <summary>F11 抽出, the ten-week report, and the rules it rests on.</summary>
Public Class ReportTests
    Inherits FormTest

    ''' <summary>
    ''' Week 1 starts on Sunday 2026/11/01. Product 11: purchases 10, a customer return of 2 on the week
    ''' start (stock), sales 3 in week 1 and 3 in week 3. Product 12: purchases 20, sales 16 in week 2.
    ''' Product 21 (colour 3 has no name): purchases 8, a sale on day 70, after the tenth week.
    ''' </summary>
    Private Const C_SALES As String = "
        INSERT INTO URIAGE (KAISYA, TENPO, JAN, S_DATE, SYUTOKU, KOSU) VALUES
          (1, 1, 11, 20261101, 10, 2), (1, 1, 11, 20261102, 1, 3), (1, 1, 11, 20261116, 1, 3),
          (1, 1, 12, 20261110, 1, 16), (1, 1, 21, 20270110, 1, 1);"

    ''' <summary>
    ''' Seeds the rows, sets the default inputs and the colour/size box, presses F11 and returns the
    ''' messages shown.
    ''' </summary>
    Private Function Report(Optional strRows As String = C_SALES, Optional blnColor As Boolean = True) As List(Of String)
        Start(strRows)
        SetInputs()
        Ctl(Of CheckBox)("chkColor").Checked = blnColor
        Return Answering(Sub() Press(Keys.F11))
    End Function

    <Fact>
    Public Sub F11_ListsTheTenWeekTrend_AndLocksTheInputs()
        ' Worked: product 11 has 10 purchases plus a return of 2, so ZAIKO is 12. It sold 6,
        ' giving 50 percent and ZAN 6. Product 12 has 20 and sold 16, giving 80 percent and ZAN 4.
        ' Product 21's sale falls after week ten, giving 0 percent and ZAN 8. The ZAN total is
        ' 6+4+8=18, over 3 rows.
        Assert.Empty(Report())
        Assert.Equal(3, frm.dgvDISP.Rows.Count)
        Assert.Equal({"A-100", "ブラック", "S", "12", "50", "6"}, {Cell(0, "HINBAN"), Cell(0, "NCOLOR"), Cell(0, "NSSIZE"), Cell(0, "ZAIKO"), Cell(0, "消化率"), Cell(0, "ZAN")}.Select(Function(o) CStr(o)))
        ' Data holds 100 characters, one per percent of the stock. Each character is the number of
        ' the week that share sold in, and a space means unsold. Product 11 sold 3 of 12 (25
        ' percent) in week 1 and 3 in week 3.
        Assert.Equal(New String("1"c, 25) & New String("3"c, 25) & New String(" "c, 50), Cell(0, "Data"))
        Assert.Equal({"A-100", "M", "20", "80", "4"}, {Cell(1, "HINBAN"), Cell(1, "NSSIZE"), Cell(1, "ZAIKO"), Cell(1, "消化率"), Cell(1, "ZAN")}.Select(Function(o) CStr(o)))
        Assert.Equal(New String("2"c, 80) & New String(" "c, 20), Cell(1, "Data"))
        Assert.Equal({"B-200", " ", "8", "0", "8"}, {Cell(2, "HINBAN"), Cell(2, "NCOLOR"), Cell(2, "ZAIKO"), Cell(2, "消化率"), Cell(2, "ZAN")}.Select(Function(o) CStr(o)))
        Assert.Equal(New String(" "c, 100), Cell(2, "Data"))
        ' Each row's Data cell gets its own back colour, and the row with nothing sold in the ten
        ' weeks stays white.
        Assert.Equal({Color.LemonChiffon, Color.LightPink, Color.White}, Enumerable.Range(0, 3).Select(Function(i) frm.dgvDISP.Rows(i).Cells("Data").Style.BackColor))
        Assert.Equal("18", Ctl(Of Label)("lblZAN").Text)
        Assert.Equal("3", Ctl(Of Label)("lblHinban").Text)
        Assert.True(frm.dgvDISP.Visible)
        ' A fetch locks the inputs and enables F8, the reverse of what F3 does.
        For Each strName As String In {"txtMaker", "txtDateS", "txtDateE", "txtDate", "chkColor", "btn部門選択", "btnF11"}
            Assert.False(Ctl(Of Control)(strName).Enabled, strName)
        Next
        Assert.True(Ctl(Of Button)("btnF8").Enabled)
    End Sub

    <Fact>
    Public Sub F11_CountsTheWeeksFromTheSettingsWeekStart()
        Start(C_SALES, int週開始:=2)
        SetInputs()
        Answering(Sub() Press(Keys.F11))
        Assert.Equal({"10", "60", "4"}, {Cell(0, "ZAIKO"), Cell(0, "消化率"), Cell(0, "ZAN")}.Select(Function(o) CStr(o)))
        ' With week start 2, ZAIKO is 10 and the two sales of 3 fall in weeks 2 and 4, each 30
        ' percent of 10.
        Assert.Equal(New String("2"c, 30) & New String("4"c, 30) & New String(" "c, 40), Cell(0, "Data"))
    End Sub

    <Fact>
    Public Sub F11_ColourAndSizeUnticked_GivesOneRowPerProductNumber()
        ' With the box unticked, products 11 and 12 (both A-100) merge into one row: stock
        ' 12+20=32, sold 6+16=22, and 22/32=68.75 shown as 69. ZAN is 10.
        Report(blnColor:=False)
        Assert.Equal(2, frm.dgvDISP.Rows.Count)
        Assert.Equal({"A-100", "", "32", "69", "10"}, {Cell(0, "HINBAN"), Cell(0, "NCOLOR"), Cell(0, "ZAIKO"), Cell(0, "消化率"), Cell(0, "ZAN")}.Select(Function(o) CStr(o)))
        Assert.Equal("2", Ctl(Of Label)("lblHinban").Text)
    End Sub

    <Fact>
    Public Sub F11_KeysColourAndSizeByText_WhenSNAME49And50AreSet()
        ' With SNAME rows 49 and 50 present, product 13's stock of 5 joins product 11's 12 in one
        ' row (17), and that row shows the colour and size text BK and S.
        Report(C_SALES & "
            INSERT INTO SNAME VALUES (1, 999, 49, '', '', 1), (1, 999, 50, '', '', 1);
            INSERT INTO SYOHN (KAISYA, CD, MAKER, BUMON, SIIRE, HINBAN, UKIN, TEIKA, COLONO, SIZENO, COLOR, SSIZE) VALUES (1, 13, 101, 10, 201, 'A-100', 2900, 3900, 2, 1, 'BK', 'S');
            INSERT INTO SITZM (KAISYA, TENPO, JAN, S_DATE, KUBN, MKUBN, KOSU) VALUES (1, 1, 13, 20261104, 1, 0, 5);")
        Assert.Equal(3, frm.dgvDISP.Rows.Count)
        Assert.Equal({"BK", "S", "17"}, {Cell(1, "NCOLOR"), Cell(1, "NSSIZE"), Cell(1, "ZAIKO")}.Select(Function(o) CStr(o)))
    End Sub

    <Fact>
    Public Sub F11_NoMatchingProduct_SaysSoAndLocksNothing()
        Start(C_SALES)
        ' A code with no maker and a non-numeric code both end in the same no-data message.
        SetInputs("555")
        Assert.Equal({"データーはありませんでした。"}, Answering(Sub() Press(Keys.F11)))
        SetInputs("abc")
        Assert.Equal({"データーはありませんでした。"}, Answering(Sub() Press(Keys.F11)))
        Assert.True(Ctl(Of TextBox)("txtMaker").Enabled)
        Assert.True(Ctl(Of Button)("btnF11").Enabled)
        Assert.False(frm.dgvDISP.Visible)
    End Sub

    <Fact>
    Public Sub F11_FailingStep_SaysTheFetchStopped()
        ' The seeded TANAKAN row together with txtDate set to "0" is what makes this first fetch
        ' fail.
        Start(C_SALES & "INSERT INTO TANAKAN VALUES (1, 1, 1, 0, 0, 99, 1, 0);")
        SetInputs()
        Ctl(Of TextBox)("txtDate").Text = "0"
        Assert.Equal({"データー取得を中止しました。"}, Answering(Sub() Press(Keys.F11)))
        ' The valid inputs are set again, so that each SQL statement below is the only cause of
        ' the failure that follows it.
        SetInputs()
        ' The old work rows can't be deleted, the new ones can't be written, the sales can't be read.
        For Each strSQL As String In {"CREATE TRIGGER T BEFORE DELETE ON TANAKAN BEGIN SELECT RAISE(ABORT, 'x'); END",
                                      "DROP TRIGGER T; CREATE TRIGGER T BEFORE INSERT ON TANAKAN BEGIN SELECT RAISE(ABORT, 'x'); END",
                                      "DROP TRIGGER T; DROP TABLE URIAGE"}
            ' Each statement breaks one step in turn, and DROP TRIGGER removes the previous step's
            ' trigger so that only one step fails at a time.
            Execute(strSQL)
            Assert.Equal({"データー取得を中止しました。"}, Answering(Sub() Press(Keys.F11)))
        Next
        ' After the failures the inputs stay enabled and F8 stays off, just as when no data is
        ' found.
        Assert.True(Ctl(Of TextBox)("txtMaker").Enabled)
        Assert.False(Ctl(Of Button)("btnF8").Enabled)
    End Sub
End Class
