' Stand-in for the maker's dialog Frm集計明細, which can't be had: it totals the movements of the
' products from the database while it shows, then closes itself.
' The movements are the purchases of SITZM (KUBN 1 or 2, MKUBN 0 or 1, DELDATE 0; quantity KOSU) and
' the rows of this stand-in's own table URIAGE, whose SYUTOKU holds the 取得 number of the kind:
' 1 sale, 10 customer return, 11 transfer in. 取得 8 and 53 sum the purchases, 1 and 51 the sales,
' 10 and 11 their kinds. 41 (TOT1_KOSU) sums intTotal41(k) x figure k over every flagged k whose
' intTotal41 is not 0; 51 gives URIALL_KOSU, 53 SIRALL_KOSU. The period is gPara基本(1).lngFrom to
' .lngTo when .blnWhereFlag. The rows are per product (GSYOHN) when gPara明細(1).blnGetFlag, and per
' day (GDATE) when gPara基本(1).intGroup = 1. gblnTanaJanFlag takes only the JANs in TANAKAN for the
' settings' company, store and terminal; gblnAllTenpoOnly every store, else the settings' store.
' gblnCancel is True when the person cancels (取消, Esc or closing) or the query fails (logged).
Imports System.ComponentModel
Imports Oracle.DataAccess.Client

