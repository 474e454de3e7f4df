' Stand-in for the maker's function-key control cntFkeyPanel, which can't be had: a button for each
' key 1 to 24 (F1 to F12, then the shifted keys), a message line and a progress bar.
' cntsubFP_Disp(1) shows the keys that have a name (enabled when mcntFPintF_FUNC), (5) the message
' mcntFPstrMsg, (6) the progress bar, maximum mcntFPintPbar(0) (hidden when 0) and value (1).
' cntFkey_Down_Chk(n) raises cntFkey_Down(n) when key n is enabled; a key typed with Shift held is
' key n + 12 (Shift+F1 is 13, Shift+F5 is 17). A click on a key's button raises its own key.
Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

        Public Event cntFkey_Down(e As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String = ""
        Public mcntFPintPbar(1) As Integer
        Private ReadOnly mbtnKey(24) As Button
        Private ReadOnly mlblMsg As New Label With {.Location = New Point(8, 70), .Size = New Size(600, 24)}
        Private ReadOnly mpgbBar As New ProgressBar With {.Location = New Point(620, 70), .Size = New Size(380, 20), .Visible = False}

        Public Sub New()
            For n As Integer = 1 To 24
                Dim intKey As Integer = n
                mbtnKey(n) = New Button With {.Name = "btnF" & n, .Size = New Size(82, 30), .Visible = False,
                                              .Location = New Point(8 + ((n - 1) Mod 12) * 83, 2 + ((n - 1) \ 12) * 33)}
                AddHandler mbtnKey(n).Click, Sub() subKey_Down(intKey)
                Controls.Add(mbtnKey(n))
            Next
            Controls.AddRange({mlblMsg, mpgbBar})
        End Sub

        Public Sub mcntFP_Init()
            ReDim mcntFPintF_FUNC(24), mcntFPstrL_NAME(24), mcntFPstrB_NAME(24), mcntFPcolBColor(24), mcntFPcolFColor(24)
        End Sub

        Public Sub cntsubFP_Disp(intNo As Integer)
            Select Case intNo
                Case 1
                    For n As Integer = 1 To 24
                        mbtnKey(n).Text = mcntFPstrL_NAME(n) & " " & mcntFPstrB_NAME(n)
                        mbtnKey(n).Visible = Not String.IsNullOrEmpty(mcntFPstrL_NAME(n))
                        mbtnKey(n).Enabled = mcntFPintF_FUNC(n)
                        mbtnKey(n).BackColor = mcntFPcolBColor(n)
                        mbtnKey(n).ForeColor = mcntFPcolFColor(n)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpgbBar.Visible = mcntFPintPbar(0) > 0
                    mpgbBar.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpgbBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpgbBar.Maximum)
            End Select
        End Sub

        Public Sub cntFkey_Down_Chk(intNo As Integer)
            If intNo <= 12 AndAlso (ModifierKeys And Keys.Shift) = Keys.Shift Then intNo += 12
            subKey_Down(intNo)
        End Sub

        Private Sub subKey_Down(intNo As Integer)
            If intNo >= 1 AndAlso intNo <= 24 AndAlso mcntFPintF_FUNC(intNo) Then RaiseEvent cntFkey_Down(intNo)
        End Sub
    End Class

End Namespace
