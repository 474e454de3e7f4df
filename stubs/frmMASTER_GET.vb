' Stand-in for the maker's search dialog frmMASTER_GET, which can't be had: the list of the company
' mintInKaisya's suppliers (mintInMaster 8, table SIIRE) or makers (9, table MAKER), by code, narrowed
' by the conditions whose flag is set (column mstrInCondN_Name from mlngInCondN_From to _To).
' Choosing one (決定 or a double-click) sets mblnOutFlag, mlngOutCD and mstrOutNM; cancel
' (取消, Esc or closing) leaves mblnOutFlag False.
Imports Oracle.DataAccess.Client

Namespace frmMASTER_GET

    Public Class mfrmMASTER_GET
        Inherits Form

        Public Property mcnnMate As OracleConnection
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long
        Public mstrOutNM As String = ""

        Private ReadOnly mdgvList As New DataGridView With {.Location = New Point(10, 10), .Size = New Size(380, 380), .ReadOnly = True,
            .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left}
        Private ReadOnly mbtnOK As New Button With {.Text = "決定", .Location = New Point(220, 400), .Size = New Size(80, 30), .Anchor = AnchorStyles.Bottom}
        Private ReadOnly mbtnCancel As New Button With {.Text = "取消", .Location = New Point(310, 400), .Size = New Size(80, 30), .Anchor = AnchorStyles.Bottom}

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(400, 440)
            Controls.AddRange({mdgvList, mbtnOK, mbtnCancel})
            AcceptButton = mbtnOK
            CancelButton = mbtnCancel
            AddHandler mbtnCancel.Click, Sub() Close()
            AddHandler mbtnOK.Click, AddressOf subOK
            AddHandler mdgvList.CellDoubleClick, AddressOf subOK
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Return
            mblnOutFlag = False
            Dim strTable As String = If(mintInMaster = 8, "SIIRE", "MAKER")
            Text = If(mintInMaster = 8, "仕入先検索", "メーカー検索")
            Dim strSQL As String = "SELECT CD, NM FROM " & strTable & " WHERE KAISYA = :KAISYA"
            If mblnInCond1_Flag Then strSQL &= " AND " & mstrInCond1_Name & " BETWEEN :FROM1 AND :TO1"
            If mblnInCond2_Flag Then strSQL &= " AND " & mstrInCond2_Name & " BETWEEN :FROM2 AND :TO2"
            mdgvList.DataSource = clsCommDB.FncTable_Get(mcnnMate, strSQL & " ORDER BY CD", ":KAISYA", mintInKaisya,
                ":FROM1", mlngInCond1_From, ":TO1", mlngInCond1_To, ":FROM2", mlngInCond2_From, ":TO2", mlngInCond2_To)
        End Sub

        Private Sub subOK(sender As Object, e As EventArgs)
            If mdgvList.CurrentRow Is Nothing Then Return
            mlngOutCD = CLng(mdgvList.CurrentRow.Cells("CD").Value)
            mstrOutNM = mdgvList.CurrentRow.Cells("NM").Value.ToString()
            mblnOutFlag = True
            Close()
        End Sub
    End Class

End Namespace
