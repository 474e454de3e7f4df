' Stand-in for the maker's library clsSYSTM, which can't be had: the company's system row of table
' SYSTM, with the first month of the business year (HAJIME), the closing day (SIME) and IDDENGYO.
Imports Oracle.DataAccess.Client

Namespace clsSYSTM

    Public Class mclsSYSTM
        Public Structure SYSTM
            Public mintKAISYA As Integer
            Public mintHAJIME As Integer
            Public mintSIME As Integer
            Public mintIDDENGYO As Integer
        End Structure

        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSYSTM(0) As SYSTM

        Public Sub subシステム_Clear_All()
            ReDim mudtSYSTM(0)
        End Sub

        ''' <summary>Fills entry 0 from the row of its company; False when there is none.</summary>
        Public Function fncシステム_get() As Boolean
            With mudtSYSTM(0)
                Dim row As DataRow = clsCommDB.FncRow_Get(mcnnMate, "SELECT HAJIME, SIME, IDDENGYO FROM SYSTM WHERE KAISYA = :KAISYA", ":KAISYA", .mintKAISYA)
                If row Is Nothing Then Return False
                .mintHAJIME = CInt(row("HAJIME"))
                .mintSIME = CInt(row("SIME"))
                .mintIDDENGYO = CInt(row("IDDENGYO"))
            End With
            Return True
        End Function
    End Class

End Namespace