Namespace Frm集計明細

    Public Class mFrm集計明細
        Inherits Form

        Public Structure Para基本
            Public lngFrom As Long
            Public lngTo As Long
            Public blnWhereFlag As Boolean
            Public intGroup As Integer
        End Structure
        Public Structure Para取得
            Public blnGetFlag As Boolean
            Public intTotal41 As Integer
        End Structure
        Public Structure Para明細
            Public blnGetFlag As Boolean
        End Structure

        ''' <summary>The 取得 numbers of the figures that 41 sums.</summary>
        Private Shared ReadOnly mint在庫取得() As Integer = {1, 8, 10, 11}

        Public gcnnMate As OracleConnection
        Public gobjCommDB As clsCommDB.mclsCommDB
        Public gintDataTableNo As Integer
        Public gintBaraType As Integer
        Public gblnFrmDisp As Boolean
        Public gblnTanaJanFlag As Boolean
        Public gblnAllTenpoOnly As Boolean
        Public gblnCancel As Boolean
        Public gPara基本(10) As Para基本
        Public gPara取得(99) As Para取得
        Public gPara明細(10) As Para明細
        Public gudtOutTable_1 As New DataTable

        Private ReadOnly mbtnCancel As New Button With {.Text = "取消", .Location = New Point(110, 60), .Size = New Size(80, 30)}
        Private mwkr As BackgroundWorker

        Public Sub New()
            Text = "集計中"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            ClientSize = New Size(300, 100)
            Controls.Add(New Label With {.Text = "データーを集計しています。", .Location = New Point(20, 20), .AutoSize = True})
            Controls.Add(mbtnCancel)
            CancelButton = mbtnCancel
            AddHandler mbtnCancel.Click, Sub() Close()
        End Sub

        Public Sub subPara_new()
            ReDim gPara基本(10)
            ReDim gPara取得(99)
            ReDim gPara明細(10)
            gintDataTableNo = 0
            gintBaraType = 0
            gblnFrmDisp = False
            gblnTanaJanFlag = False
            gblnAllTenpoOnly = False
            gblnCancel = False
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible Then Return
            Opacity = If(gblnFrmDisp, 1, 0)
            Dim strSQL As String = FncSQL()
            Dim prm() As Object = {":KAISYA", CInt(gobjCommDB.Xml初期設定.Xml会社), ":TENPO", CInt(gobjCommDB.Xml初期設定.Xml店舗),
                                   ":TNMTNO", CInt(gobjCommDB.Xml初期設定.Xml端末), ":FROM", gPara基本(1).lngFrom, ":TO", gPara基本(1).lngTo}
            mwkr = New BackgroundWorker
            AddHandler mwkr.DoWork, Sub(sender, ev) ev.Result = FncOutTable(clsCommDB.FncCommand(gcnnMate, strSQL, prm))
            AddHandler mwkr.RunWorkerCompleted,
                Sub(sender, ev)
                    If sender IsNot mwkr Then Return  ' cancelled already
                    mwkr = Nothing
                    If ev.Error Is Nothing Then
                        gudtOutTable_1 = CType(ev.Result, DataTable)
                    Else
                        gobjCommDB.psbログ出力ERR("Frm集計明細", strSQL, ev.Error)
                        gblnCancel = True
                    End If
                    Close()
                End Sub
            mwkr.RunWorkerAsync()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If mwkr IsNot Nothing Then
                mwkr = Nothing
                gblnCancel = True
            End If
        End Sub

        ''' <summary>The quantities per product, day and kind of the movements that the parameters ask for.</summary>
        Private Function FncSQL() As String
            Dim lstKinds As New List(Of Integer)
            For Each intNo As Integer In mint在庫取得
                If gPara取得(41).blnGetFlag AndAlso gPara取得(intNo).blnGetFlag AndAlso gPara取得(intNo).intTotal41 <> 0 Then lstKinds.Add(intNo)
            Next
            If gPara取得(51).blnGetFlag Then lstKinds.Add(1)
            If gPara取得(53).blnGetFlag Then lstKinds.Add(8)
            lstKinds.Add(0)
            Dim strSQL As String =
                "SELECT JAN, S_DATE, SYUTOKU, SUM(KOSU) AS KOSU FROM (" &
                " SELECT TENPO, JAN, S_DATE, KOSU, 8 AS SYUTOKU FROM SITZM" &
                "  WHERE KAISYA = :KAISYA AND DELDATE = 0 AND KUBN IN (1, 2) AND MKUBN IN (0, 1)" &
                " UNION ALL SELECT TENPO, JAN, S_DATE, KOSU, SYUTOKU FROM URIAGE WHERE KAISYA = :KAISYA )" &
                " WHERE SYUTOKU IN (" & String.Join(",", lstKinds) & ")"
            If gPara基本(1).blnWhereFlag Then strSQL &= " AND S_DATE BETWEEN :FROM AND :TO"
            If Not gblnAllTenpoOnly Then strSQL &= " AND TENPO = :TENPO"
            If gblnTanaJanFlag Then strSQL &= " AND JAN IN (SELECT TJAN FROM TANAKAN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND TNMTNO = :TNMTNO)"
            Return strSQL & " GROUP BY JAN, S_DATE, SYUTOKU"
        End Function

        ''' <summary>Folds the quantities into the output rows (GSYOHN, GDATE, TOT1_KOSU, SIRALL_KOSU, URIALL_KOSU).</summary>
        Private Function FncOutTable(cmd As OracleCommand) As DataTable
            Dim dtb As New DataTable
            dtb.Columns.Add("GSYOHN", GetType(Long))
            dtb.Columns.Add("GDATE", GetType(Integer))
            dtb.PrimaryKey = {dtb.Columns("GSYOHN"), dtb.Columns("GDATE")}
            For Each strName As String In {"TOT1_KOSU", "SIRALL_KOSU", "URIALL_KOSU"}
                dtb.Columns.Add(strName, GetType(Decimal)).DefaultValue = 0D
            Next
            Using rdr As OracleDataReader = cmd.ExecuteReader()
                While rdr.Read()
                    Dim keys() As Object = {If(gPara明細(1).blnGetFlag, CLng(rdr("JAN")), 0L), If(gPara基本(1).intGroup = 1, CInt(rdr("S_DATE")), 0)}
                    Dim row As DataRow = dtb.Rows.Find(keys)
                    If row Is Nothing Then row = dtb.Rows.Add(keys)
                    Dim intKind As Integer = CInt(rdr("SYUTOKU"))
                    Dim decKOSU As Decimal = CDec(rdr("KOSU"))
                    If Array.IndexOf(mint在庫取得, intKind) >= 0 AndAlso gPara取得(41).blnGetFlag AndAlso gPara取得(intKind).blnGetFlag Then
                        row("TOT1_KOSU") = CDec(row("TOT1_KOSU")) + gPara取得(intKind).intTotal41 * decKOSU
                    End If
                    If intKind = 8 AndAlso gPara取得(53).blnGetFlag Then row("SIRALL_KOSU") = CDec(row("SIRALL_KOSU")) + decKOSU
                    If intKind = 1 AndAlso gPara取得(51).blnGetFlag Then row("URIALL_KOSU") = CDec(row("URIALL_KOSU")) + decKOSU
                End While
            End Using
            Return dtb
        End Function
    End Class

End Namespace
