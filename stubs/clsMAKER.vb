' Stand-in for the maker's library clsMAKER, which can't be had: a maker's name from table MAKER.
Imports Oracle.DataAccess.Client

Namespace clsMAKER

    Public Class mclsMAKER
        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
        Public mintKaisya As Integer
        Public mintCd As Integer
        Public mstrMaker_Name As String = ""

        ''' <summary>Looks the maker up; False when there is none.</summary>
        Public Function fncMaker_Check() As Boolean
            Return clsCommDB.FncName_Get(mcnnMate, "MAKER", mintKaisya, mintCd, mstrMaker_Name)
        End Function
    End Class

End Namespace
