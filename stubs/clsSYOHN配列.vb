' Stand-in for the maker's library clsSYOHN配列, which can't be had: the work table TANAKAN of the
' products that a report asks for (KAISYA, TENPO, TNMTNO, TTENPO, TBUMON, TJAN, TYOU, TANA).
' FncTanakan_Delete deletes the rows of gintKAISYA, gintTENPO and gintTNMTNO; FncTanakan_Insert配列
' inserts the first gintMax entries of the arrays. A failing query is logged and gives False.
Imports Oracle.DataAccess.Client

Namespace clsSYOHN配列

    Public Class mclsSYOHN配列
        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public gintKAISYA As Integer
        Public gintTENPO As Integer
        Public gintTNMTNO As Integer
        Public gintMax As Integer
        Public mintKAISYA() As Integer
        Public mintTENPO() As Integer
        Public mintTNMTNO() As Integer
        Public mintTTENPO() As Integer
        Public mintTBUMON() As Integer
        Public mlngTJAN() As Long
        Public mintTYOU() As Integer
        Public mintTANA() As Integer

        Public Function FncTanakan_Delete() As Boolean
            Return FncExec("DELETE FROM TANAKAN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND TNMTNO = :TNMTNO",
                           ":KAISYA", gintKAISYA, ":TENPO", gintTENPO, ":TNMTNO", gintTNMTNO)
        End Function

        Public Function FncTanakan_Insert配列() As Boolean
            For i As Integer = 0 To gintMax - 1
                If Not FncExec("INSERT INTO TANAKAN (KAISYA, TENPO, TNMTNO, TTENPO, TBUMON, TJAN, TYOU, TANA) VALUES (:KAISYA, :TENPO, :TNMTNO, :TTENPO, :TBUMON, :TJAN, :TYOU, :TANA)",
                               ":KAISYA", mintKAISYA(i), ":TENPO", mintTENPO(i), ":TNMTNO", mintTNMTNO(i), ":TTENPO", mintTTENPO(i),
                               ":TBUMON", mintTBUMON(i), ":TJAN", mlngTJAN(i), ":TYOU", mintTYOU(i), ":TANA", mintTANA(i)) Then Return False
            Next
            Return True
        End Function

        Private Function FncExec(strSQL As String, ParamArray prm() As Object) As Boolean
            Try
                clsCommDB.FncCommand(mcnnMate, strSQL, prm).ExecuteNonQuery()
                Return True
            Catch ex As Exception
                mobjcommDB.psbログ出力ERR("clsSYOHN配列", strSQL, ex)
                Return False
            End Try
        End Function
    End Class

End Namespace
