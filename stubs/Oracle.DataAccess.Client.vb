' Stand-in for Oracle.DataAccess.Client (ODP.NET), which needs an Oracle server that can't be had.
' It hands the SQL to SQLite through Mono.Data.Sqlite. The data source is a SQLite file; a missing
' file fails to open. OracleCommand turns the Oracle dialect that the program's SQL uses into
' SQLite's: full-width spaces become spaces, NVL( becomes IFNULL(, and the comma joins with (+)
' conditions become LEFT JOIN ... ON (the other comma-joined tables CROSS JOIN, in their order).
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Oracle.DataAccess.Client

    Public NotInheritable Class OracleConnection
        Friend ReadOnly Inner As New SqliteConnection

        Public Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    ''' <summary>The type only: the program declares one but never begins a transaction.</summary>
    Public NotInheritable Class OracleTransaction
    End Class

    Public NotInheritable Class OracleCommand
        Private ReadOnly mcmd As New SqliteCommand

        Public Property CommandText As String
        Public Property CommandType As CommandType = CommandType.Text

        ''' <summary>Parameters of the stand-ins' own SQL, named :NAME.</summary>
        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return mcmd.Parameters
            End Get
        End Property

        Public Property Connection As OracleConnection
        Public Property Transaction As OracleTransaction

        Private Function FncPrepare() As SqliteCommand
            mcmd.Connection = Connection.Inner
            mcmd.CommandType = CommandType
            mcmd.CommandText = FncSQLite(CommandText)
            Return mcmd
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(FncPrepare().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return FncPrepare().ExecuteNonQuery()
        End Function

        ''' <summary>The Oracle SQL in SQLite's dialect.</summary>
        Friend Shared Function FncSQLite(strSQL As String) As String
            strSQL = Regex.Replace(strSQL.Replace(ChrW(&H3000), " "), "\bNVL\s*\(", "IFNULL(", RegexOptions.IgnoreCase)
            If Not strSQL.Contains("(+)") Then Return strSQL

            Dim intFrom As Integer = FncTopLevel(strSQL, "FROM", 0)
            Dim intWhere As Integer = FncTopLevel(strSQL, "WHERE", intFrom)
            Dim intEnd As Integer = FncTopLevel(strSQL, "GROUP BY", intWhere)
            If intEnd < 0 Then intEnd = FncTopLevel(strSQL, "ORDER BY", intWhere)
            If intEnd < 0 Then intEnd = strSQL.Length

            ' The tables between the top-level FROM and WHERE are split only at commas outside
            ' parentheses, so a subquery in FROM stays whole.
            Dim lstTables As List(Of String) = FncSplit(strSQL.Substring(intFrom + 4, intWhere - intFrom - 4), ",")
            Dim lstWhere As New List(Of String)
            Dim dicOn As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
            For Each strCond As String In FncSplit(strSQL.Substring(intWhere + 5, intEnd - intWhere - 5), "AND")
                ' A condition whose (+) column belongs to an alias, as in A.CD = B.CD(+), goes to
                ' B's ON list as A.CD = B.CD; every other condition stays in WHERE.
                Dim m As Match = Regex.Match(strCond, "(\w+)\.\w+\s*\(\+\)")
                If m.Success Then
                    If Not dicOn.ContainsKey(m.Groups(1).Value) Then dicOn(m.Groups(1).Value) = New List(Of String)
                    dicOn(m.Groups(1).Value).Add(strCond.Replace("(+)", ""))
                Else
                    lstWhere.Add(strCond)
                End If
            Next

            Dim sb As New System.Text.StringBuilder(strSQL.Substring(0, intFrom + 4))
            sb.Append(" ").Append(lstTables(0))
            ' The first table stays the base of FROM, and each later one is joined in the order it
            ' was written.
            For Each strTable As String In lstTables.GetRange(1, lstTables.Count - 1)
                Dim strAlias As String = Regex.Match(strTable, "(\w+)\s*$").Groups(1).Value
                If dicOn.ContainsKey(strAlias) Then
                    sb.Append(" LEFT JOIN ").Append(strTable).Append(" ON ").Append(String.Join(" AND ", dicOn(strAlias)))
                Else
                    sb.Append(" CROSS JOIN ").Append(strTable)
                End If
            Next
            If lstWhere.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", lstWhere))
            ' Whatever follows the conditions (GROUP BY, ORDER BY and beyond) is kept as written.
            sb.Append(" ").Append(strSQL.Substring(intEnd))
            Return sb.ToString()
        End Function

        ''' <summary>Where the keyword stands outside every parenthesis and quote, from intStart on; -1 if nowhere.</summary>
        Private Shared Function FncTopLevel(strSQL As String, strWord As String, intStart As Integer) As Integer
            For Each m As Match In Regex.Matches(strSQL, "\b" & strWord.Replace(" ", "\s+") & "\b", RegexOptions.IgnoreCase)
                If m.Index >= intStart AndAlso FncDepth(strSQL, m.Index) = 0 Then Return m.Index
            Next
            Return -1
        End Function

        Private Shared Function FncDepth(strSQL As String, intPos As Integer) As Integer
            Dim intDepth As Integer = 0
            Dim blnQuote As Boolean = False
            For i As Integer = 0 To intPos - 1
                Select Case strSQL(i)
                    Case "'"c : blnQuote = Not blnQuote
                    Case "("c : If Not blnQuote Then intDepth += 1
                    Case ")"c : If Not blnQuote Then intDepth -= 1
                End Select
            Next
            ' A position inside a quote gives -1, so a keyword or separator there never counts as
            ' top level.
            Return If(blnQuote, -1, intDepth)
        End Function

        ''' <summary>The parts between the top-level separators (a comma, or the word AND).</summary>
        Private Shared Function FncSplit(strPart As String, strSep As String) As List(Of String)
            Dim lst As New List(Of String)
            Dim intLast As Integer = 0
            Dim strPattern As String = If(strSep = ",", ",", "\b" & strSep & "\b")
            For Each m As Match In Regex.Matches(strPart, strPattern, RegexOptions.IgnoreCase)
                If FncDepth(strPart, m.Index) = 0 Then
                    lst.Add(strPart.Substring(intLast, m.Index - intLast).Trim())
                    intLast = m.Index + m.Length
                End If
            Next
            lst.Add(strPart.Substring(intLast).Trim())
            lst.RemoveAll(Function(s) s.Length = 0)
            Return lst
        End Function
    End Class

    ''' <summary>A forward-only reader over SQLite's; a DbDataReader, so that DataTable.Load reads it.</summary>
    Public NotInheritable Class OracleDataReader
        Inherits DbDataReader
        Private ReadOnly mrdr As SqliteDataReader

        Friend Sub New(rdr As SqliteDataReader)
            mrdr = rdr
        End Sub

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mrdr.HasRows
            End Get
        End Property
        Public Overrides Sub Close()
            mrdr.Close()
        End Sub
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mrdr.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mrdr.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mrdr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mrdr.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return mrdr(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return mrdr(name)
            End Get
        End Property
        Public Overrides Function Read() As Boolean
            Return mrdr.Read()
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mrdr.NextResult()
        End Function
        Public Overrides Function GetSchemaTable() As DataTable
            Return mrdr.GetSchemaTable()
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return mrdr.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return mrdr.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return mrdr.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return mrdr.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return mrdr.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Return mrdr.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return mrdr.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return mrdr.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return mrdr.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return mrdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return mrdr.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return mrdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return mrdr.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return mrdr.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return mrdr.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return mrdr.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return mrdr.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return mrdr.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return mrdr.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return mrdr.GetInt64(ordinal)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return mrdr.GetString(ordinal)
        End Function
    End Class

End Namespace
