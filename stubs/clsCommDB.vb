' Stand-in for the maker's common library clsCommDB, which can't be had.
' The settings are one XML file, Setting.xml, in the start-up folder (mstrPATH); pfc共通開始 reads it
' and psb共通終了 writes it back. pfcDBOpen opens the settings' Xmlオラクル, a SQLite file relative to
' the start-up folder, through the Oracle stand-in. psbログ出力ERR appends a line to ERR.log in the
' settings' XmlLOG_PATH (relative to the start-up folder).
Imports System.IO
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>The fields of Setting.xml.</summary>
    Public Class mclsXml初期設定
        Public Xml会社 As String = "0"
        Public Xml店舗 As String = "0"
        Public Xml名称 As String = ""
        Public Xml端末 As String = "0"
        Public Xml端末名称 As String = ""
        Public Xml担当者 As String = "0"
        Public Xml複数起動 As String = "0"
        Public Xmlオラクル As String = ""
        Public XmlCSV_READ_PATH As String = ""
        Public XmlCSV_READ_PATHLast As String = ""
        Public XmlCSV_READ_Last As String = "0"
        Public XmlCSV_WRITE_PATH As String = ""
        Public XmlCSV_WRITE_PATHLast As String = ""
        Public XmlCSV_WRITE_Last As String = "0"
        Public XmlEXCEL_PATH As String = ""
        Public XmlPDF_PATH As String = ""
        Public XmlLOG_PATH As String = ""
        Public XmlLOG As String = ""
        Public Xml端末Level As String = "0"
        Public Xml担当Level As String = "0"
        Public XmlメンテMode As String = "0"
        Public Xml実行チェック As String = "False"
        Public XmlSuperPassWord As String = "0"
        Public XmlPrintNo As String = "0"
        Public Xml検索 As String = "0"
        Public Xml処理店舗 As String = "0"
        Public Xmlプリンター As String = ""
        Public Xml週開始曜日 As String = "1"
        Public XmlTotalPage As String = "0"
    End Class

    Public Class mclsCommDB
        Public Const C_設定File As String = "Setting.xml"
        Private ReadOnly mserializer As New XmlSerializer(GetType(mclsXml初期設定))

        Public mstrPATH As String
        Public Xml初期設定 As New mclsXml初期設定
        Public Property mcnnMate As New OracleConnection
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始(objForm As Object) As Boolean
            Try
                Using sr As New StreamReader(Path.Combine(mstrPATH, C_設定File))
                    Xml初期設定 = CType(mserializer.Deserialize(sr), mclsXml初期設定)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Opens the settings' database; False when it is missing or can't be opened.</summary>
        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = "Data Source=" & Path.Combine(mstrPATH, Xml初期設定.Xmlオラクル) & ";FailIfMissing=True"
                mcnnMate.Open()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub pfcGetSysdate()
            Dim dtmNow As Date = Now
            mintSYSDATE = CInt(dtmNow.ToString("yyyyMMdd"))
            mintSYSDATE_Time = CInt(dtmNow.ToString("HHmmss"))
        End Sub

        ''' <summary>Writes the settings back to the file.</summary>
        Public Sub psb共通終了()
            Using sw As New StreamWriter(Path.Combine(mstrPATH, C_設定File))
                mserializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        ''' <summary>Appends the program id, the SQL and the error to ERR.log under XmlLOG_PATH.</summary>
        Public Sub psbログ出力ERR(strPGMID As String, strSQL As String, ex As Exception)
            Dim strDir As String = Path.Combine(mstrPATH, Xml初期設定.XmlLOG_PATH)
            Directory.CreateDirectory(strDir)
            File.AppendAllText(Path.Combine(strDir, "ERR.log"),
                String.Join(vbTab, Now.ToString("yyyy/MM/dd HH:mm:ss"), strPGMID, strSQL, If(ex Is Nothing, "", ex.Message)) & vbCrLf)
        End Sub
    End Class

    ''' <summary>The stand-ins' own queries: values go in as :NAME parameters, given as name, value pairs.</summary>
    Friend Module modStubDB
        ''' <summary>The rows that the SQL finds; Nothing when the query fails.</summary>
        Friend Function FncTable_Get(cnn As OracleConnection, strSQL As String, ParamArray prm() As Object) As DataTable
            Try
                Dim dtb As New DataTable
                Using rdr As OracleDataReader = FncCommand(cnn, strSQL, prm).ExecuteReader()
                    dtb.Load(rdr)
                End Using
                Return dtb
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The first row that the SQL finds; Nothing when there is none or the query fails.</summary>
        Friend Function FncRow_Get(cnn As OracleConnection, strSQL As String, ParamArray prm() As Object) As DataRow
            Dim dtb As DataTable = FncTable_Get(cnn, strSQL, prm)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then Return Nothing
            Return dtb.Rows(0)
        End Function

        ''' <summary>The name (NM) of a master table's row, keyed by company and code; False when there is none.</summary>
        Friend Function FncName_Get(cnn As OracleConnection, strTable As String, intKaisya As Integer, lngCd As Long, ByRef strName As String) As Boolean
            Dim row As DataRow = FncRow_Get(cnn, "SELECT NM FROM " & strTable & " WHERE KAISYA = :KAISYA AND CD = :CD", ":KAISYA", intKaisya, ":CD", lngCd)
            If row Is Nothing Then Return False
            strName = row("NM").ToString()
            Return True
        End Function

        Friend Function FncCommand(cnn As OracleConnection, strSQL As String, prm() As Object) As OracleCommand
            Dim cmd As New OracleCommand With {.Connection = cnn, .CommandText = strSQL}
            For i As Integer = 0 To prm.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(prm(i)), prm(i + 1))
            Next
            Return cmd
        End Function
    End Module

End Namespace
