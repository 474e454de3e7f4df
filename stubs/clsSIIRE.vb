' Stand-in for the maker's library clsSIIRE, which can't be had: a supplier's name from table SIIRE.
Imports Oracle.DataAccess.Client

Namespace clsSIIRE

    Public Class mclsSIIRE
        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mstrSIIRE_Name As String = ""

        ''' <summary>Looks the supplier up; False when there is none.</summary>
        Public Function fncSIIRE_Check() As Boolean
            Return clsCommDB.FncName_Get(mcnnMate, "SIIRE", mintKAISYA, mintCD, mstrSIIRE_Name)
        End Function
    End Class

End Namespace
