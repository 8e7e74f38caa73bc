' Stands in for: SQL Server's value conversions and the T-SQL built-in functions that SQLite lacks,
' registered as SQLite functions (Mono.Data.Sqlite SqliteFunction subclasses). Values inside SQLite
' are Long, Double, String, Byte() or DBNull; dates are text "yyyy-MM-dd HH:mm:ss.fff".
Imports System.Globalization
Imports Mono.Data.Sqlite

Public Module Conv
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly Day0 As New Date(1900, 1, 1)

    Public Function IsNull(o As Object) As Boolean
        Return o Is Nothing OrElse TypeOf o Is DBNull
    End Function

    ''' <summary>Base name of a SQL type text ("decimal(19,5)" gives "decimal", p1 19, p2 5; "max" gives -1).</summary>
    Public Function BaseType(type As String, ByRef p1 As Integer, ByRef p2 As Integer) As String
        p1 = 0 : p2 = 0
        Dim t = type.Trim().ToLowerInvariant(), i = t.IndexOf("("c)
        If i < 0 Then Return t
        Dim ps = t.Substring(i + 1).TrimEnd(")"c).Split(","c)
        p1 = If(ps(0).Trim() = "max", -1, CInt(Val(ps(0))))
        If ps.Length > 1 Then p2 = CInt(Val(ps(1)))
        Return t.Substring(0, i).Trim()
    End Function

    Public Function IsTextType(b As String) As Boolean
        Return b = "char" OrElse b = "varchar" OrElse b = "nchar" OrElse b = "nvarchar" OrElse b = "text" OrElse
            b = "ntext" OrElse b = "sysname" OrElse b = "uniqueidentifier" OrElse b = "xml"
    End Function

    Public Function ToText(o As Object) As String
        If IsNull(o) Then Return Nothing
        If TypeOf o Is String Then Return o
        If TypeOf o Is Double OrElse TypeOf o Is Single Then Return CDbl(o).ToString("R", Inv)
        If TypeOf o Is Date Then Return DateText(o)
        If TypeOf o Is Boolean Then Return If(o, "1", "0")
        If TypeOf o Is Byte() Then Return "0x" & BitConverter.ToString(o).Replace("-", "")
        Return Convert.ToString(o, Inv)
    End Function

    Public Function DateText(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Private ReadOnly IsoFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm",
        "yyyy-MM-dd", "yyyy-MM-dd'T'HH:mm:ss.FFFFFFF", "yyyy-MM-dd'T'HH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyy/MM/dd"}
    Private ReadOnly DmyFormats As String() = {"d/M/yyyy", "d/M/yyyy H:mm:ss", "d.M.yyyy", "d-M-yyyy", "d/M/yy"}
    Private ReadOnly MdyFormats As String() = {"M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy h:mm tt", "M-d-yyyy", "M/d/yy"}

    Public Function TryDate(o As Object, style As Integer, ByRef d As Date) As Boolean
        If TypeOf o Is Date Then d = o : Return True
        If TypeOf o Is Long OrElse TypeOf o Is Integer OrElse TypeOf o Is Double Then d = Day0.AddDays(CDbl(o)) : Return True
        If Not TypeOf o Is String Then Return False
        Dim s = CStr(o).Trim()
        If Date.TryParseExact(s, IsoFormats, Inv, DateTimeStyles.None, d) Then Return True
        If (style = 3 OrElse style = 103 OrElse style = 4 OrElse style = 104 OrElse style = 5 OrElse style = 105) AndAlso
            Date.TryParseExact(s, DmyFormats, Inv, DateTimeStyles.None, d) Then Return True
        If Date.TryParseExact(s, MdyFormats, Inv, DateTimeStyles.None, d) Then Return True
        Return Date.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    Public Function ToDate(o As Object, Optional style As Integer = 0) As Date
        Dim d As Date
        If Not TryDate(o, style, d) Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
        Return d
    End Function

    Public Function FormatDate(d As Date, style As Integer) As String
        Select Case style
            Case 1 : Return d.ToString("MM/dd/yy", Inv)
            Case 101 : Return d.ToString("MM/dd/yyyy", Inv)
            Case 3 : Return d.ToString("dd/MM/yy", Inv)
            Case 103 : Return d.ToString("dd/MM/yyyy", Inv)
            Case 102 : Return d.ToString("yyyy.MM.dd", Inv)
            Case 104 : Return d.ToString("dd.MM.yyyy", Inv)
            Case 105 : Return d.ToString("dd-MM-yyyy", Inv)
            Case 110 : Return d.ToString("MM-dd-yyyy", Inv)
            Case 111 : Return d.ToString("yyyy/MM/dd", Inv)
            Case 12 : Return d.ToString("yyMMdd", Inv)
            Case 112 : Return d.ToString("yyyyMMdd", Inv)
            Case 8, 108 : Return d.ToString("HH:mm:ss", Inv)
            Case 20, 120 : Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
            Case 21, 121 : Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Case 23 : Return d.ToString("yyyy-MM-dd", Inv)
            Case 126 : Return d.ToString("yyyy-MM-dd'T'HH:mm:ss.fff", Inv)
            Case 0, 100
                Dim h = d.Hour Mod 12
                Return d.ToString("MMM", Inv) & " " & d.Day.ToString().PadLeft(2) & " " & d.Year & " " &
                    If(h = 0, 12, h).ToString().PadLeft(2) & d.ToString(":mm", Inv) & If(d.Hour < 12, "AM", "PM")
        End Select
        Throw New SqlError(281, style & " is not a valid style number when converting from datetime to a character string.")
    End Function

    Private Function ConvFail(o As Object, target As String) As SqlError
        Return New SqlError(245, "Conversion failed when converting the varchar value '" & ToText(o) & "' to data type " & target & ".")
    End Function

    ''' <summary>CONVERT/CAST and assignment to a declared type. defaultLen is the length of char types
    ''' written without one (30 in CONVERT/CAST, 1 in DECLARE).</summary>
    Public Function ConvertTo(type As String, v As Object, Optional style As Integer = -1, Optional defaultLen As Integer = 30) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim p1, p2 As Integer, b = BaseType(type, p1, p2), d As Date
        If TypeOf v Is Boolean Then v = If(v, 1L, 0L)
        If TypeOf v Is Date AndAlso Not IsTextType(b) Then v = DateText(v)
        Select Case b
            Case "int", "bigint", "smallint", "tinyint", "integer"
                If TypeOf v Is String Then
                    Dim l As Long
                    ' Every integer type becomes a Long here, and its range is never checked.
                    ' CONVERT(tinyint, '300') gives 300 here, where SQL Server raises an
                    ' arithmetic overflow error.
                    If Long.TryParse(CStr(v).Trim(), NumberStyles.AllowLeadingSign Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, Inv, l) Then Return l
                    Throw ConvFail(v, b)
                End If
                If TypeOf v Is Byte() Then Throw ConvFail(v, b)
                Return CLng(Fix(Convert.ToDecimal(v, Inv)))
            Case "bit"
                If TypeOf v Is String Then
                    Select Case CStr(v).Trim().ToLowerInvariant()
                        Case "1", "true" : Return 1L
                        Case "0", "false" : Return 0L
                    End Select
                    Throw ConvFail(v, b)
                End If
                Return If(Convert.ToDouble(v, Inv) <> 0, 1L, 0L)
            Case "decimal", "numeric", "money", "smallmoney", "dec", "float", "real"
                Dim x As Double
                If TypeOf v Is String Then
                    If Not Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, x) Then Throw New SqlError(8114, "Error converting data type varchar to " & b & ".")
                Else
                    x = Convert.ToDouble(v, Inv)
                End If
                If b = "float" OrElse b = "real" Then Return x
                Dim scale = If(b.EndsWith("money"), 4, p2)
                ' Only the scale is applied; the precision p1 is ignored and the result is a
                ' Double. CAST(12345 AS decimal(3,0)) gives 12345 here, where SQL Server raises an
                ' arithmetic overflow error.
                Return Math.Round(x, Math.Min(scale, 15), MidpointRounding.AwayFromZero)
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname", "uniqueidentifier", "xml"
                Dim s As String
                ' A style is also applied to text that parses as a date, unlike SQL Server, which
                ' ignores the style for character input. CONVERT(varchar, '2020-01-05', 103) gives
                ' "05/01/2020" here, but SQL Server returns '2020-01-05' unchanged.
                If style > 0 AndAlso (TypeOf v Is Date OrElse TypeOf v Is String) AndAlso TryDate(v, 0, d) Then
                    s = FormatDate(d, style)
                Else
                    s = ToText(v)
                End If
                Dim n = If(p1 = 0, If(b = "sysname", 128, defaultLen), p1)
                If n > 0 AndAlso s.Length > n Then s = s.Substring(0, n)
                If n > 0 AndAlso (b = "char" OrElse b = "nchar") Then s = s.PadRight(n)
                Return s
            Case "date" : Return ToDate(v, style).ToString("yyyy-MM-dd", Inv)
            Case "datetime", "smalldatetime", "datetime2", "datetimeoffset" : Return DateText(ToDate(v, style))
            Case "time" : Return ToDate(v, style).ToString("HH:mm:ss.fff", Inv)
            Case "varbinary", "binary", "image", "timestamp", "rowversion"
                If TypeOf v Is Byte() Then Return v
                ' Non-binary values become the UTF-8 bytes of their text. CAST(1 AS varbinary)
                ' gives 0x31 here, where SQL Server gives the int's own four bytes, 0x00000001.
                Return Text.Encoding.UTF8.GetBytes(ToText(v))
            Case "sql_variant" : Return v
        End Select
        Throw New SqlError(243, "Type " & type & " is not a defined system type.")
    End Function

    Public Function Num(o As Object) As Object
        If TypeOf o Is Long OrElse TypeOf o Is Double Then Return o
        If TypeOf o Is String Then
            Dim l As Long, x As Double, s = CStr(o).Trim()
            If Long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, l) Then Return l
            If Double.TryParse(s, NumberStyles.Float, Inv, x) Then Return x
            Throw ConvFail(o, "int")
        End If
        Return Convert.ToDouble(o, Inv)
    End Function

    ''' <summary>T-SQL "+": concatenation when both sides are text, else numeric addition (text is
    ''' converted to a number, as SQL Server converts it to int), or days added to a date.</summary>
    Public Function Plus(a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        If TypeOf a Is String AndAlso TypeOf b Is String Then Return CStr(a) & CStr(b)
        If TypeOf a Is Byte() AndAlso TypeOf b Is Byte() Then Return CType(a, Byte()).Concat(CType(b, Byte())).ToArray()
        Dim d As Date, x As Double
        If TypeOf a Is String AndAlso Not Double.TryParse(CStr(a), NumberStyles.Float, Inv, x) AndAlso TryDate(a, 0, d) Then Return DateText(d.AddDays(Convert.ToDouble(b, Inv)))
        ' Num also accepts decimal text. '1.5' + 1 gives 2.5 here, where SQL Server fails to
        ' convert '1.5' to int.
        a = Num(a) : b = Num(b)
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) + CLng(b)
        Return CDbl(a) + CDbl(b)
    End Function

    Public Function Divide(a As Object, b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        a = Num(a) : b = Num(b)
        If CDbl(b) = 0 Then Throw New SqlError(8134, "Divide by zero error encountered.")
        If TypeOf a Is Long AndAlso TypeOf b Is Long Then Return CLng(a) \ CLng(b)
        Return CDbl(a) / CDbl(b)
    End Function

    Public Function DatePartName(p As String) As String
        Select Case p.ToLowerInvariant()
            Case "yy", "yyyy", "year" : Return "year"
            Case "qq", "q", "quarter" : Return "quarter"
            Case "mm", "m", "month" : Return "month"
            Case "dy", "y", "dayofyear" : Return "dayofyear"
            Case "dd", "d", "day" : Return "day"
            Case "wk", "ww", "week" : Return "week"
            Case "dw", "w", "weekday" : Return "weekday"
            Case "hh", "hour" : Return "hour"
            Case "mi", "n", "minute" : Return "minute"
            Case "ss", "s", "second" : Return "second"
            Case "ms", "millisecond" : Return "millisecond"
        End Select
        Throw New SqlError(155, "'" & p & "' is not a recognized datepart option.")
    End Function

    Public Function DateAdd(part As String, n As Object, v As Object) As Object
        If IsNull(n) OrElse IsNull(v) Then Return DBNull.Value
        Dim d = ToDate(v), k = CLng(Fix(Convert.ToDouble(Num(n), Inv))), r As Date
        Select Case DatePartName(part)
            Case "year" : r = d.AddYears(k)
            Case "quarter" : r = d.AddMonths(3 * k)
            Case "month" : r = d.AddMonths(k)
            Case "dayofyear", "day", "weekday" : r = d.AddDays(k)
            Case "week" : r = d.AddDays(7 * k)
            Case "hour" : r = d.AddHours(k)
            Case "minute" : r = d.AddMinutes(k)
            Case "second" : r = d.AddSeconds(k)
            Case Else : r = d.AddMilliseconds(k)
        End Select
        ' A 10-character string argument keeps only its date, even for hour, minute or second
        ' parts. DATEADD(hour, 5, '2020-01-01') gives '2020-01-01' here, while SQL Server returns
        ' datetime for string literals, '2020-01-01 05:00:00.000'.
        If TypeOf v Is String AndAlso CStr(v).Trim().Length = 10 Then Return r.ToString("yyyy-MM-dd", Inv)
        Return DateText(r)
    End Function

    Public Function DateDiff(part As String, x As Object, y As Object) As Object
        If IsNull(x) OrElse IsNull(y) Then Return DBNull.Value
        Dim a = ToDate(x), b = ToDate(y)
        Select Case DatePartName(part)
            Case "year" : Return CLng(b.Year - a.Year)
            Case "quarter" : Return CLng((b.Year - a.Year) * 4 + (b.Month - 1) \ 3 - (a.Month - 1) \ 3)
            Case "month" : Return CLng((b.Year - a.Year) * 12 + b.Month - a.Month)
            Case "dayofyear", "day", "weekday" : Return CLng((b.Date - a.Date).TotalDays)
            Case "week" : Return CLng((b.Date.AddDays(-b.DayOfWeek) - a.Date.AddDays(-a.DayOfWeek)).TotalDays) \ 7
            Case "hour" : Return CLng((Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)).TotalHours)
            Case "minute" : Return CLng((Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)).TotalMinutes)
            Case "second" : Return CLng((Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)).TotalSeconds)
            Case Else : Return CLng((b - a).TotalMilliseconds)
        End Select
    End Function

    Private Function Trunc(d As Date, unit As Long) As Date
        Return New Date(d.Ticks - d.Ticks Mod unit)
    End Function

    Public Function DatePart(part As String, v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Dim d = ToDate(v)
        Select Case DatePartName(part)
            Case "year" : Return CLng(d.Year)
            Case "quarter" : Return CLng((d.Month - 1) \ 3 + 1)
            Case "month" : Return CLng(d.Month)
            Case "dayofyear" : Return CLng(d.DayOfYear)
            Case "day" : Return CLng(d.Day)
            ' The week and weekday parts always count from Sunday, as SQL Server does under
            ' DATEFIRST 7. Nothing here reads SET DATEFIRST, so other settings give SQL Server's
            ' other numbering only there.
            Case "week" : Return CLng((d.DayOfYear + CInt(New Date(d.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            Case "weekday" : Return CLng(d.DayOfWeek) + 1
            Case "hour" : Return CLng(d.Hour)
            Case "minute" : Return CLng(d.Minute)
            Case "second" : Return CLng(d.Second)
            Case Else : Return CLng(d.Millisecond)
        End Select
    End Function

    Public Function IndexOfCI(s As String, find As String, start As Integer) As Integer
        Return s.IndexOf(find, start, StringComparison.OrdinalIgnoreCase)
    End Function
End Module

''' <summary>Base of the registered functions: turns the result into a value SQLite can hold.</summary>
Public MustInherit Class Fn
    Inherits SqliteFunction
    Protected MustOverride Function Run(a As Object()) As Object
    Public Overrides Function Invoke(args As Object()) As Object
        Dim r = Run(args)
        If IsNull(r) Then Return DBNull.Value
        If TypeOf r Is Boolean Then Return If(r, 1L, 0L)
        If TypeOf r Is Integer Then Return CLng(r)
        If TypeOf r Is Decimal Then Return CDbl(r)
        If TypeOf r Is Date Then Return DateText(r)
        Return r
    End Function

    Protected Shared Function Txt(o As Object) As String
        Return ToText(o)
    End Function

    Protected Shared Function I(o As Object) As Integer
        Return CInt(Fix(Convert.ToDouble(Num(o), Inv)))
    End Function

    Public Shared Sub RegisterAll()
        For Each t In GetType(Fn).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(Fn)) AndAlso Not t.IsAbstract Then SqliteFunction.RegisterFunction(t)
        Next
    End Sub
