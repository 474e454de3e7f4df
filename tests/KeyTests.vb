''' <summary>F3 中止, F1 終了, and the keys from the keyboard and by a click.</summary>
Public Class KeyTests
    Inherits FormTest

    <Fact>
    Public Sub F3_ClearsTheReportAndPutsBackTheStartValues()
        Start()
        SetInputs("101")
        Answering(Sub() Press(Keys.F11))
        Assert.True(frm.dgvDISP.Visible)

        Press(Keys.F3)
        Assert.False(frm.dgvDISP.Visible)
        ' F3 has to empty the grid as well as hide it, so no rows from the earlier fetch remain.
        Assert.Equal(0, frm.dgvDISP.Rows.Count)
        Assert.Equal("999999", Ctl(Of TextBox)("txtMaker").Text)
        Assert.Equal("全メーカー", Ctl(Of Label)("lblMakerNM").Text)
        ' The start date goes back to the first of the current month, so on any day in a month the
        ' box reads that month's first day as yyyy/MM/dd.
        Assert.Equal(New Date(Today.Year, Today.Month, 1).ToString("yyyy/MM/dd"), Ctl(Of TextBox)("txtDateS").Text)
        ' These are the same inputs that F11 disables in ReportTests, so F3 has to enable each of
        ' them again.
        For Each strName As String In {"txtMaker", "txtDateS", "txtDateE", "txtDate", "chkColor", "btn部門選択", "btnF11"}
            Assert.True(Ctl(Of Control)(strName).Enabled, strName)
        Next
        Assert.False(Ctl(Of Button)("btnF8").Enabled)
        Assert.False(Ctl(Of Label)("lblZAN").Visible)
    End Sub

    <Fact>
    Public Sub F1_ClosesWritesTheSettingsBackAndClosesTheDatabase()
        Start()
        ' The connection is held in a local before F1, because the form is disposed afterwards and
        ' its state is still checked below.
        Dim cnn As Oracle.DataAccess.Client.OracleConnection = frm.mcnnMate
        Assert.Equal(ConnectionState.Open, cnn.State)
        Press(Keys.F1)
        Assert.True(frm.IsDisposed)
        ' On closing, Setting.xml in the startup folder is written back, and it must still hold
        ' the 担当者 value 00001 that the header shows.
        Assert.Contains("<Xml担当者>00001</Xml担当者>", File.ReadAllText(Path.Combine(StartupFolder, "Setting.xml")))
        Assert.Equal(ConnectionState.Closed, cnn.State)
    End Sub

    <Fact>
    Public Sub Keys_WorkByClickAndKeyboard_AndADisabledKeyDoesNothing()
        Start()
        SetInputs()
        ' PerformClick tests the button path, and Press tests the keyboard path of the same key.
        Answering(Sub() Ctl(Of Button)("btnF11").PerformClick())
        Assert.Equal(3, frm.dgvDISP.Rows.Count)
        Assert.Same(frm.dgvDISP, frm.ActiveControl)

        Execute("DELETE FROM SITZM")
        ' After a fetch F11 is disabled, so pressing it shows no message and leaves the three rows
        ' even though SITZM is now empty.
        Assert.Empty(Answering(Sub() Press(Keys.F11)))
        Assert.Equal(3, frm.dgvDISP.Rows.Count)

        Ctl(Of Button)("btnF3").PerformClick()
        Assert.False(frm.dgvDISP.Visible)
        ' Once F3 has enabled F11 again, the emptied SITZM gives the no-data message instead of
        ' rows.
        Assert.Equal({"データーはありませんでした。"}, Answering(Sub() Press(Keys.F11)))
    End Sub
End Class
