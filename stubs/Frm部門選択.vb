' Stand-in for the maker's dialog Frm部門選択, which can't be had: the departments (BUMON) of the
' settings' company with codes in mintBumon_S..mintBumon_E and groups (BGROUP) in
' mintGroup_S..mintGroup_E, titled by mstr名称, each with a tick. OK (決定) sets mblnOutFlag,
' mintBumon_Max and mudtBUMON_SET; the ticks stay for the next opening. Cancel (取消, Esc or closing)
' leaves mblnOutFlag False and the ticks as they were. Before the first opening it holds no department.
Imports Oracle.DataAccess.Client

Namespace Frm部門選択

    Public Class mFrm部門選択
        Inherits Form

        Public Structure BUMON_SET
            Public intCd As Integer
            Public strBNM As String
            Public blnBSEL As Boolean
        End Structure

        Public mcnnMate As OracleConnection
        Public gobjcommDB As clsCommDB.mclsCommDB
        Public mintGroup_S As Integer
        Public mintGroup_E As Integer
        Public mintBumon_S As Integer
        Public mintBumon_E As Integer
        Public mint部門選択 As Integer
        Public mstr名称 As String = ""
        Public mblnOutFlag As Boolean
        Public mintBumon_Max As Integer
        Public mudtBUMON_SET() As BUMON_SET = {}

        Private ReadOnly mclbBUMON As New CheckedListBox With {.Location = New Point(10, 10), .Size = New Size(280, 300), .CheckOnClick = True}
        Private ReadOnly mbtnOK As New Button With {.Text = "決定", .Location = New Point(120, 320), .Size = New Size(80, 30)}
        Private ReadOnly mbtnCancel As New Button With {.Text = "取消", .Location = New Point(210, 320), .Size = New Size(80, 30)}
        Private mdtbBUMON As DataTable

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(300, 360)
            Controls.AddRange({mclbBUMON, mbtnOK, mbtnCancel})
            CancelButton = mbtnCancel
            AddHandler mbtnCancel.Click, Sub() Close()
            AddHandler mbtnOK.Click, AddressOf subOK
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Return
            mblnOutFlag = False
            Text = mstr名称 & "選択"
            mdtbBUMON = clsCommDB.FncTable_Get(mcnnMate,
                "SELECT CD, NM FROM BUMON WHERE KAISYA = :KAISYA AND CD BETWEEN :BUMON_S AND :BUMON_E AND BGROUP BETWEEN :GROUP_S AND :GROUP_E ORDER BY CD",
                ":KAISYA", CInt(gobjcommDB.Xml初期設定.Xml会社), ":BUMON_S", mintBumon_S, ":BUMON_E", mintBumon_E, ":GROUP_S", mintGroup_S, ":GROUP_E", mintGroup_E)
            mclbBUMON.Items.Clear()
            If mdtbBUMON Is Nothing Then Return
            For Each row As DataRow In mdtbBUMON.Rows
                Dim intCd As Integer = CInt(row("CD"))
                mclbBUMON.Items.Add(intCd & " " & row("NM").ToString(), Array.Exists(mudtBUMON_SET, Function(b) b.intCd = intCd AndAlso b.blnBSEL))
            Next
        End Sub

        Private Sub subOK(sender As Object, e As EventArgs)
            If mdtbBUMON IsNot Nothing Then
                mintBumon_Max = mdtbBUMON.Rows.Count
                ReDim mudtBUMON_SET(mintBumon_Max - 1)
                For i As Integer = 0 To mintBumon_Max - 1
                    mudtBUMON_SET(i).intCd = CInt(mdtbBUMON.Rows(i)("CD"))
                    mudtBUMON_SET(i).strBNM = mdtbBUMON.Rows(i)("NM").ToString()
                    mudtBUMON_SET(i).blnBSEL = mclbBUMON.GetItemChecked(i)
                Next
                mblnOutFlag = True
            End If
            Close()
        End Sub
    End Class

End Namespace
