' Stand-in for the maker's library clsTANTO, which can't be had: an operator's name from table TANTO.
Imports Oracle.DataAccess.Client

Namespace clsTANTO

    Public Class mclsTANTO
        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKAISYA As Integer
        Public mlngCD As Long
        Public mstrTANTO_Name As String = ""

        ''' <summary>Looks the operator up; False when there is none.</summary>
        Public Function fncTANTO_Check() As Boolean
            Return clsCommDB.FncName_Get(mcnnMate, "TANTO", mintKAISYA, mlngCD, mstrTANTO_Name)
        End Function
    End Class

End Namespace
