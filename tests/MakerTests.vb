''' <summary>The maker's name on leaving the code box, and the maker search.</summary>
Public Class MakerTests
    Inherits FormTest

    <Fact>
    Public Sub LeavingCode_ShowsMakerName()
        Start()
        Dim txtMaker As TextBox = Ctl(Of TextBox)("txtMaker")
        ' Sets the code, raises the protected OnLostFocus the way leaving the box would, and
        ' returns the name label that results.
        Dim fncLeave As Func(Of String, String) = Function(strCode)
                                                      txtMaker.Text = strCode
                                                      Raise(txtMaker, "OnLostFocus", EventArgs.Empty)
                                                      Return Ctl(Of Label)("lblMakerNM").Text
                                                  End Function
        Assert.Equal("サンプル衣料", fncLeave("101"))
        ' An unknown number such as 555 and a non-number such as abc both blank the name rather
        ' than failing, and 999999 gives the all-makers text.
        Assert.Equal("", fncLeave("555"))
        Assert.Equal("", fncLeave("abc"))
        Assert.Equal("全メーカー", fncLeave("999999"))
    End Sub

    <Fact>
    Public Sub HomeInCode_ChoosesMakerFromList_AndCancelChangesNothing()
        Start()
        Dim txtMaker As TextBox = Ctl(Of TextBox)("txtMaker")
        ' Home in the code box opens the search dialog, and the second delegate acts on that
        ' dialog while it is shown.
        Answering(Sub() Press(Keys.Home, txtMaker),
                  Sub(dlg)
                      Dim dgv As DataGridView = dlg.Controls.OfType(Of DataGridView)().First()
                      ' Rows(1) is the second maker in the list, which is 102.
                      dgv.CurrentCell = dgv.Rows(1).Cells(0)
                      dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "決定").PerformClick()
                  End Sub)
        Assert.Equal("102", txtMaker.Text)
        Assert.Equal("テスト靴下", Ctl(Of Label)("lblMakerNM").Text)

        ' This time the dialog is given no delegate, so nothing is chosen, and the earlier code
        ' and name must stay.
        Answering(Sub() Raise(txtMaker, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal("102", txtMaker.Text)
        Assert.Equal("テスト靴下", Ctl(Of Label)("lblMakerNM").Text)
    End Sub
End Class
