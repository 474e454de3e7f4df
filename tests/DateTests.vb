''' <summary>The calendar of the three date boxes, and the copy into the first-week box.</summary>
Public Class DateTests
    Inherits FormTest

    <Fact>
    Public Sub HomeInDate_WritesPickedDay_AndLeavingCopiesIntoFirstWeek()
        ' Week start 2 is written to Setting.xml, so the calendar must open with Monday as its
        ' first column.
        Start(int週開始:=2)
        Dim txtDateS As TextBox = Ctl(Of TextBox)("txtDateS")
        Dim cal As MonthCalendar = Nothing
        Dim ptAt As Point
        ' The Home key opens the calendar as a modal dialog, so this handler runs from Answering's
        ' timer while Press is still waiting; it keeps the calendar and the dialog's place for the
        ' checks made after it closes.
        Answering(Sub() Press(Keys.Home, txtDateS),
                  Sub(dlg)
                      cal = dlg.Controls.OfType(Of MonthCalendar)().First()
                      ptAt = dlg.Location
                      Raise(cal, "OnDateSelected", New DateRangeEventArgs(#11/20/2026#, #11/20/2026#))
                  End Sub)
        Assert.Equal(Day.Monday, cal.FirstDayOfWeek)
        ' The dialog must open just under the bottom-left corner of the box it was called from.
        Assert.Equal(txtDateS.PointToScreen(New Point(0, txtDateS.Height)), ptAt)
        Assert.Equal("2026/11/20", txtDateS.Text)

        ' Leaving the start box copies its date into the first-week box txtDate.
        Raise(txtDateS, "OnLeave", EventArgs.Empty)
        Assert.Equal("2026/11/20", Ctl(Of TextBox)("txtDate").Text)
    End Sub

    <Fact>
    Public Sub CancelledCalendar_KeepsDateAndReturnsFocus()
        Start()
        Dim txtDate As TextBox = Ctl(Of TextBox)("txtDate")
        txtDate.Text = "2026/11/01"
        ' With no handler, Answering closes the calendar without a pick, which must leave the text
        ' as it was and give the focus back to txtDate.
        Answering(Sub() Raise(txtDate, "OnDoubleClick", EventArgs.Empty))
        Assert.Equal("2026/11/01", txtDate.Text)
        Assert.Same(txtDate, frm.ActiveControl)

        ' Text that is no date makes the calendar open on today.
        txtDate.Text = "abc"
        Dim dtmAt As Date
        Answering(Sub() Raise(txtDate, "OnDoubleClick", EventArgs.Empty),
                  Sub(dlg)
                      dtmAt = dlg.Controls.OfType(Of MonthCalendar)().First().SelectionEnd
                      dlg.Close()
                  End Sub)
        Assert.Equal(Today, dtmAt)
    End Sub
End Class
