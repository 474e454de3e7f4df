' Stand-in for the maker's library cls画面 (screen helpers), which can't be had. The program only
' creates it.
Namespace cls画面

    Public Class mcls画面
    End Class

End Namespace
