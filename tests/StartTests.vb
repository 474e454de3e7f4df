''' <summary>The start, its start values and its start-up errors; supplier mode (SNAME 999/330).</summary>
Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub Start_ShowsHeaderKeysAndStartValues()
        Start()
        Dim cntHP As Control = Ctl(Of Control)("CntHP")
        ' There are twelve header labels, and only the first ten are compared.
        Dim lstHeader As List(Of String) = Enumerable.Range(0, 12).Select(Function(i) cntHP.Controls.Find("lblNAME" & i, False)(0).Text).ToList()
        Assert.Equal({"品番１０週売上推移表", "H8414MT", "Ver " & frm.ProductVersion, "店舗番号:", "1", "端末番号:", "1", "担当者:", "00001", "山田 太郎"},
                     lstHeader.Take(10))
        ' Every listed key is visible, but at start only F1, F3 and F11 are enabled.
        For Each intKey As Integer In {1, 3, 5, 6, 7, 8, 9, 11, 12, 13, 17}
            Dim btn As Button = Ctl(Of Button)("btnF" & intKey)
            Assert.True(btn.Visible, btn.Name)
            Assert.Equal(intKey = 1 OrElse intKey = 3 OrElse intKey = 11, btn.Enabled)
        Next
        Assert.Equal("F1 終了", Ctl(Of Button)("btnF1").Text)
        Assert.Equal("999999", Ctl(Of TextBox)("txtMaker").Text)
        Assert.Equal("メーカー*:", Ctl(Of Label)("Label2").Text)
        Assert.Equal("全メーカー", Ctl(Of Label)("lblMakerNM").Text)
        Dim dtmFirst As New Date(Today.Year, Today.Month, 1)
        Assert.Equal(dtmFirst.ToString("yyyy/MM/dd"), Ctl(Of TextBox)("txtDateS").Text)
        ' The end date is the first of the month plus one month less one day: from 2026/02/01 it
        ' gives 2026/02/28.
        Assert.Equal(dtmFirst.AddMonths(1).AddDays(-1).ToString("yyyy/MM/dd"), Ctl(Of TextBox)("txtDateE").Text)
        Assert.Equal(dtmFirst.ToString("yyyy/MM/dd"), Ctl(Of TextBox)("txtDate").Text)
        Assert.Equal("全選択", Ctl(Of Label)("lblBumonNM").Text)
        Assert.True(Ctl(Of CheckBox)("chkColor").Checked)
        Assert.False(frm.dgvDISP.Visible)
    End Sub

    <Fact>
    Public Sub SupplierMode_NamesListsAndFiltersBySupplier()
        ' An SNAME 999/330 row with last value 1 turns on supplier mode, which changes the labels,
        ' the names, the search title and the filter.
        Start("INSERT INTO SNAME VALUES (1, 999, 330, '', '', 1);")
        Assert.Equal("仕入先*:", Ctl(Of Label)("Label2").Text)
        Assert.Equal("全仕入先", Ctl(Of Label)("lblMakerNM").Text)
        Dim txtMaker As TextBox = Ctl(Of TextBox)("txtMaker")
        txtMaker.Text = "201"
        Raise(txtMaker, "OnLostFocus", EventArgs.Empty)
        Assert.Equal("東京商事", Ctl(Of Label)("lblMakerNM").Text)

        Dim strTitle As String = Nothing
        Answering(Sub() Press(Keys.Home, txtMaker), Sub(dlg)
                                                          strTitle = dlg.Text
                                                          dlg.Close()
                                                      End Sub)
        Assert.Equal("仕入先検索", strTitle)

        SetInputs("202")
        Answering(Sub() Press(Keys.F11))
        ' With supplier 202 only B-200 remains. Its SIIRE cell holds an integer, not text.
        Assert.Equal(1, frm.dgvDISP.Rows.Count)
        Assert.Equal("B-200", Cell(0, "HINBAN"))
        Assert.Equal(202, Cell(0, "SIIRE"))
    End Sub

    ''' <summary>Runs the child in a folder with the program but no settings, or settings naming a missing database.</summary>
    Private Function RunChild(blnSettings As Boolean) As String
        Prepare("")
        Dim strDir As String = Path.Combine(Path.GetDirectoryName(strDB), "app")
        Directory.CreateDirectory(strDir)
        ' Only the .dll and .exe files are copied, so the folder has no Setting.xml unless one is
        ' written below.
        For Each strFile As String In Directory.GetFiles(StartupFolder).Where(Function(f) f.EndsWith(".dll") OrElse f.EndsWith(".exe"))
            File.Copy(strFile, Path.Combine(strDir, Path.GetFileName(strFile)))
        Next
        If blnSettings Then
            ' The copied settings point at strDB plus ".missing", so the program finds its
            ' settings but cannot connect to the database.
            File.WriteAllText(Path.Combine(strDir, "Setting.xml"), File.ReadAllText(Path.Combine(StartupFolder, "Setting.xml")).Replace(strDB, strDB & ".missing"))
        End If
        ' The program runs as a separate mono process because these start-up errors end it. Its
        ' standard output is redirected so the message can be read.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(strDir, "tests.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using prc As Process = Process.Start(psi)
            Dim strOut As String = prc.StandardOutput.ReadToEnd()
            ' The child is given 60 seconds and must exit with code 0 even after either start-up
            ' error.
            Assert.True(prc.WaitForExit(60000))
            Assert.Equal(0, prc.ExitCode)
            Return strOut
        End Using
    End Function

    <Fact>
    Public Sub Start_WithoutSettings_SaysSoAndEnds()
        Assert.Equal("プログラム開始できませんでした。強制終了いたします。", RunChild(False).Trim())
    End Sub

    <Fact>
    Public Sub Start_WithoutDatabase_SaysSoAndEnds()
        Assert.Equal("データベースに接続できませんでした。強制終了いたします。", RunChild(True).Trim())
    End Sub
End Class
