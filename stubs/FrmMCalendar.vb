' Stand-in for the maker's calendar dialog FrmMCalendar, which can't be had: a month calendar
' (mclMCalender1) at the caller's Location. Picking a day sets mblnOutFlag and mdtmOutDate and closes
' it; Esc or closing leaves mblnOutFlag False. Its font is 11 pt: Mono's MonthCalendar draws no days
' at the default 8.25 pt (nor up to 10 pt); the dialog fits the calendar's size at that font.
Namespace FrmMCalendar

    Public Class mFrmMCalendar
        Inherits Form

        Public mclMCalender1 As New MonthCalendar With {.MaxSelectionCount = 1, .Location = New Point(0, 0),
                                                        .Font = New Font(DefaultFont.FontFamily, 11)}
        Public mblnOutFlag As Boolean
        Public mdtmOutDate As Date

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.Manual
            KeyPreview = True
            Controls.Add(mclMCalender1)
            ClientSize = mclMCalender1.Size
            AddHandler mclMCalender1.DateSelected,
                Sub(sender, e)
                    mdtmOutDate = e.Start
                    mblnOutFlag = True
                    Close()
                End Sub
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.Escape Then Close()
        End Sub
    End Class

End Namespace
