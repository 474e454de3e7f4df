' Stand-in for the maker's header control cntHeadPanel (namespace spelled cntHaedPanel), which can't
' be had. mcntHP_Disp shows the texts mcntHP_NAME(0..11): 0 the title, large; 1 and 2 the program id
' and version, top left; 3 to 11 in a line below. PBx1 is the logo box at the right.
Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(11) As String
        Public PBx1 As New PictureBox With {.Location = New Point(900, 8), .Size = New Size(100, 60)}
        Private ReadOnly mlblNAME(11) As Label

        Public Sub New()
            For i As Integer = 0 To 11
                mlblNAME(i) = New Label With {.Name = "lblNAME" & i, .Size = New Size(95, 16), .Location = New Point(10 + (i - 3) * 95, 84)}
            Next
            mlblNAME(0).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
            mlblNAME(0).Location = New Point(300, 15)
            mlblNAME(0).AutoSize = True
            mlblNAME(1).Location = New Point(10, 10)
            mlblNAME(2).Location = New Point(10, 35)
            Controls.AddRange(mlblNAME)
            Controls.Add(PBx1)
        End Sub

        Public Sub mcntHP_Init()
            ReDim mcntHP_NAME(11)
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 11
                mlblNAME(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class

End Namespace
