' Stand-in for DevExpress XPO criteria (DevExpress.Data.Filtering): the criteria objects this
' repository builds or parses, evaluated in memory against objects. A property is read by name
' (reflection, "A.B" paths allowed); a persistent object compares by its key; a literal is
' converted to the type of the value it is compared with. A Nothing criteria selects all.
Imports System.Globalization
Imports System.Reflection
Imports System.Text
Imports DevExpress.Xpo

Namespace DevExpress.Data.Filtering

    ''' <summary>
    ''' Imitates XPO criteria by evaluating each criteria object in memory against one object, with
    ''' CriteriaParser turning text into the same tree that the And/Or/Not helpers build.
    ''' BinaryOperatorType here holds only the six comparisons, while the library's enum also has
    ''' bitwise, arithmetic and Like members.
    ''' </summary>
    Public Enum BinaryOperatorType
        Equal
        NotEqual
        Greater
        Less
        LessOrEqual
        GreaterOrEqual
    End Enum

    Public Enum GroupOperatorType
        [And]
        [Or]
    End Enum

    ''' <summary>
    ''' Only Not and IsNull exist here; the library's UnaryOperatorType also has BitwiseNot, Plus
    ''' and Minus.
    ''' </summary>
    Public Enum UnaryOperatorType
        [Not]
        IsNull
    End Enum

    ''' <summary>
    ''' Only two functions exist here, whereas the library's FunctionOperatorType lists many more,
    ''' such as Iif and string, date and math functions.
    ''' </summary>
    Public Enum FunctionOperatorType
        IsNullOrEmpty
        IsNull
    End Enum

    Public MustInherit Class CriteriaOperator

        ''' <summary>The value of this operand or condition for one object.</summary>
        Friend MustOverride Function Evaluate(obj As Object) As Object

        Friend Shared Function Fits(criteria As CriteriaOperator, obj As Object) As Boolean
            If criteria Is Nothing Then Return True
            Dim v = criteria.Evaluate(obj)
            Return TypeOf v Is Boolean AndAlso CBool(v)
        End Function

        ''' <summary>Parses criteria text such as "A = 'x' AND NOT IsNullOrEmpty(B)"; each ? takes the next parameter.</summary>
        Public Shared Function Parse(criteria As String, ParamArray parameters As Object()) As CriteriaOperator
            ' The grammar here is a small subset of the library's criteria language: In, Between,
            ' Like, arithmetic and every function other than IsNullOrEmpty and IsNull fail to
            ' parse in this stub, unlike the library, which accepts them.
            Return New CriteriaParser(criteria, parameters).ParseAll()
        End Function

        Public Shared Function [And](ParamArray operands As CriteriaOperator()) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.And, operands)
        End Function

        Public Shared Function [Or](ParamArray operands As CriteriaOperator()) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.Or, operands)
        End Function

        Public Shared Operator And(left As CriteriaOperator, right As CriteriaOperator) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.And, {left, right})
        End Operator

        Public Shared Operator Or(left As CriteriaOperator, right As CriteriaOperator) As CriteriaOperator
            Return GroupOperator.Combine(GroupOperatorType.Or, {left, right})
        End Operator

        Public Shared Operator Not(operand As CriteriaOperator) As CriteriaOperator
            Return New UnaryOperator(UnaryOperatorType.Not, operand)
        End Operator

        ''' <summary>Converts a literal to the type it is compared with (Guid, enum, Boolean, numbers, dates...).</summary>
        Friend Shared Function ConvertTo(value As Object, type As Type) As Object
            If value Is Nothing Then Return Nothing
            type = If(Nullable.GetUnderlyingType(type), type)
            If type.IsInstanceOfType(value) Then Return value
            If type Is GetType(Guid) Then Return New Guid(value.ToString)
            If type.IsEnum Then
                If TypeOf value Is String Then Return [Enum].Parse(type, CStr(value), True)
                Return [Enum].ToObject(type, value)
            End If
            If type Is GetType(Boolean) AndAlso TypeOf value Is String Then Return Boolean.Parse(CStr(value))
            Return Convert.ChangeType(value, type, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Compares two values, or returns Nothing when either is null.</summary>
        Friend Shared Function Compare(left As Object, right As Object) As Integer?
            left = Metadata.KeyOrValue(left)
            right = Metadata.KeyOrValue(right)
            If left Is Nothing OrElse right Is Nothing Then Return Nothing
            If left.GetType IsNot right.GetType Then
                Try
                    right = ConvertTo(right, left.GetType)
                Catch
                    Try
                        left = ConvertTo(left, right.GetType)
                    Catch
                        left = left.ToString
                        right = right.ToString
                    End Try
                End Try
            End If
            If TypeOf left Is String Then Return String.CompareOrdinal(CStr(left), CStr(right))
            Return Comparer(Of Object).Default.Compare(left, right)
        End Function
    End Class

    ''' <summary>A property of the evaluated object, by name.</summary>
    Public Class OperandProperty
        Inherits CriteriaOperator

        Public Property PropertyName As String

        Public Sub New(propertyName As String)
            Me.PropertyName = propertyName
        End Sub

        Friend Overrides Function Evaluate(obj As Object) As Object
            Dim current = obj
            For Each part In PropertyName.Split("."c)
                If current Is Nothing Then Return Nothing
                Dim t = current.GetType
                Dim p = If(t.GetProperty(part), t.GetProperty(part, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase))
                If p Is Nothing Then Throw New ArgumentException($"{t.Name} has no property {part}")
                current = p.GetValue(current)
            Next
            Return current
        End Function

        Public Shared Operator =(left As OperandProperty, right As Object) As BinaryOperator
            Return New BinaryOperator(left, right, BinaryOperatorType.Equal)
        End Operator

        Public Shared Operator <>(left As OperandProperty, right As Object) As BinaryOperator
            Return New BinaryOperator(left, right, BinaryOperatorType.NotEqual)
        End Operator

        Public Overrides Function ToString() As String
            Return "[" & PropertyName & "]"
        End Function
    End Class

    Public Class OperandValue
        Inherits CriteriaOperator

        Public Property Value As Object

        Public Sub New(value As Object)
            Me.Value = value
        End Sub

        Friend Overrides Function Evaluate(obj As Object) As Object
            Return Value
        End Function
    End Class

    Public Class BinaryOperator
        Inherits CriteriaOperator

        Public Property LeftOperand As CriteriaOperator
        Public Property RightOperand As CriteriaOperator
        Public Property OperatorType As BinaryOperatorType

        ''' <summary>left: a property name or an operand; right: an operand or a value.</summary>
        Public Sub New(left As Object, right As Object, type As BinaryOperatorType)
            LeftOperand = If(TypeOf left Is String, New OperandProperty(CStr(left)), DirectCast(left, CriteriaOperator))
            RightOperand = If(TypeOf right Is CriteriaOperator, DirectCast(right, CriteriaOperator), New OperandValue(right))
            OperatorType = type
        End Sub

        Friend Overrides Function Evaluate(obj As Object) As Object
            Dim l = Metadata.KeyOrValue(LeftOperand.Evaluate(obj))
            Dim r = Metadata.KeyOrValue(RightOperand.Evaluate(obj))
            Dim c = Compare(l, r)
            Select Case OperatorType
                Case BinaryOperatorType.Equal
                    Return If(c.HasValue, c.Value = 0, l Is Nothing AndAlso r Is Nothing)
                Case BinaryOperatorType.NotEqual
                    Return If(c.HasValue, c.Value <> 0, Not (l Is Nothing AndAlso r Is Nothing))
                Case BinaryOperatorType.Greater
                    Return c.HasValue AndAlso c.Value > 0
                Case BinaryOperatorType.Less
                    Return c.HasValue AndAlso c.Value < 0
                Case BinaryOperatorType.GreaterOrEqual
                    Return c.HasValue AndAlso c.Value >= 0
                Case Else
                    Return c.HasValue AndAlso c.Value <= 0
            End Select
        End Function
    End Class

    Public Class GroupOperator
        Inherits CriteriaOperator

        Public Property OperatorType As GroupOperatorType
        Public ReadOnly Property Operands As New List(Of CriteriaOperator)

        Public Sub New(type As GroupOperatorType, ParamArray operands As CriteriaOperator())
            OperatorType = type
            Me.Operands.AddRange(operands.Where(Function(o) o IsNot Nothing))
        End Sub

        ''' <summary>Null operands are left out; one operand left is returned as it is.</summary>
        Friend Shared Function Combine(type As GroupOperatorType, operands As CriteriaOperator()) As CriteriaOperator
            Dim g As New GroupOperator(type, If(operands, {}))
            If g.Operands.Count = 0 Then Return Nothing
            If g.Operands.Count = 1 Then Return g.Operands(0)
            Return g
        End Function

        Friend Overrides Function Evaluate(obj As Object) As Object
            If OperatorType = GroupOperatorType.And Then Return Operands.All(Function(o) Fits(o, obj))
            Return Operands.Any(Function(o) Fits(o, obj))
        End Function
    End Class

    Public Class UnaryOperator
        Inherits CriteriaOperator

        Public Property OperatorType As UnaryOperatorType
        Public Property Operand As CriteriaOperator

        Public Sub New(type As UnaryOperatorType, operand As CriteriaOperator)
            OperatorType = type
            Me.Operand = operand
        End Sub

        Friend Overrides Function Evaluate(obj As Object) As Object
            Dim v = Operand.Evaluate(obj)
            If OperatorType = UnaryOperatorType.IsNull Then Return v Is Nothing
            If TypeOf v Is Boolean Then Return Not CBool(v)
            Return Nothing
        End Function
    End Class

    Public Class FunctionOperator
        Inherits CriteriaOperator

        Public Property OperatorType As FunctionOperatorType
        Public ReadOnly Property Operands As New List(Of CriteriaOperator)

        Public Sub New(type As FunctionOperatorType, ParamArray operands As CriteriaOperator())
            OperatorType = type
            Me.Operands.AddRange(operands)
        End Sub

        Friend Overrides Function Evaluate(obj As Object) As Object
            Dim v = Operands(0).Evaluate(obj)
            ' IsNull here only tests its first operand and returns a Boolean; in the library,
            ' IsNull with a second operand instead returns that second operand when the first is
            ' null.
            If OperatorType = FunctionOperatorType.IsNull Then Return v Is Nothing
            Return v Is Nothing OrElse v.ToString.Length = 0
        End Function
    End Class

    ''' <summary>
    ''' Recursive-descent parser for criteria text: OR, AND, NOT, comparisons (= == &lt;&gt; != &lt; &gt;
    ''' &lt;= &gt;=), "Is [Not] Null", parentheses, 'strings', numbers, #dates#, True/False/Null, ?
    ''' parameters, [bracketed] or dotted property names and the functions IsNullOrEmpty and IsNull.
    ''' </summary>
    Friend Class CriteriaParser
        Private ReadOnly _tokens As New List(Of String)
        Private ReadOnly _parameters As Object()
        Private _pos As Integer
        Private _paramIndex As Integer

        Public Sub New(text As String, parameters As Object())
            _parameters = If(parameters, New Object() {})
            Tokenize(If(text, ""))
        End Sub

        Private Sub Tokenize(text As String)
            Dim i = 0
            While i < text.Length
                Dim ch = text(i)
                If Char.IsWhiteSpace(ch) Then
                    i += 1
                ElseIf ch = "'"c Then
                    Dim sb As New StringBuilder("'")
                    i += 1
                    While True
                        If i >= text.Length Then Throw New FormatException("Unclosed string in criteria: " & text)
                        If text(i) = "'"c Then
                            If i + 1 < text.Length AndAlso text(i + 1) = "'"c Then
                                sb.Append("'"c) : i += 2 : Continue While
                            End If
                            i += 1 : Exit While
                        End If
                        sb.Append(text(i)) : i += 1
                    End While
                    _tokens.Add(sb.ToString)
                ElseIf ch = "#"c OrElse ch = "["c Then
                    Dim close = text.IndexOf(If(ch = "#"c, "#"c, "]"c), i + 1)
                    If close < 0 Then Throw New FormatException("Unclosed " & ch & " in criteria: " & text)
                    _tokens.Add(text.Substring(i, close - i + 1))
                    i = close + 1
                ElseIf Char.IsDigit(ch) OrElse (ch = "-"c AndAlso i + 1 < text.Length AndAlso Char.IsDigit(text(i + 1)) AndAlso
                        (_tokens.Count = 0 OrElse "(,=<>!".Contains(_tokens.Last.Last) OrElse IsKeyword(_tokens.Last))) Then
                    Dim start = i
                    i += 1
                    While i < text.Length AndAlso (Char.IsDigit(text(i)) OrElse text(i) = "."c)
                        i += 1
                    End While
                    _tokens.Add(text.Substring(start, i - start))
                ElseIf Char.IsLetter(ch) OrElse ch = "_"c Then
                    Dim start = i
                    While i < text.Length AndAlso (Char.IsLetterOrDigit(text(i)) OrElse text(i) = "_"c OrElse text(i) = "."c)
                        i += 1
                    End While
                    _tokens.Add(text.Substring(start, i - start))
                Else
                    Dim two = If(i + 1 < text.Length, text.Substring(i, 2), "")
                    If {"<>", "!=", "<=", ">=", "==", "&&", "||"}.Contains(two) Then
                        _tokens.Add(two) : i += 2
                    ElseIf "=<>()!,?".Contains(ch) Then
                        _tokens.Add(ch.ToString) : i += 1
                    Else
                        Throw New FormatException($"Unexpected '{ch}' in criteria: {text}")
                    End If
                End If
            End While
        End Sub

        Private Shared Function IsKeyword(token As String) As Boolean
            Return {"and", "or", "not"}.Contains(token.ToLowerInvariant)
        End Function

        Private Function Peek() As String
            Return If(_pos < _tokens.Count, _tokens(_pos), Nothing)
        End Function

        Private Function PeekIs(ParamArray words As String()) As Boolean
            Dim t = Peek()
            Return t IsNot Nothing AndAlso words.Any(Function(w) String.Equals(w, t, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function NextToken() As String
            Dim t = Peek()
            If t Is Nothing Then Throw New FormatException("Unexpected end of criteria")
            _pos += 1
            Return t
        End Function

        Private Sub Expect(token As String)
            Dim t = NextToken()
            If Not String.Equals(t, token, StringComparison.OrdinalIgnoreCase) Then Throw New FormatException($"Expected '{token}' but found '{t}' in criteria")
        End Sub

        Public Function ParseAll() As CriteriaOperator
            If _tokens.Count = 0 Then Return Nothing
            Dim result = ParseOr()
            If Peek() IsNot Nothing Then Throw New FormatException($"Unexpected '{Peek()}' in criteria")
            Return result
        End Function

        Private Function ParseOr() As CriteriaOperator
            Dim left = ParseAnd()
            While PeekIs("or", "||")
                NextToken()
                left = GroupOperator.Combine(GroupOperatorType.Or, {left, ParseAnd()})
            End While
            Return left
        End Function

        Private Function ParseAnd() As CriteriaOperator
            Dim left = ParseNot()
            While PeekIs("and", "&&")
                NextToken()
                left = GroupOperator.Combine(GroupOperatorType.And, {left, ParseNot()})
            End While
            Return left
        End Function

        Private Function ParseNot() As CriteriaOperator
            If PeekIs("not", "!") Then
                NextToken()
                Return New UnaryOperator(UnaryOperatorType.Not, ParseNot())
            End If
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As CriteriaOperator
            Dim left = ParsePrimary()
            Dim op = Peek()
            Dim type As BinaryOperatorType
            Select Case op
                Case "=", "==" : type = BinaryOperatorType.Equal
                Case "<>", "!=" : type = BinaryOperatorType.NotEqual
                Case "<" : type = BinaryOperatorType.Less
                Case ">" : type = BinaryOperatorType.Greater
                Case "<=" : type = BinaryOperatorType.LessOrEqual
                Case ">=" : type = BinaryOperatorType.GreaterOrEqual
                Case Else
                    If PeekIs("is") Then
                        NextToken()
                        Dim negate = PeekIs("not")
                        If negate Then NextToken()
                        Expect("null")
                        Dim isNull As CriteriaOperator = New UnaryOperator(UnaryOperatorType.IsNull, left)
                        Return If(negate, New UnaryOperator(UnaryOperatorType.Not, isNull), isNull)
                    End If
                    Return left
            End Select
            NextToken()
            Return New BinaryOperator(left, ParsePrimary(), type)
        End Function

        Private Function ParsePrimary() As CriteriaOperator
            Dim t = NextToken()
            If t = "(" Then
                Dim inner = ParseOr()
                Expect(")")
                Return inner
            End If
            If t = "?" Then
                If _paramIndex >= _parameters.Length Then Throw New FormatException("Criteria has more ? than parameters")
                _paramIndex += 1
                Return New OperandValue(_parameters(_paramIndex - 1))
            End If
            If t.StartsWith("'") Then Return New OperandValue(t.Substring(1))
            If t.StartsWith("#") Then Return New OperandValue(Date.Parse(t.Trim("#"c), CultureInfo.InvariantCulture))
            If t.StartsWith("[") Then Return New OperandProperty(t.Substring(1, t.Length - 2))
            If Char.IsDigit(t(0)) OrElse t(0) = "-"c Then
                Dim n As Integer
                If Integer.TryParse(t, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, n) Then Return New OperandValue(n)
                Dim l As Long
                If Long.TryParse(t, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, l) Then Return New OperandValue(l)
                Return New OperandValue(Double.Parse(t, CultureInfo.InvariantCulture))
            End If
            Select Case t.ToLowerInvariant
                Case "true" : Return New OperandValue(True)
                Case "false" : Return New OperandValue(False)
                Case "null" : Return New OperandValue(Nothing)
            End Select
            If Peek() = "(" Then
                NextToken()
                Dim args As New List(Of CriteriaOperator)
                If Peek() <> ")" Then
                    args.Add(ParseOr())
                    While Peek() = ","
                        NextToken()
                        args.Add(ParseOr())
                    End While
                End If
                Expect(")")
                Dim fn As FunctionOperatorType
                If Not [Enum].TryParse(t, True, fn) OrElse args.Count <> 1 Then Throw New FormatException($"Unsupported function {t} in criteria")
                Return New FunctionOperator(fn, args.ToArray)
            End If
            Return New OperandProperty(t)
        End Function
    End Class
End Namespace
