' Stands in for: SQL Server's query processor for one connection. A T-SQL batch is parsed with
' ScriptDom; variables and control flow (DECLARE, SET, IF, EXEC) run here, and every query is
' translated from the DOM into SQLite SQL and run on the connection's SQLite database (the others are
' ATTACHed under their own names). What the translation does not cover raises a SQL error.
Imports System.IO
Imports System.Text
Imports Microsoft.SqlServer.TransactSql.ScriptDom
Imports Mono.Data.Sqlite

Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer, Severity As Byte
    Public LineNo As Integer = 1
    Public Sub New(number As Integer, message As String, Optional severity As Byte = 16)
        MyBase.New(message)
        Me.Number = number : Me.Severity = severity
    End Sub
End Class

Public Class Var
    Public Type As String, Value As Object = DBNull.Value
End Class

Public Class ResultSet
    Public Names As New List(Of String), Types As New List(Of String), Rows As New List(Of Object())
End Class

Public Class Session
    <ThreadStatic> Public Shared Current As Session
    Public Conn As SqliteConnection, Db As String, LoginDb As String, Login As String, Spid As Integer
    Public Out As TokenWriter, InRpc As Boolean, NoCount As Boolean
    Public TranDepth As Integer, TranId As Long, RowCount As Long
    Private ReadOnly Scopes As New Stack(Of Dictionary(Of String, Var))
    Private Capture As List(Of String)
    Private Class ReturnSignal : Inherits Exception : End Class

    Public Sub New(login As String, db As String, spid As Integer)
        Me.Login = login : Me.Spid = spid : LoginDb = Server.Canon(db) : Open(LoginDb)
    End Sub

    Private Sub Open(db As String)
        If Not Server.Exists(db) Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        Me.Db = Server.Canon(db)
        Conn = New SqliteConnection("Data Source=" & Server.FileOf(Me.Db) & ";Version=3;Default Timeout=30")
        Conn.Open()
        For Each other In Server.Names()
            If Not other.Equals(Me.Db, StringComparison.OrdinalIgnoreCase) Then NonQuery("ATTACH DATABASE " & Lit(Server.FileOf(other)) & " AS " & Q(other))
        Next
    End Sub

    Public Sub Close()
        If TranDepth > 0 Then Try : NonQuery("ROLLBACK") : Catch : End Try
        TranDepth = 0 : Conn?.Close()
    End Sub

    ''' <summary>Connection reset of a pooled connection: as freshly logged in.</summary>
    Public Sub Reset()
        Close() : Scopes.Clear() : NoCount = False : Open(LoginDb)
    End Sub

    ' ---------------------------------------------------------------- batches and statements

    Public Sub Run(text As String, Optional vars As Dictionary(Of String, Var) = Nothing)
        Dim errs As IList(Of ParseError) = Nothing
        Dim script = DirectCast(New TSql160Parser(True).Parse(New StringReader(text), errs), TSqlScript)
        If errs.Count > 0 Then Throw New SqlError(102, errs(0).Message) With {.LineNo = errs(0).Line}
        ' One variable scope serves every batch of the text, so a variable declared before GO is
        ' still visible after it; SQL Server starts each batch with no variables.
        Scopes.Push(If(vars, New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase)))
        Dim saved = Current
        Current = Me
        Try
            For Each b In script.Batches
                ExecList(b.Statements)
            Next
        Catch r As ReturnSignal
        Catch e As SqliteException
            Throw MapError(e)
        Finally
            Scopes.Pop() : Current = saved
        End Try
    End Sub

    Private Shared Function MapError(e As SqliteException) As SqlError
        Dim m = e.Message.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
        If m.StartsWith("no such table: ") Then Return New SqlError(208, "Invalid object name '" & m.Substring(15) & "'.")
        If m.StartsWith("no such column: ") Then Return New SqlError(207, "Invalid column name '" & m.Substring(16).Split("."c).Last() & "'.")
        If m.StartsWith("UNIQUE constraint failed") Then Return New SqlError(2627, "Violation of PRIMARY KEY or UNIQUE constraint (" & m & "). Cannot insert duplicate key.", 14)
        If m.StartsWith("NOT NULL constraint failed: ") Then Return New SqlError(515, "Cannot insert the value NULL into column '" & m.Substring(28) & "'; column does not allow nulls.")
        If m.StartsWith("table ") AndAlso m.EndsWith(" already exists") Then Return New SqlError(2714, "There is already an object named '" & m.Substring(6, m.Length - 21).Trim(""""c, "["c, "]"c) & "' in the database.")
        Return New SqlError(50000, "SQLite: " & m)
    End Function

    Private Sub ExecList(list As IList(Of TSqlStatement))
        For Each s In list
            Exec(s)
        Next
    End Sub

    Private Sub Exec(s As TSqlStatement)
        Select Case True
            Case TypeOf s Is SelectStatement : DoSelect(s)
            Case TypeOf s Is DeclareVariableStatement
                For Each d As DeclareVariableElement In CType(s, DeclareVariableStatement).Declarations
                    Dim v As New Var With {.Type = TypeText(d.DataType)}
                    If d.Value IsNot Nothing Then v.Value = ConvertTo(v.Type, Eval(d.Value), defaultLen:=1)
                    Scopes.Peek()(d.VariableName.Value) = v
                Next
            Case TypeOf s Is SetVariableStatement
                Dim sv = CType(s, SetVariableStatement)
                If sv.Expression Is Nothing Then Throw Unsupported(s)
                SetVar(sv.Variable.Name, EvalSql(Compound(sv.AssignmentKind, sv.Variable, X(sv.Expression))))
            Case TypeOf s Is IfStatement
                Dim i = CType(s, IfStatement)
                If Truth(i.Predicate) Then
                    Exec(i.ThenStatement)
                ElseIf i.ElseStatement IsNot Nothing Then
                    Exec(i.ElseStatement)
                End If
            Case TypeOf s Is BeginEndBlockStatement : ExecList(CType(s, BeginEndBlockStatement).StatementList.Statements)
            Case TypeOf s Is ExecuteStatement : DoExec(s)
            ' SET TRANSACTION ISOLATION LEVEL is accepted and has no effect here, whereas SQL
            ' Server changes the session's isolation level.
            Case TypeOf s Is ExecuteAsStatement, TypeOf s Is RevertStatement, TypeOf s Is SetTransactionIsolationLevelStatement
                ' Every login may do everything here: impersonation changes nothing.
            Case TypeOf s Is PredicateSetStatement
                Dim p = CType(s, PredicateSetStatement)
                ' Only FMTONLY and NOCOUNT are read; every other predicate SET option, such as
                ' ANSI_NULLS or QUOTED_IDENTIFIER, is accepted with no effect, unlike SQL Server.
                If (p.Options And SetOptions.FmtOnly) <> 0 AndAlso p.IsOn Then Throw Unsupported(s)
                If (p.Options And SetOptions.NoCount) <> 0 Then NoCount = p.IsOn
            Case TypeOf s Is BeginTransactionStatement : TranBegin()
            Case TypeOf s Is CommitTransactionStatement : TranCommit()
            Case TypeOf s Is RollbackTransactionStatement : TranRollback()
            Case TypeOf s Is InsertStatement : Dml(&HC3, InsertSql(CType(s, InsertStatement).InsertSpecification))
            Case TypeOf s Is UpdateStatement : Dml(&HC5, UpdateSql(CType(s, UpdateStatement).UpdateSpecification))
            Case TypeOf s Is DeleteStatement : Dml(&HC4, DeleteSql(CType(s, DeleteStatement).DeleteSpecification))
            Case TypeOf s Is CreateTableStatement : NonQuery(CreateTableSql(s))
            Case TypeOf s Is AlterTableAddTableElementStatement
                ' ALTER TABLE … ADD of plain columns (no constraint, default or identity).
                Dim a = CType(s, AlterTableAddTableElementStatement)
                If a.Definition.TableConstraints.Count > 0 OrElse a.Definition.Indexes.Count > 0 Then Throw Unsupported(s)
                For Each d In a.Definition.ColumnDefinitions
                    If d.Constraints.Count > 0 OrElse d.IdentityOptions IsNot Nothing OrElse d.DefaultConstraint IsNot Nothing OrElse d.ComputedColumnExpression IsNot Nothing Then Throw Unsupported(d)
                    Dim t = TypeText(d.DataType), p1, p2 As Integer
                    NonQuery("ALTER TABLE " & TableName(a.SchemaObjectName) & " ADD COLUMN " & Q(d.ColumnIdentifier.Value) & " " & t & If(IsTextType(BaseType(t, p1, p2)), " COLLATE NOCASE", ""))
                Next
            Case TypeOf s Is CreateViewStatement
                Dim v = CType(s, CreateViewStatement)
                NonQuery("CREATE VIEW " & TableName(v.SchemaObjectName) & " AS " & Query(v.SelectStatement.QueryExpression))
            Case TypeOf s Is DropTableStatement
                Dim d = CType(s, DropTableStatement)
                For Each o In d.Objects
                    NonQuery("DROP TABLE " & If(d.IsIfExists, "IF EXISTS ", "") & TableName(o))
                Next
            ' RETURN unwinds to Run, which then skips every later batch of the same text too; in
            ' SQL Server it ends only the current batch.
            Case TypeOf s Is ReturnStatement : Throw New ReturnSignal()
            Case Else : Throw Unsupported(s)
        End Select
    End Sub

    Private Sub Done(curCmd As Integer, count As Long)
        RowCount = count
        Out?.Done(If(InRpc, &HFF, &HFD), If(NoCount, 1, &H11), curCmd, count)
    End Sub

    Private Sub Dml(curCmd As Integer, sql As String)
        Done(curCmd, NonQuery(sql))
    End Sub

    Public Function NonQuery(sql As String) As Integer
        Using c As New SqliteCommand(sql, Conn)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Private Function EvalSql(expr As String) As Object
        Using c As New SqliteCommand("SELECT " & expr, Conn)
            Return c.ExecuteScalar()
        End Using
    End Function

    Private Function Eval(e As ScalarExpression) As Object
        Return EvalSql(X(e))
    End Function

    Private Function Truth(b As BooleanExpression) As Boolean
        Return CLng(EvalSql("CASE WHEN " & Bool(b) & " THEN 1 ELSE 0 END")) = 1
    End Function

    ' ---------------------------------------------------------------- transactions

    Public Sub TranBegin()
        If TranDepth = 0 Then
            NonQuery("BEGIN") : TranId += 1
            Out?.EnvBytes(8, BitConverter.GetBytes(TranId), {})
        End If
        TranDepth += 1
    End Sub

    Public Sub TranCommit()
        If TranDepth = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        TranDepth -= 1
        If TranDepth = 0 Then NonQuery("COMMIT") : Out?.EnvBytes(9, {}, BitConverter.GetBytes(TranId))
    End Sub

    Public Sub TranRollback()
        If TranDepth = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        ' A transaction or savepoint name is ignored and the whole transaction is rolled back,
        ' whereas SQL Server rolls back only to a savepoint of that name.
        TranDepth = 0 : NonQuery("ROLLBACK") : Out?.EnvBytes(10, {}, BitConverter.GetBytes(TranId))
    End Sub

    ' ---------------------------------------------------------------- variables

    Public Function GetVar(name As String) As Var
        Dim v As Var = Nothing
        If Scopes.Count = 0 OrElse Not Scopes.Peek().TryGetValue(name, v) Then Throw New SqlError(137, "Must declare the scalar variable """ & name & """.", 15)
        Return v
    End Function

    Public Function SetVar(name As String, value As Object) As Object
        Dim v = GetVar(name)
        v.Value = ConvertTo(v.Type, value, defaultLen:=1)
        Return v.Value
    End Function

    Private Function Compound(kind As AssignmentKind, v As VariableReference, rhs As String) As String
        Dim cur = X(v)
        Select Case kind
            Case AssignmentKind.Equals : Return rhs
            Case AssignmentKind.AddEquals : Return "__plus(" & cur & ", " & rhs & ")"
            Case AssignmentKind.SubtractEquals : Return "(" & cur & " - " & rhs & ")"
            Case AssignmentKind.MultiplyEquals : Return "(" & cur & " * " & rhs & ")"
            Case AssignmentKind.DivideEquals : Return "__div(" & cur & ", " & rhs & ")"
            Case AssignmentKind.ModEquals : Return "(" & cur & " % " & rhs & ")"
        End Select
        Throw New SqlError(50000, "Assignment " & kind.ToString() & " is not supported by this stand-in.")
    End Function

    ' ---------------------------------------------------------------- SELECT

    Private Sub DoSelect(s As SelectStatement)
        If s.Into IsNot Nothing OrElse s.ComputeClauses.Count > 0 OrElse s.QueryExpression.ForClause IsNot Nothing Then Throw Unsupported(s)
        Dim spec = TryCast(s.QueryExpression, QuerySpecification)
        If spec IsNot Nothing AndAlso spec.SelectElements.Any(Function(e) TypeOf e Is SelectSetVariable) Then AssignSelect(s, spec) : Return
        Dim hints As New List(Of String)
        Dim rs = Fetch(Ctes(s) & Query(s.QueryExpression, hints), hints)
        Out?.Result(rs)
        Done(&HC1, rs.Rows.Count)
    End Sub

    ''' <summary>SELECT @v = …: each row assigns in turn (so "@s = @s + col" concatenates). The row
    ''' source is a subquery with the FROM/WHERE/ORDER BY and the columns the assignments read.</summary>
    Private Sub AssignSelect(s As SelectStatement, spec As QuerySpecification)
        If spec.SelectElements.Any(Function(e) Not TypeOf e Is SelectSetVariable) Then
            Throw New SqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
        End If
        If spec.GroupByClause IsNot Nothing OrElse spec.HavingClause IsNot Nothing OrElse spec.UniqueRowFilter = UniqueRowFilter.Distinct Then Throw Unsupported(s)
        Dim cols As New List(Of String), sets As New List(Of String)
        Capture = cols
        Try
            For Each e As SelectSetVariable In spec.SelectElements
                GetVar(e.Variable.Name)
                sets.Add("__set(" & Lit(e.Variable.Name) & ", " & Compound(e.AssignmentKind, e.Variable, X(e.Expression)) & ")")
            Next
        Finally
            Capture = Nothing
        End Try
        Dim inner = "SELECT 1 AS __one" & String.Concat(cols.Select(Function(c, i) ", " & c & " AS c" & i)) & FromWhere(spec) &
            OrderBy(spec.OrderByClause) & If(spec.TopRowFilter IsNot Nothing, Limit(spec), " LIMIT -1") & " OFFSET 0"
        Dim n = 0
        Using c As New SqliteCommand(Ctes(s) & "SELECT " & String.Join(", ", sets) & " FROM (" & inner & ") AS __q", Conn), r = c.ExecuteReader()
            While r.Read()
                n += 1
            End While
        End Using
        Done(&HC1, n)
    End Sub

    Private Function Fetch(sql As String, hints As List(Of String)) As ResultSet
        Dim rs As New ResultSet()
        Using c As New SqliteCommand(sql, Conn), r = c.ExecuteReader()
            For i = 0 To r.FieldCount - 1
                Dim n = r.GetName(i), decl = r.GetDataTypeName(i)
                rs.Names.Add(If(n.StartsWith("__noname"), "", n))
                rs.Types.Add(If(Not String.IsNullOrEmpty(decl), decl, If(hints IsNot Nothing AndAlso i < hints.Count, hints(i), Nothing)))
            Next
            While r.Read()
                Dim row(r.FieldCount - 1) As Object
                For i = 0 To row.Length - 1
                    Try
                        row(i) = r.GetValue(i)
                    Catch e As FormatException
                        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
                    End Try
                Next
                rs.Rows.Add(row)
            End While
        End Using
        Return rs
    End Function

    ' ---------------------------------------------------------------- EXEC

    Private Sub DoExec(s As ExecuteStatement)
        Dim ent = s.ExecuteSpecification.ExecutableEntity
        If TypeOf ent Is ExecutableStringList Then
            Run(String.Concat(CType(ent, ExecutableStringList).Strings.Select(Function(x) ToText(Eval(x)))))
            Return
        End If
        Dim pr = TryCast(ent, ExecutableProcedureReference)
        If pr Is Nothing OrElse pr.ProcedureReference.ProcedureReference Is Nothing OrElse s.ExecuteSpecification.Variable IsNot Nothing Then Throw Unsupported(s)
        Dim name = pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value, ps = pr.Parameters
        Select Case name.ToLowerInvariant()
            Case "sp_sqlexec"
                Dim text = If(ps.Count > 0, ToText(Eval(ps(0).ParameterValue)), Nothing)
                If text IsNot Nothing Then Run(text)
            Case "sp_executesql"
                If ps.Count = 0 Then Throw New SqlError(201, "Procedure or function 'sp_executesql' expects parameter '@statement', which was not supplied.")
                Dim text = ToText(Eval(ps(0).ParameterValue))
                Dim vars As New Dictionary(Of String, Var)(StringComparer.OrdinalIgnoreCase), order As New List(Of String)
                If ps.Count > 1 Then
                    Dim decl = ToText(Eval(ps(1).ParameterValue))
                    If Not String.IsNullOrWhiteSpace(decl) Then
                        Dim errs As IList(Of ParseError) = Nothing
                        Dim sc = DirectCast(New TSql160Parser(True).Parse(New StringReader("DECLARE " & decl), errs), TSqlScript)
                        If errs.Count > 0 Then Throw New SqlError(102, errs(0).Message)
                        For Each d As DeclareVariableElement In CType(sc.Batches(0).Statements(0), DeclareVariableStatement).Declarations
                            vars(d.VariableName.Value) = New Var With {.Type = TypeText(d.DataType)} : order.Add(d.VariableName.Value)
                        Next
                    End If
                End If
                For i = 2 To ps.Count - 1
                    Dim target = If(ps(i).Variable IsNot Nothing, ps(i).Variable.Name, If(i - 2 < order.Count, order(i - 2), Nothing))
                    If target Is Nothing OrElse Not vars.ContainsKey(target) Then Throw New SqlError(8145, "Parameter " & (i + 1) & " is not a parameter for procedure sp_executesql.")
                    vars(target).Value = ConvertTo(vars(target).Type, Eval(ps(i).ParameterValue), defaultLen:=1)
                Next
                ' OUTPUT parameters are never copied back, so the caller's variables keep their
                ' values, unlike SQL Server's sp_executesql.
                If text IsNot Nothing Then Run(text, vars)
            Case Else
                ' Only sp_sqlexec and sp_executesql can be executed here; any other procedure,
                ' system ones included, gives error 2812 even where SQL Server would run it.
                Throw New SqlError(2812, "Could not find stored procedure '" & name & "'.")
        End Select
    End Sub

    ' ---------------------------------------------------------------- INSERT / UPDATE / DELETE / CREATE

    Private Function TargetOf(d As DataModificationSpecification) As String
        Dim t = TryCast(d.Target, NamedTableReference)
        If t Is Nothing OrElse d.OutputClause IsNot Nothing OrElse d.OutputIntoClause IsNot Nothing OrElse d.TopRowFilter IsNot Nothing Then Throw Unsupported(d)
        Return TableName(t.SchemaObject)
    End Function

    Private Function InsertSql(i As InsertSpecification) As String
        Dim sql = "INSERT INTO " & TargetOf(i)
        If i.Columns.Count > 0 Then sql &= " (" & String.Join(", ", i.Columns.Select(Function(c) Q(c.MultiPartIdentifier.Identifiers.Last().Value))) & ")"
        Dim v = TryCast(i.InsertSource, ValuesInsertSource), sel = TryCast(i.InsertSource, SelectInsertSource)
        If v IsNot Nothing AndAlso v.IsDefaultValues Then Return sql & " DEFAULT VALUES"
        If v IsNot Nothing Then Return sql & " VALUES " & String.Join(", ", v.RowValues.Select(Function(r) "(" & String.Join(", ", r.ColumnValues.Select(AddressOf X)) & ")"))
        If sel IsNot Nothing Then Return sql & " " & Query(sel.Select)
        Throw Unsupported(i)
    End Function

    Private Function UpdateSql(u As UpdateSpecification) As String
        Dim sets = u.SetClauses.Select(Function(c)
                                           Dim a = TryCast(c, AssignmentSetClause)
                                           If a Is Nothing OrElse a.Column Is Nothing OrElse a.Variable IsNot Nothing Then Throw Unsupported(c)
                                           Dim col = Q(a.Column.MultiPartIdentifier.Identifiers.Last().Value), rhs = X(a.NewValue)
                                           Select Case a.AssignmentKind
                                               Case AssignmentKind.Equals : Return col & " = " & rhs
                                               Case AssignmentKind.AddEquals : Return col & " = __plus(" & col & ", " & rhs & ")"
                                               Case AssignmentKind.SubtractEquals : Return col & " = (" & col & " - " & rhs & ")"
                                           End Select
                                           Throw Unsupported(c)
                                       End Function).ToList()
        Return "UPDATE " & TargetOf(u) & " SET " & String.Join(", ", sets) &
            If(u.FromClause IsNot Nothing, " FROM " & String.Join(", ", u.FromClause.TableReferences.Select(AddressOf TableRef)), "") & WhereOf(u.WhereClause)
    End Function

    Private Function DeleteSql(d As DeleteSpecification) As String
        If d.FromClause IsNot Nothing Then Throw Unsupported(d)
        Return "DELETE FROM " & TargetOf(d) & WhereOf(d.WhereClause)
    End Function

    Private Function WhereOf(w As WhereClause) As String
        If w Is Nothing Then Return ""
        If w.SearchCondition Is Nothing Then Throw Unsupported(w)
        Return " WHERE " & Bool(w.SearchCondition)
    End Function

    ''' <summary>CREATE TABLE keeps each column's SQL Server type as its declared type (SQLite keeps it in
    ''' its catalog, and result columns are typed from it); text columns compare with NOCASE.</summary>
    Private Function CreateTableSql(c As CreateTableStatement) As String
        If c.Definition Is Nothing OrElse c.Definition.Indexes.Count > 0 Then Throw Unsupported(c)
        Dim identity = c.Definition.ColumnDefinitions.Any(Function(d) d.IdentityOptions IsNot Nothing)
        Dim parts As New List(Of String)
        For Each d In c.Definition.ColumnDefinitions
            If d.ComputedColumnExpression IsNot Nothing Then Throw Unsupported(d)
            Dim t = TypeText(d.DataType), p1, p2 As Integer, bt = BaseType(t, p1, p2)
            ' An IDENTITY column becomes SQLite's autoincrementing rowid, so its seed and
            ' increment are ignored and explicit values are accepted without IDENTITY_INSERT,
            ' which SQL Server would refuse.
            Dim s = Q(d.ColumnIdentifier.Value) & " " & If(d.IdentityOptions IsNot Nothing, "INTEGER PRIMARY KEY AUTOINCREMENT", t.Replace("(max)", "(-1)"))
            ' SQLite's NOCASE folds only ASCII letters, so non-ASCII text still compares
            ' case-sensitively, unlike a case-insensitive SQL Server collation.
            If IsTextType(bt) Then s &= " COLLATE NOCASE"
            For Each k In d.Constraints
                If TypeOf k Is NullableConstraintDefinition Then
                    If Not CType(k, NullableConstraintDefinition).Nullable Then s &= " NOT NULL"
                ElseIf TypeOf k Is UniqueConstraintDefinition Then
                    ' In a table with an IDENTITY column, a PRIMARY KEY declared on another column
                    ' is kept only as UNIQUE, whereas SQL Server makes it the primary key.
                    If d.IdentityOptions Is Nothing Then s &= If(CType(k, UniqueConstraintDefinition).IsPrimaryKey AndAlso Not identity, " PRIMARY KEY", " UNIQUE")
                Else
                    Throw Unsupported(k)
                End If
            Next
            If d.DefaultConstraint IsNot Nothing Then s &= " DEFAULT (" & X(d.DefaultConstraint.Expression) & ")"
            parts.Add(s)
        Next
        For Each k In c.Definition.TableConstraints
            Dim u = TryCast(k, UniqueConstraintDefinition)
            If u Is Nothing Then Throw Unsupported(k)
            parts.Add(If(u.IsPrimaryKey AndAlso Not identity, "PRIMARY KEY (", "UNIQUE (") & String.Join(", ", u.Columns.Select(Function(x) Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")")
        Next
        Dim temp = c.SchemaObjectName.BaseIdentifier.Value.StartsWith("#")
        Return "CREATE " & If(temp, "TEMP ", "") & "TABLE " & TableName(c.SchemaObjectName) & " (" & String.Join(", ", parts) & ")"
    End Function

    ' ---------------------------------------------------------------- translation: names

    Public Shared Function Q(name As String) As String
        Return If(name.Contains("]"), """" & name.Replace("""", """""") & """", "[" & name & "]")
    End Function

    Public Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Private Shared Function TypeText(dt As DataTypeReference) As String
        If dt Is Nothing Then Return "sql_variant"
        Dim n = dt.Name.BaseIdentifier.Value.ToLowerInvariant(), p = TryCast(dt, ParameterizedDataTypeReference)
        If p IsNot Nothing AndAlso p.Parameters.Count > 0 Then n &= "(" & String.Join(",", p.Parameters.Select(Function(l) l.Value.ToLowerInvariant())) & ")"
        Return n
    End Function

    Private Function Text(f As TSqlFragment) As String
        Return String.Concat(Enumerable.Range(f.FirstTokenIndex, f.LastTokenIndex - f.FirstTokenIndex + 1).Select(Function(i) f.ScriptTokenStream(i).Text))
    End Function

    Private Function Unsupported(f As TSqlFragment) As SqlError
        Dim t = Text(f)
        Return New SqlError(50000, "Not supported by this SQL Server stand-in (" & f.GetType().Name & "): " & If(t.Length > 200, t.Substring(0, 200) & "…", t)) With {.LineNo = f.StartLine}
    End Function

    ''' <summary>SQLite schema holding a database: main for the current one, else the attached name.</summary>
    Private Function SchemaOf(db As String) As String
        If db Is Nothing OrElse db.Equals(Me.Db, StringComparison.OrdinalIgnoreCase) Then Return "main"
        If Not Server.Exists(db) Then Throw New SqlError(911, "Database '" & db & "' does not exist. Make sure that the name is entered correctly.")
        Return Server.Canon(db)
    End Function

    Private Function TableName(o As SchemaObjectName) As String
        Dim bas = o.BaseIdentifier.Value
        ' Both #name and ##name tables go into the connection's own temp schema, so other sessions
        ' never see them; SQL Server shares a ##name table with every session.
        If bas.StartsWith("#") Then Return "temp." & Q(bas)
        Dim sc = SchemaOf(o.DatabaseIdentifier?.Value)
        Return If(sc = "main", "", Q(sc) & ".") & Q(bas)
    End Function

    ''' <summary>The catalog views, read from SQLite's own catalog; Nothing for an ordinary table.</summary>
    Private Function Catalog(o As SchemaObjectName) As String
        Dim sch = If(o.SchemaIdentifier?.Value, "").ToLowerInvariant(), bas = o.BaseIdentifier.Value.ToLowerInvariant()
        If sch <> "sys" AndAlso Not bas.StartsWith("sys") Then Return Nothing
        Dim sc = SchemaOf(o.DatabaseIdentifier?.Value), m = Q(sc) & ".sqlite_master"
        Dim objs = " FROM " & m & " AS o WHERE o.type IN ('table','view') AND o.name NOT LIKE 'sqlite!_%' ESCAPE '!'"
        Dim xtype = "CASE o.type WHEN 'table' THEN 'U' ELSE 'V' END"
        Dim cols = objs.Replace(" WHERE ", " JOIN pragma_table_info(o.name, " & Lit(sc) & ") AS c WHERE ")
        Select Case sch & "." & bas
            Case ".sysobjects", "dbo.sysobjects", "sys.sysobjects"
                Return "SELECT o.name AS name, o.rowid AS id, " & xtype & " AS xtype, " & xtype & " AS type, 1 AS uid" & objs
            Case "sys.objects", "sys.tables", "sys.all_objects"
                Return "SELECT o.name AS name, o.rowid AS object_id, 1 AS schema_id, " & xtype & " AS type, CASE o.type WHEN 'table' THEN 'USER_TABLE' ELSE 'VIEW' END AS type_desc" &
                    objs & If(bas = "tables", " AND o.type = 'table'", "")
            Case ".syscolumns", "dbo.syscolumns", "sys.syscolumns"
                Return "SELECT o.rowid AS id, c.name AS name, c.cid + 1 AS colid" & cols
            Case "sys.columns", "sys.all_columns"
                Return "SELECT o.rowid AS object_id, c.name AS name, c.cid + 1 AS column_id, 1 - c.""notnull"" AS is_nullable, " &
                    "CASE WHEN c.type LIKE '%date%' THEN 61 WHEN c.type LIKE '%int%' OR c.type LIKE 'numeric%' OR c.type LIKE '%money%' THEN 56 ELSE 175 END AS system_type_id" & cols
            Case "sys.databases", ".sysdatabases", "dbo.sysdatabases", "sys.sysdatabases"
                ' database_id is the position in Names(), master first and then the others by
                ' name, so adding a database file can renumber the rest; SQL Server keeps each id
                ' fixed.
                Return String.Join(" UNION ALL ", Server.Names().Select(Function(n, i) "SELECT " & Lit(n) & " AS name, " & (i + 1) & " AS database_id"))
        End Select
        If sch = "" OrElse sch = "dbo" Then Return Nothing
        Throw New SqlError(208, "Invalid object name '" & o.SchemaIdentifier.Value & "." & o.BaseIdentifier.Value & "'.")
    End Function

    Private Function ObjectId(a As ScalarExpression) As String
        Dim sc = "main", name = X(a), sl = TryCast(a, StringLiteral)
        If sl IsNot Nothing Then
            Dim parts = sl.Value.Split("."c).Select(Function(p) p.Trim().Trim("["c, "]"c, """"c)).ToArray()
            ' Any temporary table name gives NULL, even 'tempdb..#t' for a table that exists,
            ' where SQL Server returns its id.
            If parts.Last().StartsWith("#") Then Return "NULL"
            If parts.Length >= 3 AndAlso parts(parts.Length - 3) <> "" Then sc = SchemaOf(parts(parts.Length - 3))
            name = Lit(parts.Last())
        End If
        Return "(SELECT rowid FROM " & Q(sc) & ".sqlite_master WHERE type IN ('table','view') AND name = " & name & " COLLATE NOCASE)"
    End Function

    ' ---------------------------------------------------------------- translation: queries

    Private Function Ctes(s As StatementWithCtesAndXmlNamespaces) As String
        If s.WithCtesAndXmlNamespaces Is Nothing Then Return ""
        Return "WITH " & String.Join(", ", s.WithCtesAndXmlNamespaces.CommonTableExpressions.Select(
            Function(c) Q(c.ExpressionName.Value) & If(c.Columns.Count > 0, "(" & String.Join(", ", c.Columns.Select(Function(i) Q(i.Value))) & ")", "") &
                " AS (" & Query(c.QueryExpression) & ")")) & " "
    End Function

    ''' <summary>A query; hints gets, per result column, the SQL Server type an expression has when
    ''' SQLite cannot tell it (CONVERT, GETDATE …), or "*" when the list has a star.</summary>
    Private Function Query(q As QueryExpression, Optional hints As List(Of String) = Nothing) As String
        Dim saved = Capture
        Capture = Nothing
        Try
            Dim sql As String
            If TypeOf q Is QuerySpecification Then
                Dim spec = CType(q, QuerySpecification)
                sql = "SELECT " & If(spec.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "") &
                    String.Join(", ", spec.SelectElements.Select(Function(e, i) Element(e, i, hints))) & FromWhere(spec)
                If spec.GroupByClause IsNot Nothing Then
                    If spec.GroupByClause.All OrElse spec.GroupByClause.GroupByOption <> GroupByOption.None Then Throw Unsupported(spec.GroupByClause)
                    sql &= " GROUP BY " & String.Join(", ", spec.GroupByClause.GroupingSpecifications.Select(
                        Function(g) If(TypeOf g Is ExpressionGroupingSpecification, X(CType(g, ExpressionGroupingSpecification).Expression), Throw1(g))))
                End If
                If spec.HavingClause IsNot Nothing Then sql &= " HAVING " & Bool(spec.HavingClause.SearchCondition)
            ElseIf TypeOf q Is BinaryQueryExpression Then
                Dim bq = CType(q, BinaryQueryExpression)
                Dim op = If(bq.BinaryQueryExpressionType = BinaryQueryExpressionType.Union, If(bq.All, " UNION ALL ", " UNION "),
                         If(bq.BinaryQueryExpressionType = BinaryQueryExpressionType.Except, " EXCEPT ", " INTERSECT "))
                sql = Part(bq.FirstQueryExpression, hints) & op & Part(bq.SecondQueryExpression, Nothing)
            ElseIf TypeOf q Is QueryParenthesisExpression Then
                sql = "SELECT * FROM (" & Query(CType(q, QueryParenthesisExpression).QueryExpression, hints) & ")"
            Else
                Throw Unsupported(q)
            End If
            Return sql & OrderBy(q.OrderByClause) & Limit(q)
        Finally
            Capture = saved
        End Try
    End Function

    Private Function Throw1(f As TSqlFragment) As String
        Throw Unsupported(f)
    End Function

    Private Function Part(q As QueryExpression, hints As List(Of String)) As String
        Dim sql = Query(q, hints), spec = TryCast(q, QuerySpecification)
        If q.OrderByClause IsNot Nothing OrElse (spec IsNot Nothing AndAlso spec.TopRowFilter IsNot Nothing) Then Return "SELECT * FROM (" & sql & ")"
        Return sql
    End Function

    Private Function Element(e As SelectElement, i As Integer, hints As List(Of String)) As String
        If TypeOf e Is SelectStarExpression Then
            hints?.Add("*")
            Dim qual = CType(e, SelectStarExpression).Qualifier
            Return If(qual Is Nothing, "*", String.Join(".", qual.Identifiers.Skip(Math.Max(0, qual.Count - 1)).Select(Function(x) Q(x.Value))) & ".*")
        End If
        Dim se = TryCast(e, SelectScalarExpression)
        If se Is Nothing Then Throw New SqlError(141, "A SELECT statement that assigns a value to a variable must not be combined with data-retrieval operations.", 15)
        hints?.Add(Hint(se.Expression))
        Dim sql = X(se.Expression)
        If se.ColumnName IsNot Nothing Then Return sql & " AS " & Q(se.ColumnName.Value)
        If TypeOf se.Expression Is ColumnReferenceExpression Then Return sql
        Return sql & " AS [__noname" & i & "]"
    End Function

    Private Function Hint(e As ScalarExpression) As String
        Select Case True
            Case TypeOf e Is ConvertCall : Return TypeText(CType(e, ConvertCall).DataType)
            Case TypeOf e Is CastCall : Return TypeText(CType(e, CastCall).DataType)
            Case TypeOf e Is ParenthesisExpression : Return Hint(CType(e, ParenthesisExpression).Expression)
            Case TypeOf e Is CoalesceExpression : Return Hint(CType(e, CoalesceExpression).Expressions(0))
            Case TypeOf e Is ParameterlessCall : Return If(CType(e, ParameterlessCall).ParameterlessCallType = ParameterlessCallType.CurrentTimestamp, "datetime", Nothing)
            Case TypeOf e Is VariableReference : Return GetVar(CType(e, VariableReference).Name).Type
            Case TypeOf e Is FunctionCall
                Dim f = CType(e, FunctionCall)
                Select Case f.FunctionName.Value.ToUpperInvariant()
                    Case "GETDATE", "SYSDATETIME", "DATEADD" : Return "datetime"
                    Case "ISNULL" : Return Hint(f.Parameters(0))
                End Select
        End Select
        Return Nothing
    End Function

    Private Function FromWhere(spec As QuerySpecification) As String
        Dim sql = ""
        If spec.FromClause IsNot Nothing Then sql = " FROM " & String.Join(", ", spec.FromClause.TableReferences.Select(AddressOf TableRef))
        Return sql & WhereOf(spec.WhereClause)
    End Function

    Private Function OrderBy(o As OrderByClause) As String
        If o Is Nothing Then Return ""
        Return " ORDER BY " & String.Join(", ", o.OrderByElements.Select(
            Function(e) X(e.Expression) & If(TypeOf e.Expression Is IntegerLiteral, "", " COLLATE NOCASE") & If(e.SortOrder = SortOrder.Descending, " DESC", "")))
    End Function

    Private Function Limit(q As QueryExpression) As String
        Dim spec = TryCast(q, QuerySpecification)
        If spec IsNot Nothing AndAlso spec.TopRowFilter IsNot Nothing Then
            If spec.TopRowFilter.Percent OrElse spec.TopRowFilter.WithTies Then Throw Unsupported(spec.TopRowFilter)
            Return " LIMIT " & X(spec.TopRowFilter.Expression)
        End If
        Return ""
    End Function

    Private Function TableRef(t As TableReference) As String
        Select Case True
            Case TypeOf t Is NamedTableReference
                Dim n = CType(t, NamedTableReference), al = n.Alias?.Value
                If n.TableSampleClause IsNot Nothing OrElse n.TemporalClause IsNot Nothing Then Throw Unsupported(t)
                Dim cat = Catalog(n.SchemaObject)
                If cat IsNot Nothing Then Return "(" & cat & ") AS " & Q(If(al, n.SchemaObject.BaseIdentifier.Value))
                Return TableName(n.SchemaObject) & If(al IsNot Nothing, " AS " & Q(al), "")
            Case TypeOf t Is QualifiedJoin
                Dim j = CType(t, QualifiedJoin)
                Dim kind = Select1(j.QualifiedJoinType)
                Return TableRef(j.FirstTableReference) & kind & TableRef(j.SecondTableReference) & " ON " & Bool(j.SearchCondition)
            Case TypeOf t Is UnqualifiedJoin
                Dim j = CType(t, UnqualifiedJoin)
                If j.UnqualifiedJoinType <> UnqualifiedJoinType.CrossJoin Then Throw Unsupported(t)
                Return TableRef(j.FirstTableReference) & " CROSS JOIN " & TableRef(j.SecondTableReference)
            Case TypeOf t Is QueryDerivedTable
                Dim d = CType(t, QueryDerivedTable)
                If d.Columns.Count > 0 Then Throw Unsupported(t)
                Return "(" & Query(d.QueryExpression) & ") AS " & Q(d.Alias.Value)
            Case TypeOf t Is JoinParenthesisTableReference
                Return "(" & TableRef(CType(t, JoinParenthesisTableReference).Join) & ")"
        End Select
        Throw Unsupported(t)
    End Function

    Private Shared Function Select1(k As QualifiedJoinType) As String
        Select Case k
            Case QualifiedJoinType.Inner : Return " JOIN "
            Case QualifiedJoinType.LeftOuter : Return " LEFT JOIN "
            Case QualifiedJoinType.RightOuter : Return " RIGHT JOIN "
            Case Else : Return " FULL JOIN "
        End Select
    End Function

    ' ---------------------------------------------------------------- translation: expressions

    ''' <summary>Left operand of a comparison: text compares case-insensitively, as GP's collation does.</summary>
    Private Function CI(e As ScalarExpression) As String
        Return "(" & X(e) & ") COLLATE NOCASE"
    End Function

    Private Function Bool(e As BooleanExpression) As String
        Select Case True
            Case TypeOf e Is BooleanComparisonExpression
                Dim c = CType(e, BooleanComparisonExpression), op As String
                Select Case c.ComparisonType
                    Case BooleanComparisonType.Equals : op = " = "
                    Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = " <> "
                    Case BooleanComparisonType.GreaterThan : op = " > "
                    Case BooleanComparisonType.LessThan : op = " < "
                    Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = " >= "
                    Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = " <= "
                    Case Else : Throw Unsupported(e)
                End Select
                Return "(" & CI(c.FirstExpression) & op & X(c.SecondExpression) & ")"
            Case TypeOf e Is BooleanBinaryExpression
                Dim b2 = CType(e, BooleanBinaryExpression)
                Return "(" & Bool(b2.FirstExpression) & If(b2.BinaryExpressionType = BooleanBinaryExpressionType.And, " AND ", " OR ") & Bool(b2.SecondExpression) & ")"
            Case TypeOf e Is BooleanNotExpression : Return "(NOT " & Bool(CType(e, BooleanNotExpression).Expression) & ")"
            Case TypeOf e Is BooleanParenthesisExpression : Return "(" & Bool(CType(e, BooleanParenthesisExpression).Expression) & ")"
            Case TypeOf e Is BooleanIsNullExpression
                Dim n = CType(e, BooleanIsNullExpression)
                Return "(" & X(n.Expression) & If(n.IsNot, " IS NOT NULL)", " IS NULL)")
            Case TypeOf e Is InPredicate
                Dim p = CType(e, InPredicate)
                Dim list = If(p.Subquery IsNot Nothing, Query(p.Subquery.QueryExpression), String.Join(", ", p.Values.Select(AddressOf X)))
                Return "(" & CI(p.Expression) & If(p.NotDefined, " NOT IN (", " IN (") & list & "))"
            Case TypeOf e Is LikePredicate
                Dim l = CType(e, LikePredicate)
                ' SQLite LIKE knows only %, _ and ESCAPE, so a bracket class such as [0-9] matches
                ' literally here, unlike SQL Server LIKE.
                Return "(" & X(l.FirstExpression) & If(l.NotDefined, " NOT LIKE ", " LIKE ") & X(l.SecondExpression) &
                    If(l.EscapeExpression IsNot Nothing, " ESCAPE " & X(l.EscapeExpression), "") & ")"
            Case TypeOf e Is BooleanTernaryExpression
                Dim t = CType(e, BooleanTernaryExpression)
                Return "(" & CI(t.FirstExpression) & If(t.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, " NOT BETWEEN ", " BETWEEN ") &
                    X(t.SecondExpression) & " AND " & X(t.ThirdExpression) & ")"
            Case TypeOf e Is ExistsPredicate : Return "EXISTS (" & Query(CType(e, ExistsPredicate).Subquery.QueryExpression) & ")"
        End Select
        Throw Unsupported(e)
    End Function

    Private Function X(e As ScalarExpression) As String
        Select Case True
            Case TypeOf e Is ColumnReferenceExpression
                Dim c = CType(e, ColumnReferenceExpression)
                If c.ColumnType = ColumnType.Wildcard Then Return "*"
                If c.ColumnType <> ColumnType.Regular Then Throw Unsupported(e)
                Dim ids = c.MultiPartIdentifier.Identifiers
                Dim sql = String.Join(".", ids.Skip(Math.Max(0, ids.Count - 2)).Select(Function(i) Q(i.Value)))
                If Capture Is Nothing Then Return sql
                Capture.Add(sql)
                Return "[__q].[c" & (Capture.Count - 1) & "]"
            Case TypeOf e Is Literal
                Dim l = CType(e, Literal)
                Select Case l.LiteralType
                    Case LiteralType.Integer, LiteralType.Numeric, LiteralType.Real : Return l.Value
                    Case LiteralType.Money : Return l.Value.TrimStart("$"c)
                    Case LiteralType.String : Return Lit(l.Value)
                    Case LiteralType.Null : Return "NULL"
                    Case LiteralType.Binary
                        Dim h = l.Value.Substring(2)
                        Return "X'" & If(h.Length Mod 2 = 1, "0", "") & h & "'"
                End Select
                Throw Unsupported(e)
            Case TypeOf e Is VariableReference
                Dim name = CType(e, VariableReference).Name
                GetVar(name)
                Return "__v(" & Lit(name) & ")"
            Case TypeOf e Is GlobalVariableExpression
                Select Case CType(e, GlobalVariableExpression).Name.ToUpperInvariant()
                    ' @@ROWCOUNT changes only after SELECT, INSERT, UPDATE and DELETE; SQL Server
                    ' also resets it after statements such as SET @v, SET options and BEGIN or
                    ' COMMIT TRANSACTION.
                    Case "@@ROWCOUNT" : Return RowCount.ToString()
                    Case "@@TRANCOUNT" : Return TranDepth.ToString()
                    Case "@@SPID" : Return Spid.ToString()
                    ' Always 7, whatever SET DATEFIRST says; SQL Server follows SET DATEFIRST and
                    ' the session language.
                    Case "@@DATEFIRST" : Return "7"
                    ' last_insert_rowid() follows an insert into any table, with or without
                    ' identity, and is 0 before any insert; SQL Server's @@IDENTITY ignores tables
                    ' without an identity column and is NULL until one is filled.
                    Case "@@IDENTITY" : Return "last_insert_rowid()"
                    ' Always 0: a failing statement throws here, so @@ERROR never shows the error
                    ' number SQL Server would report after it.
                    Case "@@ERROR" : Return "0"
                    ' Fixed text rather than the server or instance name SQL Server returns.
                    Case "@@SERVERNAME" : Return "'127.0.0.1'"
                    Case "@@VERSION" : Return Lit("SQL Server stand-in on SQLite " & Conn.ServerVersion)
                End Select
                Throw Unsupported(e)
            Case TypeOf e Is BinaryExpression
                Dim b2 = CType(e, BinaryExpression), l = X(b2.FirstExpression), r = X(b2.SecondExpression)
                Select Case b2.BinaryExpressionType
                    Case BinaryExpressionType.Add : Return "__plus(" & l & ", " & r & ")"
                    Case BinaryExpressionType.Subtract : Return "(" & l & " - " & r & ")"
                    Case BinaryExpressionType.Multiply : Return "(" & l & " * " & r & ")"
                    Case BinaryExpressionType.Divide : Return "__div(" & l & ", " & r & ")"
                    ' SQLite's % casts both operands to integers, so 7.5 % 2 gives 1 here but 1.5
                    ' in SQL Server.
                    Case BinaryExpressionType.Modulo : Return "(" & l & " % " & r & ")"
                    Case BinaryExpressionType.BitwiseAnd : Return "(" & l & " & " & r & ")"
                    Case BinaryExpressionType.BitwiseOr : Return "(" & l & " | " & r & ")"
                End Select
                Throw Unsupported(e)
            Case TypeOf e Is UnaryExpression
                Dim u = CType(e, UnaryExpression), v = X(u.Expression)
                Select Case u.UnaryExpressionType
                    Case UnaryExpressionType.Positive : Return v
                    Case UnaryExpressionType.Negative : Return "(-" & v & ")"
                    Case Else : Return "(~" & v & ")"
                End Select
            Case TypeOf e Is ParenthesisExpression : Return "(" & X(CType(e, ParenthesisExpression).Expression) & ")"
            Case TypeOf e Is ScalarSubquery : Return "(" & Query(CType(e, ScalarSubquery).QueryExpression) & ")"
            Case TypeOf e Is FunctionCall : Return Func(e)
            Case TypeOf e Is LeftFunctionCall : Return "__left(" & String.Join(", ", CType(e, LeftFunctionCall).Parameters.Select(AddressOf X)) & ")"
            Case TypeOf e Is RightFunctionCall : Return "__right(" & String.Join(", ", CType(e, RightFunctionCall).Parameters.Select(AddressOf X)) & ")"
            Case TypeOf e Is ConvertCall
                Dim c = CType(e, ConvertCall)
                Return "__convert(" & Lit(TypeText(c.DataType)) & ", " & X(c.Parameter) & If(c.Style IsNot Nothing, ", " & X(c.Style), "") & ")"
            Case TypeOf e Is CastCall
                Dim c = CType(e, CastCall)
                Return "__convert(" & Lit(TypeText(c.DataType)) & ", " & X(c.Parameter) & ")"
            Case TypeOf e Is IIfCall
                Dim c = CType(e, IIfCall)
                Return "(CASE WHEN " & Bool(c.Predicate) & " THEN " & X(c.ThenExpression) & " ELSE " & X(c.ElseExpression) & " END)"
            Case TypeOf e Is SearchedCaseExpression
                Dim c = CType(e, SearchedCaseExpression)
                Return "(CASE" & String.Concat(c.WhenClauses.Select(Function(w) " WHEN " & Bool(w.WhenExpression) & " THEN " & X(w.ThenExpression))) &
                    If(c.ElseExpression IsNot Nothing, " ELSE " & X(c.ElseExpression), "") & " END)"
            Case TypeOf e Is SimpleCaseExpression
                Dim c = CType(e, SimpleCaseExpression)
                Return "(CASE " & CI(c.InputExpression) & String.Concat(c.WhenClauses.Select(Function(w) " WHEN " & X(w.WhenExpression) & " THEN " & X(w.ThenExpression))) &
                    If(c.ElseExpression IsNot Nothing, " ELSE " & X(c.ElseExpression), "") & " END)"
            Case TypeOf e Is CoalesceExpression : Return "coalesce(" & String.Join(", ", CType(e, CoalesceExpression).Expressions.Select(AddressOf X)) & ")"
            Case TypeOf e Is NullIfExpression
                Dim n = CType(e, NullIfExpression)
                Return "nullif(" & X(n.FirstExpression) & ", " & X(n.SecondExpression) & ")"
            Case TypeOf e Is ParameterlessCall
                Select Case CType(e, ParameterlessCall).ParameterlessCallType
                    Case ParameterlessCallType.CurrentTimestamp : Return "__getdate()"
                    Case ParameterlessCallType.SystemUser : Return Lit(Login)
                    ' CURRENT_USER, SESSION_USER and USER are always 'dbo' here, whatever the
                    ' login, whereas SQL Server gives the database user the login maps to.
                    Case Else : Return "'dbo'"
                End Select
        End Select
        Throw Unsupported(e)
    End Function

    Private Function Func(f As FunctionCall) As String
        Dim name = f.FunctionName.Value.ToUpperInvariant(), ps = f.Parameters
        If f.CallTarget IsNot Nothing Then
            Throw New SqlError(4121, "Cannot find either column """ & Text(f.CallTarget).TrimEnd("."c) & """ or the user-defined function or aggregate """ & Text(f).Split("("c)(0) & """, or the name is ambiguous.")
        End If
        Dim args = Function() String.Join(", ", ps.Select(AddressOf X))
        Dim distinct = If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "")
        Select Case name
            Case "COUNT", "COUNT_BIG" : Return "count(" & distinct & args() & ")"
            Case "SUM", "MIN", "MAX", "AVG" : Return name & "(" & distinct & args() & ")"
            Case "ABS", "UPPER", "LOWER", "LTRIM", "RTRIM", "TRIM", "COALESCE", "NULLIF" : Return name & "(" & args() & ")"
            Case "ISNULL" : Return "ifnull(" & args() & ")"
            ' SQLite's substr counts a negative start from the end, so SUBSTRING('abcdef', -1, 3)
            ' gives 'f' here but 'a' in SQL Server.
            Case "SUBSTRING" : Return "substr(" & args() & ")"
            Case "CHAR", "NCHAR" : Return "char(" & args() & ")"
            Case "ASCII", "UNICODE" : Return "unicode(" & args() & ")"
            Case "LEN", "CHARINDEX", "REPLACE", "QUOTENAME", "ISNUMERIC", "ENCRYPTBYPASSPHRASE", "HAS_DBACCESS"
                Return "__" & name.ToLowerInvariant() & "(" & args() & ")"
            Case "GETDATE", "SYSDATETIME" : Return "__getdate()"
            Case "DATEADD", "DATEDIFF", "DATEPART"
                Dim part = If(TypeOf ps(0) Is ColumnReferenceExpression, CType(ps(0), ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value, TryCast(ps(0), Literal)?.Value)
                If part Is Nothing Then Throw Unsupported(f)
                Return "__" & name.ToLowerInvariant() & "(" & String.Join(", ", {Lit(part)}.Concat(ps.Skip(1).Select(AddressOf X))) & ")"
            Case "YEAR", "MONTH", "DAY" : Return "__datepart(" & Lit(name.ToLowerInvariant()) & ", " & args() & ")"
            ' DB_NAME, SUSER_SNAME and USER_NAME with an argument fall through to the
            ' not-supported error below, whereas SQL Server looks up the given id or sid.
            Case "DB_NAME" : If ps.Count = 0 Then Return Lit(Db)
            Case "SUSER_SNAME", "SUSER_NAME", "ORIGINAL_LOGIN" : If ps.Count = 0 Then Return Lit(Login)
            Case "USER_NAME" : If ps.Count = 0 Then Return "'dbo'"
            ' Only the name is used: a second object-type argument is ignored, so OBJECT_ID('x',
            ' 'V') finds a table here, where SQL Server gives NULL.
            Case "OBJECT_ID" : Return ObjectId(ps(0))
            Case Else
                Throw New SqlError(195, "'" & f.FunctionName.Value & "' is not a recognized built-in function name.", 15)
        End Select
        Throw Unsupported(f)
    End Function
End Class
