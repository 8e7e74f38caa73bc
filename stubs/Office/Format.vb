' Stand-in for Excel and VSTO as the add-in sees them: Excel's formatting objects (Microsoft.Office.Interop.Excel):
' font, interior, borders, data validation, conditional formats, comments. They keep what they are given so
' it can be read back; nothing is drawn or evaluated.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>Where a formatting object keeps its values: on the cells of a range, or in a dictionary of its own.</summary>
    Friend Class Bag
        Private ReadOnly _r As Range
        Private ReadOnly _own As Dictionary(Of String, Object)
        Private ReadOnly _pre As String

        Friend Sub New(r As Range, prefix As String)
            _r = r
            _pre = prefix
        End Sub
        Friend Sub New(own As Dictionary(Of String, Object), prefix As String)
            _own = own
            _pre = prefix
        End Sub
        Friend Function G(key As String, Optional dflt As Object = Nothing) As Object
            ' A range-backed value is read from the range's top-left cell alone (Range.F asks the
            ' sheet for R1, C1), so a box whose cells were formatted differently reports that one
            ' cell's value; Excel gives Null for such mixed properties.
            If _r IsNot Nothing Then Return _r.F(_pre & key, dflt)
            Dim v As Object = Nothing
            Return If(_own.TryGetValue(_pre & key, v), v, dflt)
        End Function
        Friend Sub S(key As String, v As Object)
            If _r IsNot Nothing Then _r.SetF(_pre & key, v) Else _own(_pre & key) = v
        End Sub

        ''' <summary>Forgets every value under this prefix.</summary>
        Friend Sub Clear()
            If _r IsNot Nothing Then _r.SetF(_pre & "*", Nothing) Else _own.Clear()
        End Sub
    End Class

    Public Class Font
        Private ReadOnly B As Bag

        Friend Sub New(b As Bag)
            Me.B = b
        End Sub
        Public Property Name As Object
            Get
                Return B.G("Name", "Calibri")
            End Get
            Set(value As Object)
                B.S("Name", value)
            End Set
        End Property
        Public Property Size As Object
            Get
                Return B.G("Size", 11.0)
            End Get
            Set(value As Object)
                B.S("Size", value)
            End Set
        End Property
        Public Property Bold As Object
            Get
                Return B.G("Bold", False)
            End Get
            Set(value As Object)
                B.S("Bold", value)
            End Set
        End Property
        Public Property Color As Object
            Get
                Return B.G("Color", 0)
            End Get
            Set(value As Object)
                B.S("Color", value)
            End Set
        End Property
        Public Property Strikethrough As Object
            Get
                Return B.G("Strikethrough", False)
            End Get
            Set(value As Object)
                B.S("Strikethrough", value)
            End Set
        End Property
        Public Property Superscript As Object
            Get
                Return B.G("Superscript", False)
            End Get
            Set(value As Object)
                B.S("Superscript", value)
            End Set
        End Property
        Public Property Subscript As Object
            Get
                Return B.G("Subscript", False)
            End Get
            Set(value As Object)
                B.S("Subscript", value)
            End Set
        End Property
        Public Property OutlineFont As Object
            Get
                Return B.G("OutlineFont", False)
            End Get
            Set(value As Object)
                B.S("OutlineFont", value)
            End Set
        End Property
        Public Property Shadow As Object
            Get
                Return B.G("Shadow", False)
            End Get
            Set(value As Object)
                B.S("Shadow", value)
            End Set
        End Property
        Public Property Underline As Object
            Get
                Return B.G("Underline", XlUnderlineStyle.xlUnderlineStyleNone)
            End Get
            Set(value As Object)
                B.S("Underline", value)
            End Set
        End Property
        Public Property ThemeColor As Object
            Get
                Return B.G("ThemeColor")
            End Get
            Set(value As Object)
                B.S("ThemeColor", value)
            End Set
        End Property
        Public Property TintAndShade As Object
            Get
                Return B.G("TintAndShade", 0)
            End Get
            Set(value As Object)
                B.S("TintAndShade", value)
            End Set
        End Property
        Public Property ThemeFont As Object
            Get
                Return B.G("ThemeFont")
            End Get
            Set(value As Object)
                B.S("ThemeFont", value)
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly B As Bag

        Friend Sub New(r As Range)
            B = New Bag(r, "Interior.")
        End Sub

        ''' <summary>As given: an RGB number or a System.Drawing.Color (16777215, white, until set).</summary>
        Public Property Color As Object
            Get
                Return B.G("Color", 16777215)
            End Get
            Set(value As Object)
                B.S("Color", value)
            End Set
        End Property
        Public Property Pattern As Object
            Get
                Return B.G("Pattern", XlLineStyle.xlLineStyleNone)
            End Get
            Set(value As Object)
                B.S("Pattern", value)
            End Set
        End Property
        Public Property PatternColorIndex As Object
            Get
                Return B.G("PatternColorIndex", XlPattern.xlPatternAutomatic)
            End Get
            Set(value As Object)
                B.S("PatternColorIndex", value)
            End Set
        End Property
        Public Property TintAndShade As Object
            Get
                Return B.G("TintAndShade", 0)
            End Get
            Set(value As Object)
                B.S("TintAndShade", value)
            End Set
        End Property
        Public Property PatternTintAndShade As Object
            Get
                Return B.G("PatternTintAndShade", 0)
            End Get
            Set(value As Object)
                B.S("PatternTintAndShade", value)
            End Set
        End Property

        ''' <summary>The gradient of the cells (made on first use).</summary>
        Public ReadOnly Property Gradient As LinearGradient
            Get
                Dim g As LinearGradient = TryCast(B.G("Gradient"), LinearGradient)
                If g Is Nothing Then
                    g = New LinearGradient()
                    B.S("Gradient", g)
                End If
                Return g
            End Get
        End Property
    End Class

    Public Class LinearGradient
        Public Property Degree As Double
        Public ReadOnly Property ColorStops As New ColorStops()
    End Class

    Public Class ColorStops
        Private ReadOnly _list As New List(Of ColorStop)

        Public Sub Clear()
            _list.Clear()
        End Sub
        Public Function Add(Position As Double) As ColorStop
            Dim c As New ColorStop With {.Position = Position}
            _list.Add(c)
            Return c
        End Function
    End Class

    Public Class ColorStop
        Public Property Position As Double
        Public Property Color As Object
        Public Property ThemeColor As Object
        Public Property TintAndShade As Object
    End Class

    Public Class Borders
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub
        Default Public ReadOnly Property Item(Index As XlBordersIndex) As Border
            Get
                Return New Border(New Bag(_r, "Borders(" & CInt(Index) & ")."))
            End Get
        End Property
    End Class

    Public Class Border
        Private ReadOnly B As Bag

        Friend Sub New(b As Bag)
            Me.B = b
        End Sub
        Public Property LineStyle As Object
            Get
                Return B.G("LineStyle", XlLineStyle.xlLineStyleNone)
            End Get
            Set(value As Object)
                B.S("LineStyle", value)
            End Set
        End Property
        Public Property ColorIndex As Object
            Get
                Return B.G("ColorIndex")
            End Get
            Set(value As Object)
                B.S("ColorIndex", value)
            End Set
        End Property
        Public Property TintAndShade As Object
            Get
                Return B.G("TintAndShade", 0)
            End Get
            Set(value As Object)
                B.S("TintAndShade", value)
            End Set
        End Property
        Public Property Weight As Object
            Get
                Return B.G("Weight", XlBorderWeight.xlThin)
            End Get
            Set(value As Object)
                B.S("Weight", value)
            End Set
        End Property
    End Class

    ''' <summary>The data validation of the cells; Add fails where there is one already, as in Excel.</summary>
    Public Class Validation
        Private ReadOnly B As Bag

        Friend Sub New(r As Range)
            B = New Bag(r, "Validation.")
        End Sub
        Public Sub Add(Type As XlDVType, Optional AlertStyle As Object = Nothing, Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing, Optional Formula2 As Object = Nothing)
            If B.G("Type") IsNot Nothing Then Throw New InvalidOperationException("Application-defined or object-defined error")
            B.S("Type", Type)
            B.S("AlertStyle", If(Given(AlertStyle), AlertStyle, XlDVAlertStyle.xlValidAlertStop))
            B.S("Operator", If(Given([Operator]), [Operator], XlFormatConditionOperator.xlBetween))
            B.S("Formula1", If(Given(Formula1), Formula1, Nothing))
            B.S("Formula2", If(Given(Formula2), Formula2, Nothing))
        End Sub
        Public Sub Delete()
            B.Clear()
        End Sub
        Public ReadOnly Property Type As Object
            Get
                ' Gives Nothing when Add has not been called, whereas Excel raises a run-time
                ' error when Type is read on cells that have no data validation.
                Return B.G("Type")
            End Get
        End Property
        Public ReadOnly Property AlertStyle As Object
            Get
                Return B.G("AlertStyle")
            End Get
        End Property
        Public ReadOnly Property [Operator] As Object
            Get
                Return B.G("Operator")
            End Get
        End Property
        Public ReadOnly Property Formula1 As Object
            Get
                Return B.G("Formula1")
            End Get
        End Property
        Public ReadOnly Property Formula2 As Object
            Get
                Return B.G("Formula2")
            End Get
        End Property
        Public Property IgnoreBlank As Object
            Get
                Return B.G("IgnoreBlank", True)
            End Get
            Set(value As Object)
                B.S("IgnoreBlank", value)
            End Set
        End Property
        Public Property InCellDropdown As Object
            Get
                Return B.G("InCellDropdown", True)
            End Get
            Set(value As Object)
                B.S("InCellDropdown", value)
            End Set
        End Property
        Public Property ShowInput As Object
            Get
                Return B.G("ShowInput", True)
            End Get
            Set(value As Object)
                B.S("ShowInput", value)
            End Set
        End Property
        Public Property ShowError As Object
            Get
                Return B.G("ShowError", True)
            End Get
            Set(value As Object)
                B.S("ShowError", value)
            End Set
        End Property
        Public Property InputTitle As Object
            Get
                Return B.G("InputTitle", "")
            End Get
            Set(value As Object)
                B.S("InputTitle", value)
            End Set
        End Property
        Public Property ErrorTitle As Object
            Get
                Return B.G("ErrorTitle", "")
            End Get
            Set(value As Object)
                B.S("ErrorTitle", value)
            End Set
        End Property
        Public Property InputMessage As Object
            Get
                Return B.G("InputMessage", "")
            End Get
            Set(value As Object)
                B.S("InputMessage", value)
            End Set
        End Property
        Public Property ErrorMessage As Object
            Get
                Return B.G("ErrorMessage", "")
            End Get
            Set(value As Object)
                B.S("ErrorMessage", value)
            End Set
        End Property
    End Class

    ''' <summary>The conditional formats that touch a range, first priority first.</summary>
    Public Class FormatConditions
        Private ReadOnly _r As Range

        Friend Sub New(r As Range)
            _r = r
        End Sub
        Private Function Items() As List(Of FormatCondition)
            Return _r.Sheet.Conds.Where(Function(c) c.A(0) <= _r.R2 AndAlso c.A(2) >= _r.R1 AndAlso c.A(1) <= _r.C2 AndAlso c.A(3) >= _r.C1).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Items().Count
            End Get
        End Property

        ''' <summary>A condition by 1-based index (an Object, as Excel gives it).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return Items()(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new condition, last in priority.</summary>
        Public Function Add(Type As XlFormatConditionType, Optional [Operator] As Object = Nothing, Optional Formula1 As Object = Nothing, Optional Formula2 As Object = Nothing) As FormatCondition
            Return Keep(New FormatCondition(_r, CInt(Type), [Operator], Formula1, Formula2))
        End Function
        Public Function AddIconSetCondition() As IconSetCondition
            Return DirectCast(Keep(New IconSetCondition(_r)), IconSetCondition)
        End Function
        Private Function Keep(c As FormatCondition) As FormatCondition
            _r.Sheet.Conds.Add(c)
            Return c
        End Function
        Public Sub Delete()
            For Each c As FormatCondition In Items()
                _r.Sheet.Conds.Remove(c)
            Next
        End Sub
    End Class

    Public Class FormatCondition
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly A As Integer()
        Private ReadOnly _font As New Dictionary(Of String, Object)

        Friend Sub New(r As Range, type As Integer, op As Object, f1 As Object, f2 As Object)
            Sheet = r.Sheet
            A = {r.R1, r.C1, r.R2, r.C2}
            _Type = type
            _Operator = If(Given(op), op, Nothing)
            _Formula1 = If(Given(f1), f1, Nothing)
            _Formula2 = If(Given(f2), f2, Nothing)
        End Sub
        Public ReadOnly Property Type As Integer
        Public ReadOnly Property [Operator] As Object
        Public ReadOnly Property Formula1 As Object
        Public ReadOnly Property Formula2 As Object
        Public Property StopIfTrue As Boolean

        Public ReadOnly Property Font As Font
            Get
                Return New Font(New Bag(_font, ""))
            End Get
        End Property
        Public Sub SetFirstPriority()
            Sheet.Conds.Remove(Me)
            Sheet.Conds.Insert(0, Me)
        End Sub
        Public Sub Delete()
            Sheet.Conds.Remove(Me)
        End Sub
    End Class

    Public Class IconSetCondition
        Inherits FormatCondition
        Private _set As IconSet

        Friend Sub New(r As Range)
            MyBase.New(r, 6, Nothing, Nothing, Nothing)
        End Sub

        ''' <summary>The icon set; its size (3, 4 or 5 icons) sets how many IconCriteria there are.</summary>
        Public Property IconSet As IconSet
            Get
                Return _set
            End Get
            Set(value As IconSet)
                _set = value
                Dim n As Integer = If(value Is Nothing, 3, CInt(Val(value.ID.ToString().Substring(2, 1))))
                IconCriteria.Resize(If(n >= 3 AndAlso n <= 5, n, 3))
            End Set
        End Property
        Public Property ReverseOrder As Boolean
        Public Property ShowIconOnly As Boolean
        Public ReadOnly Property IconCriteria As New IconCriteria()
    End Class

    Public Class IconCriteria
        Private ReadOnly _list As New List(Of IconCriterion)

        Friend Sub New()
            Resize(3)
        End Sub
        Friend Sub Resize(n As Integer)
            While _list.Count < n
                _list.Add(New IconCriterion())
            End While
            If _list.Count > n Then _list.RemoveRange(n, _list.Count - n)
        End Sub
        Default Public ReadOnly Property Item(Index As Object) As IconCriterion
            Get
                Return _list(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class IconCriterion
        Public Property Type As Object
        Public Property Value As Object
        Public Property [Operator] As Object
        Public Property Icon As Object
    End Class

    Public Class IconSets
        Default Public ReadOnly Property Item(Index As Object) As IconSet
            Get
                Return New IconSet(CType(CInt(Index), XlIconSet))
            End Get
        End Property
    End Class

    Public Class IconSet
        Friend Sub New(id As XlIconSet)
            Me.ID = id
        End Sub
        Public ReadOnly Property ID As XlIconSet
    End Class

    Public Class Comment
        Private _text As String = ""

        ''' <summary>Sets the text (all of it, or from Start on, inserting unless Overwrite) and gives it back.</summary>
        Public Function Text(Optional Str As Object = Nothing, Optional Start As Object = Nothing, Optional Overwrite As Object = Nothing) As String
            If Given(Str) Then
                If Not Given(Start) Then
                    _text = CStr(Str)
                Else
                    Dim i As Integer = Math.Min(_text.Length, CInt(Start) - 1)
                    Dim cut As Integer = If(Given(Overwrite) AndAlso CBool(Overwrite), Math.Min(CStr(Str).Length, _text.Length - i), 0)
                    _text = _text.Substring(0, i) & CStr(Str) & _text.Substring(i + cut)
                End If
            End If
            Return _text
        End Function
        Public Property Visible As Boolean
        Public ReadOnly Property Shape As New Shape()
    End Class

    Public Class Shape
        Public ReadOnly Property Rotation As Single
        Public ReadOnly Property Height As Single = 59.25F
        Public ReadOnly Property TextFrame As New TextFrame()

        Public Sub IncrementRotation(Increment As Single)
            _Rotation += Increment
        End Sub
        Public Sub ScaleHeight(Factor As Single, RelativeToOriginalSize As Microsoft.Office.Core.MsoTriState, Optional Scale As Object = Nothing)
            ' Always multiplies the current height; RelativeToOriginalSize and Scale are ignored.
            ' In Excel, msoFalse scales from the current size, while msoTrue scales from the
            ' original size, and for shapes other than pictures and OLE objects it is refused. So
            ' two calls with Factor 2 give 59.25 × 4 = 237 here whatever the flag.
            _Height *= Factor
        End Sub
    End Class

    Public Class TextFrame
        Private ReadOnly _fonts As New Dictionary(Of String, Object)

        ''' <summary>The characters from Start, Length long (all of them when omitted); their font is kept per (Start, Length).</summary>
        Public Function Characters(Optional Start As Object = Nothing, Optional Length As Object = Nothing) As Characters
            ' Each (Start, Length) pair gets its own font store, keyed for example "3,5." or
            ' "1,*." when both are omitted, so the stored fonts do not overlap as characters.
            ' Setting Characters(1, 5).Font.Bold and then reading Characters(1, 3).Font.Bold gives
            ' the default False, where Excel reports the formatting of the characters themselves.
            Dim key As String = If(Given(Start), CStr(Start), "1") & "," & If(Given(Length), CStr(Length), "*") & "."
            Return New Characters(New Font(New Bag(_fonts, key)))
        End Function
    End Class

    Public Class Characters
        Friend Sub New(font As Font)
            Me.Font = font
        End Sub
        Public ReadOnly Property Font As Font
    End Class

End Namespace
