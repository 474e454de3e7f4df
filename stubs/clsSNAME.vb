' Stand-in for the maker's library clsSNAME, which can't be had: the general names of table SNAME,
' keyed by company (KAISYA), MAIN and SUB, with a name (NM), a second name (NM2) and a value (VALUE1).
Imports Oracle.DataAccess.Client

Namespace clsSNAME

    Public Class mclsSNAME
        Public Structure SNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mstrNM As String
            Public mstrNM2 As String
            Public mdecVALUE1 As Decimal
        End Structure

        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mudtSNAME(0) As SNAME

        Public Sub subその他名_Clear_All()
            ReDim mudtSNAME(0)
        End Sub

        ''' <summary>Fills entry 0 from the row of its KAISYA, MAIN and SUB; False when there is none.</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                Dim row As DataRow = clsCommDB.FncRow_Get(mcnnMate, "SELECT NM, NM2, VALUE1 FROM SNAME WHERE KAISYA = :KAISYA AND MAIN = :MAIN AND SUB = :SUB",
                                                          ":KAISYA", .mintKAISYA, ":MAIN", .mintMAIN, ":SUB", .mlngSUB)
                If row Is Nothing Then Return False
                .mstrNM = row("NM").ToString()
                .mstrNM2 = row("NM2").ToString()
                .mdecVALUE1 = If(IsDBNull(row("VALUE1")), 0D, CDec(row("VALUE1")))
            End With
            Return True
        End Function
    End Class

End Namespace
