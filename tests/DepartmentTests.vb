''' <summary>The department choice, its label, the report's filter, and the ticks kept by F3 and cancel.</summary>
Public Class DepartmentTests
    Inherits FormTest

    <Fact>
    Public Sub TickedDepartments_NameTheLabelAndFilterTheReport()
        Start()
        Dim btn As Button = Ctl(Of Button)("btn部門選択")
        Answering(Sub() btn.PerformClick(),
                  Sub(dlg)
                      ' Item 1 is 婦人衣料 (department 20), as the label check below shows, and 決定
                      ' confirms the tick.
                      dlg.Controls.OfType(Of CheckedListBox)().First().SetItemChecked(1, True)
                      dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "決定").PerformClick()
                  End Sub)
        Assert.Equal("婦人衣料,", Ctl(Of Label)("lblBumonNM").Text)

        SetInputs()
        ' F11 runs the report; of the base products only B-200 (product 21) is in department 20,
        ' so both A-100 rows drop out.
        Answering(Sub() Press(Keys.F11))
        Assert.Equal(1, frm.dgvDISP.Rows.Count)
        Assert.Equal("B-200", Cell(0, "HINBAN"))

        ' After F3 the label and the ticks must both remain, and closing the dialog without 決定
        ' must change neither.
        Press(Keys.F3)
        Assert.Equal("婦人衣料,", Ctl(Of Label)("lblBumonNM").Text)
        Dim lstTicked As List(Of Boolean) = Nothing
        Answering(Sub() btn.PerformClick(),
                  Sub(dlg)
                      Dim clb As CheckedListBox = dlg.Controls.OfType(Of CheckedListBox)().First()
                      lstTicked = Enumerable.Range(0, clb.Items.Count).Select(Function(i) clb.GetItemChecked(i)).ToList()
                      dlg.Close()
                  End Sub)
        Assert.Equal({False, True}, lstTicked)
        Assert.Equal("婦人衣料,", Ctl(Of Label)("lblBumonNM").Text)
    End Sub
End Class