End Class

' Variables of the running batch (see Session).
<SqliteFunction(Name:="__v", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FGetVar : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return Session.Current.GetVar(a(0)).Value
    End Function
End Class
<SqliteFunction(Name:="__set", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FSetVar : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return Session.Current.SetVar(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="__plus", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FPlus : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return Plus(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="__div", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FDiv : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return Divide(a(0), a(1))
    End Function
End Class
<SqliteFunction(Name:="__convert", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FConvert : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return ConvertTo(a(0), a(1), If(a.Length > 2 AndAlso Not IsNull(a(2)), I(a(2)), -1))
    End Function
End Class
<SqliteFunction(Name:="__len", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FLen : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) Then Return Nothing
        Return Txt(a(0)).TrimEnd(" "c).Length
    End Function
End Class
<SqliteFunction(Name:="__left", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FLeft : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        Dim s = Txt(a(0)), n = I(a(1))
        If n < 0 Then Throw New SqlError(536, "Invalid length parameter passed to the left function.")
        Return s.Substring(0, Math.Min(n, s.Length))
    End Function
End Class
<SqliteFunction(Name:="__right", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FRight : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        Dim s = Txt(a(0)), n = I(a(1))
        If n < 0 Then Throw New SqlError(536, "Invalid length parameter passed to the right function.")
        Return s.Substring(s.Length - Math.Min(n, s.Length))
    End Function
End Class
<SqliteFunction(Name:="__charindex", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FCharIndex : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        Dim s = Txt(a(1)), start = If(a.Length > 2 AndAlso Not IsNull(a(2)), Math.Max(I(a(2)), 1), 1)
        If start > s.Length Then Return 0
        Return IndexOfCI(s, Txt(a(0)), start - 1) + 1
    End Function
End Class
<SqliteFunction(Name:="__replace", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class FReplace : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) OrElse IsNull(a(1)) OrElse IsNull(a(2)) Then Return Nothing
        Dim s = Txt(a(0)), f = Txt(a(1)), r = Txt(a(2)), sb As New Text.StringBuilder(), p = 0
        If f = "" Then Return s
        Do
            Dim k = IndexOfCI(s, f, p)
            If k < 0 Then Exit Do
            sb.Append(s, p, k - p).Append(r) : p = k + f.Length
        Loop
        Return sb.Append(s.Substring(p)).ToString()
    End Function
End Class
<SqliteFunction(Name:="__quotename", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FQuoteName : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) Then Return Nothing
        Dim s = Txt(a(0)), q = If(a.Length > 1, Txt(a(1)), "[")
        If s.Length > 128 OrElse q Is Nothing Then Return Nothing
        Select Case q
            Case "[", "]" : Return "[" & s.Replace("]", "]]") & "]"
            Case "'", """", "`" : Return q & s.Replace(q, q & q) & q
        End Select
        Return Nothing
    End Function
End Class
<SqliteFunction(Name:="__isnumeric", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FIsNumeric : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Dim x As Double
        If IsNull(a(0)) Then Return 0
        If TypeOf a(0) Is Long OrElse TypeOf a(0) Is Double Then Return 1
        ' Parsing uses the invariant culture, whose currency symbol is not "$". So
        ' ISNUMERIC('$12') gives 0 here, where SQL Server returns 1.
        Return If(Double.TryParse(Txt(a(0)).Trim(), NumberStyles.Any, Inv, x), 1, 0)
    End Function
End Class
<SqliteFunction(Name:="__getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
Public Class FGetDate : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return Date.Now
    End Function
End Class
<SqliteFunction(Name:="__dateadd", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class FDateAdd : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return DateAdd(a(0), a(1), a(2))
    End Function
End Class
<SqliteFunction(Name:="__datediff", Arguments:=3, FuncType:=FunctionType.Scalar)>
Public Class FDateDiff : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return DateDiff(a(0), a(1), a(2))
    End Function
End Class
<SqliteFunction(Name:="__datepart", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class FDatePart : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        Return DatePart(a(0), a(1))
    End Function
End Class
' ENCRYPTBYPASSPHRASE: some varbinary (callers never read it back).
<SqliteFunction(Name:="__encryptbypassphrase", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Public Class FEncrypt : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If a.Length < 2 OrElse IsNull(a(0)) OrElse IsNull(a(1)) Then Return Nothing
        ' The bytes are four fixed bytes plus a random GUID and do not depend on the passphrase or
        ' the cleartext. In SQL Server, DECRYPTBYPASSPHRASE can recover the input; here nothing
        ' can.
        Return New Byte() {1, 0, 0, 0}.Concat(Guid.NewGuid().ToByteArray()).ToArray()
    End Function
End Class
<SqliteFunction(Name:="__has_dbaccess", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class FHasDbAccess : Inherits Fn
    Protected Overrides Function Run(a As Object()) As Object
        If IsNull(a(0)) OrElse Not Server.Exists(Txt(a(0))) Then Return Nothing
        ' Any name for which Server.Exists is true gives 1. SQL Server's HAS_DBACCESS returns 0
        ' when the user has no access to an existing database.
        Return 1
    End Function
End Class
