' Stand-in for the maker's library clsTENPO (stores), which can't be had. The program only hands it
' the connection and the common object.
Imports Oracle.DataAccess.Client

Namespace clsTENPO

    Public Class mclsTENPO
        Public Property mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB
    End Class

End Namespace
