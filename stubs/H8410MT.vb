' Stand-in for frmH8410MT, the product-detail form of another program of the suite (H8410MT), which
' can't be had. It shows the code (mintMAKER) and product number (mstrHINBAN) it was given.
Namespace H8410MT

    Public Class frmH8410MT
        Inherits Form

        Public mintMAKER As Integer
        Public mstrHINBAN As String = ""
        Private ReadOnly mlblInfo As New Label With {.Location = New Point(20, 20), .AutoSize = True}

        Public Sub New()
            Text = "H8410MT"
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(400, 80)
            Controls.Add(mlblInfo)
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            mlblInfo.Text = String.Format("コード: {0}   品番: {1}", mintMAKER, mstrHINBAN)
        End Sub
    End Class

End Namespace
