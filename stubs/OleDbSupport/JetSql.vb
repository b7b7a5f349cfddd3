' Part of the stand-in for the Jet and SQL Server OLE DB providers: turns the SQL the program sends
' (Jet or SQL Server dialect) into SQLite SQL, and gives SQLite the functions that SQL calls.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDbSupport
    Public Module JetSql
        Private ReadOnly US As CultureInfo = CultureInfo.GetCultureInfo("en-US")
        ' Dates are kept as text in the form Mono.Data.Sqlite writes DateTime parameters in.
        Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private ReadOnly UsDateText As New Regex("^\s*\d{1,2}/\d{1,2}/\d{4}(\s+\d{1,2}:\d{2}(:\d{2})?(\s*[AaPp][Mm])?)?\s*$")
        Private ReadOnly SqlServerToday As New Regex("CAST\s*\(\s*FLOOR\s*\(\s*CAST\s*\(\s*GetDate\s*\(\s*\)\s+AS\s+float\s*\)\s*\)\s+AS\s+datetime\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly Renamed As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"LEFT", "AG_LEFT"}, {"DATE", "AG_DATE"}, {"NOW", "AG_NOW"}, {"GETDATE", "AG_NOW"},
            {"ISNULL", "AG_ISNULL"}, {"DATEDIFF", "AG_DATEDIFF"}}
        Private m_Registered As Boolean

        ' Registers the functions once; connections opened afterwards have them.
        Public Sub RegisterFunctions()
            If m_Registered Then Return
            SqliteFunction.RegisterFunction(GetType(LeftFunction))
            SqliteFunction.RegisterFunction(GetType(DateFunction))
            SqliteFunction.RegisterFunction(GetType(NowFunction))
            SqliteFunction.RegisterFunction(GetType(IsNullFunction))
            SqliteFunction.RegisterFunction(GetType(DateDiffFunction))
            m_Registered = True
        End Sub

        Public Function DateLiteral(ByVal d As DateTime) As String
            Return "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
        End Function

        ' Reads a date the way the program writes it (m/d/yyyy, US order) or as stored (ISO).
        Public Function ParseDate(ByVal text As String) As DateTime
            Dim d As DateTime
            If DateTime.TryParseExact(text.Trim(), {DateFormat, "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Return DateTime.Parse(text, US)
        End Function

        Public Function ToDate(ByVal value As Object) As DateTime
            If TypeOf value Is DateTime Then Return CType(value, DateTime)
            If TypeOf value Is Double OrElse TypeOf value Is Long Then Return DateTime.FromOADate(Convert.ToDouble(value))
            Return ParseDate(Convert.ToString(value, CultureInfo.InvariantCulture))
        End Function

        ' A quoted text that is a US date becomes a stored date (Jet and SQL Server turn such text
        ' into a date where a date is compared or stored).
        Private Function StringLiteral(ByVal body As String) As String
            If UsDateText.IsMatch(body) Then Return DateLiteral(DateTime.Parse(body, US))
            Return "'" & body & "'"
        End Function

        ' Translates one statement. jet: Jet dialect (True is -1, #date#, "text"); else SQL Server.
        Public Function Translate(ByVal sql As String, ByVal jet As Boolean) As String
            sql = SqlServerToday.Replace(sql, "AG_DATE()")
            Dim sb As New StringBuilder(sql.Length + 16)
            Dim i As Integer = 0
            Dim n As Integer = sql.Length
            While i < n
                Dim c As Char = sql(i)
                If c = "'"c OrElse (c = """"c AndAlso jet) Then
                    Dim j As Integer = i + 1
                    Dim body As New StringBuilder()
                    While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then
                                body.Append(c) : j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        body.Append(sql(j)) : j += 1
                    End While
                    sb.Append(StringLiteral(body.ToString().Replace("'", "''")))
                    ' An unclosed quote runs to the end of the statement (j reaches n), and the
                    ' stub still writes it out as a closed literal. Jet and SQL Server report a
                    ' syntax error for it instead.
                    i = j + 1
                ElseIf c = "#"c AndAlso jet Then
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    If j < 0 Then Throw New DbFailure(DbFailure.SyntaxError, "Syntax error in date in query expression.")
                    sb.Append(DateLiteral(DateTime.Parse(sql.Substring(i + 1, j - i - 1), US)))
                    i = j + 1
                ElseIf c = "["c Then
                    Dim j As Integer = sql.IndexOf("]"c, i)
                    If j < 0 Then j = n - 1
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim j As Integer = i
                    While j < n AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim word As String = sql.Substring(i, j - i)
                    Dim k As Integer = j
                    While k < n AndAlso Char.IsWhiteSpace(sql(k))
                        k += 1
                    End While
                    Dim isCall As Boolean = k < n AndAlso sql(k) = "("c
                    Dim qualified As Boolean = i > 0 AndAlso sql(i - 1) = "."c
                    If Not qualified AndAlso Not isCall AndAlso (word.Equals("True", StringComparison.OrdinalIgnoreCase)) Then
                        sb.Append(If(jet, "-1", "1"))
                    ElseIf Not qualified AndAlso Not isCall AndAlso word.Equals("False", StringComparison.OrdinalIgnoreCase) Then
                        sb.Append("0")
                    ElseIf isCall AndAlso Not qualified AndAlso Renamed.ContainsKey(word) Then
                        sb.Append(Renamed(word)).Append("(")
                        j = k + 1
                        If word.Equals("DATEDIFF", StringComparison.OrdinalIgnoreCase) Then
                            ' SQL Server names the interval bare: DATEDIFF(day, a, b)
                            Dim m As Match = Regex.Match(sql.Substring(j), "^\s*([A-Za-z]+)\s*,")
                            If m.Success Then
                                sb.Append("'").Append(m.Groups(1).Value).Append("',")
                                j += m.Length
                            End If
                        End If
                    Else
                        sb.Append(word)
                    End If
                    i = j
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        ' Jet's column types in CREATE TABLE / ALTER TABLE ADD, as SQLite column definitions whose
        ' declared types Mono.Data.Sqlite reads back as the .NET types Jet gives.
        Public Function ColumnDefinition(ByVal def As String) As String
            Dim m As Match = Regex.Match(def.Trim(), "^(\[[^\]]+\]|\w+)\s+(\w+)\s*(\(\s*\d+\s*(,\s*\d+\s*)?\))?(.*)$", RegexOptions.Singleline)
            If Not m.Success Then Return def
            Dim name As String = m.Groups(1).Value
            Dim type As String = m.Groups(2).Value.ToUpperInvariant()
            Dim size As String = m.Groups(3).Value
            Dim rest As String = m.Groups(5).Value
            Dim identity As Boolean = Regex.IsMatch(rest, "\bIDENTITY\b", RegexOptions.IgnoreCase) OrElse type = "COUNTER" OrElse type = "AUTOINCREMENT"
            rest = Regex.Replace(rest, "\bIDENTITY\b(\s*\(\s*\d+\s*,\s*\d+\s*\))?", "", RegexOptions.IgnoreCase)
            Select Case type
                Case "COUNTER", "AUTOINCREMENT", "INT", "INTEGER", "LONG"
                    If identity Then Return name & " INTEGER PRIMARY KEY AUTOINCREMENT"
                    type = "INT"
                Case "TEXT", "CHAR", "NCHAR", "NVARCHAR", "VARCHAR", "NTEXT", "MEMO", "LONGTEXT"
                    If size = "" AndAlso type <> "VARCHAR" Then type = "TEXT" Else type = "VARCHAR"
                    ' Jet compares text without regard to case.
                    size &= " COLLATE NOCASE"
                Case "BIT", "YESNO", "LOGICAL"
                    ' A Yes/No field is never Null: Null is stored as No.
                    Return name & " BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                Case "SHORT" : type = "SMALLINT"
                Case "BYTE" : type = "TINYINT"
                Case "SINGLE" : type = "REAL"
                Case "DOUBLE", "NUMBER" : type = "FLOAT"
                Case "MONEY" : type = "CURRENCY"
                Case "DATE", "TIME", "DATETIME" : type = "DATETIME"
            End Select
            Return name & " " & type & size & " " & rest.Trim()
        End Function

        ' Splits a list at the commas outside parentheses.
        Public Function SplitTopLevel(ByVal list As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim depth As Integer = 0
            Dim start As Integer = 0
            For i As Integer = 0 To list.Length - 1
                Select Case list(i)
                    Case "("c : depth += 1
                    Case ")"c : depth -= 1
                    Case ","c
                        If depth = 0 Then parts.Add(list.Substring(start, i - start)) : start = i + 1
                End Select
            Next
            parts.Add(list.Substring(start))
            Return parts
        End Function
    End Module

    <SqliteFunction(Name:="AG_LEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class LeftFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim s As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            ' Math.Max turns a negative length into 0, so LEFT('abc', -1) gives '' here. Jet and
            ' SQL Server raise an error for a negative length instead.
            Return s.Substring(0, Math.Min(s.Length, Math.Max(0, Convert.ToInt32(args(1)))))
        End Function
    End Class

    ' Date() is today at midnight; Date(x) the day of x.
    <SqliteFunction(Name:="AG_DATE", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class DateFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args.Length = 0 Then Return DateTime.Today.ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return JetSql.ToDate(args(0)).Date.ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
        End Function
    End Class

    <SqliteFunction(Name:="AG_NOW", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Public Class NowFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return DateTime.Now.ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
        End Function
    End Class

    ' ISNULL(x): whether x is Null (Jet); ISNULL(x, y): x, or y when x is Null (SQL Server).
    <SqliteFunction(Name:="AG_ISNULL", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Public Class IsNullFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim isNull As Boolean = args(0) Is Nothing OrElse TypeOf args(0) Is DBNull
            ' Both call forms work in either dialect. Jet rejects the two-argument form and SQL
            ' Server rejects the one-argument form as a wrong number of arguments.
            If args.Length = 1 Then Return If(isNull, -1, 0)
            Return If(isNull, args(1), args(0))
        End Function
    End Class

    ' DATEDIFF(interval, a, b): the number of interval boundaries from a to b.
    <SqliteFunction(Name:="AG_DATEDIFF", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Public Class DateDiffFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            For Each a As Object In args
                If a Is Nothing OrElse TypeOf a Is DBNull Then Return DBNull.Value
            Next
            Dim a1 As DateTime = JetSql.ToDate(args(1))
            Dim a2 As DateTime = JetSql.ToDate(args(2))
            Select Case Convert.ToString(args(0)).ToLowerInvariant()
                Case "d", "y", "day", "dd", "dy", "dayofyear" : Return CLng((a2.Date - a1.Date).TotalDays)
                Case "yyyy", "year", "yy" : Return CLng(a2.Year - a1.Year)
                Case "m", "month", "mm" : Return CLng((a2.Year - a1.Year) * 12 + a2.Month - a1.Month)
                Case "ww", "week", "wk" : Return CLng(Math.Floor((a2.Date.AddDays(-a2.DayOfWeek) - a1.Date.AddDays(-a1.DayOfWeek)).TotalDays / 7))
                ' CLng rounds the elapsed hours, to even at .5, so 10:59 to 11:01 gives 0 and
                ' 10:00 to 10:45 gives 1. Jet and SQL Server count hour boundaries crossed and
                ' give 1 and 0.
                Case "h", "hour", "hh" : Return CLng((a2 - a1).TotalHours)
                ' Only the intervals listed above are accepted here. Quarter, minute and second
                ' intervals, which Jet and SQL Server both accept, throw in this stub.
                Case Else : Throw New ArgumentException("Invalid procedure call: DATEDIFF interval " & Convert.ToString(args(0)))
            End Select
        End Function
    End Class
End Namespace
