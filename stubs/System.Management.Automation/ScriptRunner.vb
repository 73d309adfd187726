' Tokenizer and recursive-descent evaluator for the language subset described in PowerShell.vb.
' Each statement is evaluated as it is parsed.
Imports System.Globalization
Imports System.Reflection

Namespace System.Management.Automation

    Friend Class ScriptRunner

        Private Enum Kind
            EndOfStatement
            EndOfScript
            Variable
            Literal
            Expandable
            TypeName
            Word
            Punct
        End Enum

        Private Class Token
            Public Kind As Kind
            Public Text As String
            Public Value As Object
            Public Line As Integer
            Public SpaceBefore As Boolean
        End Class

        ''' <summary>
        ''' What a primary and its member chain name: a variable, a member of Target (a Type when
        ''' IsStatic), or, with Name Nothing, a plain value.
        ''' </summary>
        Private Class Ref
            Public IsVariable As Boolean
            Public IsStatic As Boolean
            Public Target As Object
            Public Name As String
            Public Value As Object
        End Class

        Private ReadOnly _vars As IDictionary(Of String, Object)
        Private ReadOnly _streams As PSDataStreams
        Private ReadOnly _output As Action(Of Object)
        Private ReadOnly _stopRequested As Func(Of Boolean)
        Private _tokens As List(Of Token)
        Private _pos As Integer
        Public HadErrors As Boolean = False

        Public Sub New(vars As IDictionary(Of String, Object), streams As PSDataStreams, output As Action(Of Object), stopRequested As Func(Of Boolean))
            _vars = vars
            _streams = streams
            _output = output
            _stopRequested = stopRequested
        End Sub

        ''' <summary>
        ''' Returns False when a stop request ended the run.
        ''' </summary>
        Public Function Run(script As String) As Boolean
            Try
                _tokens = Tokenize(script)
            Catch ex As ParseException
                WriteError(ex)
                Return Not _stopRequested()
            End Try
            _pos = 0
            Do While Peek().Kind <> Kind.EndOfScript
                If _stopRequested() Then Return False
                ' Statements are parsed only as they run, so a parser syntax error ends just that
                ' statement after earlier ones have run. PowerShell parses the whole script first
                ' and runs none of it when there is a syntax error.
                Try
                    If Peek().Kind <> Kind.EndOfStatement Then Statement()
                    If Peek().Kind = Kind.EndOfStatement Then
                        _pos += 1
                    ElseIf Peek().Kind <> Kind.EndOfScript Then
                        Throw Unexpected(Peek())
                    End If
                Catch ex As Exception
                    WriteError(If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex))
                    Do Until Peek().Kind = Kind.EndOfStatement OrElse Peek().Kind = Kind.EndOfScript
                        _pos += 1
                    Loop
                End Try
            Loop
            Return Not _stopRequested()
        End Function

        Private Sub WriteError(ex As Exception)
            HadErrors = True
            _streams.Error.Add(New ErrorRecord(ex))
        End Sub

#Region " Evaluator "
        Private Sub Statement()
            If Peek().Kind = Kind.Word AndAlso Not Peek().Text.StartsWith("-") Then
                Command()
                Return
            End If
            Dim r As Ref = Postfix(Primary())
            If IsPunct(Peek(), "=") Then
                _pos += 1
                ' The right side must be a single expression, so an assignment from a command such
                ' as $x = Write-Output 1 fails here with an unexpected token. PowerShell accepts
                ' that form.
                Assign(r, Expression())
            Else
                Emit(Resolve(r))
            End If
        End Sub

        ''' <summary>
        ''' Arguments are expressions or bare words (taken as strings); -Name parameter names are
        ''' skipped, so every argument is positional.
        ''' </summary>
        Private Sub Command()
            Dim name As String = NextToken().Text
            Dim args As New List(Of Object)
            Do Until Peek().Kind = Kind.EndOfStatement OrElse Peek().Kind = Kind.EndOfScript
                If Peek().Kind = Kind.Word Then
                    Dim w As String = NextToken().Text
                    If Not w.StartsWith("-") Then args.Add(w)
                Else
                    args.Add(Expression())
                End If
            Loop
            Select Case name.ToLowerInvariant
                Case "write-output"
                    For Each a As Object In args
                        Emit(a)
                    Next
                Case "write-warning"
                    _streams.Warning.Add(New WarningRecord(String.Join(" ", args.Select(AddressOf AsString))))
                Case Else
                    Throw New CommandNotFoundException(name)
            End Select
        End Sub

        Private Function Expression() As Object
            Return Resolve(Postfix(Primary()))
        End Function

        Private Function Primary() As Ref
            Dim t As Token = NextToken()
            Select Case t.Kind
                Case Kind.Variable
                    Return New Ref With {.IsVariable = True, .Name = t.Text}
                Case Kind.Literal
                    Return New Ref With {.Value = t.Value}
                Case Kind.Expandable
                    Return New Ref With {.Value = Expand(t.Text)}
                Case Kind.TypeName
                    Return New Ref With {.Value = FindType(t.Text)}
                Case Kind.Punct
                    If t.Text = "(" Then
                        Dim v As Object = Expression()
                        If Not IsPunct(NextToken(), ")") Then Throw Unexpected(_tokens(_pos - 1))
                        Return New Ref With {.Value = v}
                    End If
            End Select
            Throw Unexpected(t)
        End Function

        ''' <summary>
        ''' ".Name" / "::Name" with no space before them; a "(" right after the name calls it.
        ''' </summary>
        Private Function Postfix(r As Ref) As Ref
            Do
                Dim t As Token = Peek()
                If t.SpaceBefore OrElse Not (IsPunct(t, ".") OrElse IsPunct(t, "::")) Then Return r
                _pos += 1
                Dim target As Object = Resolve(r)
                Dim name As Token = NextToken()
                If name.Kind <> Kind.Word Then Throw Unexpected(name)
                If IsPunct(Peek(), "(") AndAlso Not Peek().SpaceBefore Then
                    _pos += 1
                    r = New Ref With {.Value = CallMethod(target, t.Text = "::", name.Text, Arguments())}
                Else
                    r = New Ref With {.Target = target, .IsStatic = t.Text = "::", .Name = name.Text}
                End If
            Loop
        End Function

        Private Function Arguments() As List(Of Object)
            Dim args As New List(Of Object)
            If IsPunct(Peek(), ")") Then
                _pos += 1
                Return args
            End If
            Do
                args.Add(Expression())
                Dim t As Token = NextToken()
                If IsPunct(t, ")") Then Return args
                If Not IsPunct(t, ",") Then Throw Unexpected(t)
            Loop
        End Function

        Private Function Resolve(r As Ref) As Object
            If r.IsVariable Then
                Select Case r.Name.ToLowerInvariant
                    Case "true" : Return True
                    Case "false" : Return False
                    Case "null" : Return Nothing
                End Select
                Dim v As Object = Nothing
                _vars.TryGetValue(r.Name, v)
                Return v
            End If
            If r.Name Is Nothing Then Return r.Value
            ' As in PowerShell, a missing property (or any property of $null) reads as $null.
            If r.Target Is Nothing Then Return Nothing
            ' A member of a collection is looked up on the collection object itself. PowerShell
            ' would enumerate the collection and return the member of each item instead.
            Dim p As PropertyInfo = FindProperty(r)
            If p IsNot Nothing Then Return p.GetValue(If(r.IsStatic, Nothing, r.Target), Nothing)
            Dim f As FieldInfo = FindField(r)
            If f IsNot Nothing Then Return f.GetValue(If(r.IsStatic, Nothing, r.Target))
            Return Nothing
        End Function

        Private Sub Assign(r As Ref, value As Object)
            If r.IsVariable Then
                _vars(r.Name) = value
                Return
            End If
            If r.Name Is Nothing Then Throw New RuntimeException("The assignment expression is not valid.")
            Dim p As PropertyInfo = If(r.Target Is Nothing, Nothing, FindProperty(r))
            Dim f As FieldInfo = If(r.Target Is Nothing, Nothing, FindField(r))
            If (p Is Nothing OrElse Not p.CanWrite) AndAlso f Is Nothing Then
                Throw New RuntimeException("The property '" & r.Name & "' cannot be found on this object. Verify that the property exists and can be set.")
            End If
            Try
                If p IsNot Nothing Then
                    p.SetValue(If(r.IsStatic, Nothing, r.Target), ConvertTo(value, p.PropertyType), Nothing)
                Else
                    f.SetValue(If(r.IsStatic, Nothing, r.Target), ConvertTo(value, f.FieldType))
                End If
            Catch ex As Exception
                Dim inner As Exception = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
                Throw New RuntimeException("Exception setting """ & r.Name & """: """ & inner.Message & """", inner)
            End Try
        End Sub

        ''' <summary>
        ''' Picks, among the methods (or indexed properties, or with "::new" the constructors)
        ''' taking exactly args.Count parameters, the one whose parameter types fit the arguments
        ''' best: same type 3, assignable 2, convertible (e.g. a string to an enum) 1.
        ''' </summary>
        Private Function CallMethod(target As Object, isStatic As Boolean, name As String, args As List(Of Object)) As Object
            If target Is Nothing Then Throw New RuntimeException("You cannot call a method on a null-valued expression.")
            Dim type As Type = If(isStatic, TryCast(target, Type), target.GetType)
            If type Is Nothing Then Throw New RuntimeException("Unable to find type [" & AsString(target) & "].")
            Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.IgnoreCase Or If(isStatic, BindingFlags.Static Or BindingFlags.FlattenHierarchy, BindingFlags.Instance)
            Dim candidates As New List(Of MethodBase)
            If isStatic AndAlso name.Equals("new", StringComparison.OrdinalIgnoreCase) Then candidates.AddRange(type.GetConstructors())
            candidates.AddRange(type.GetMethods(flags).Where(Function(m) m.Name.Equals(name, StringComparison.OrdinalIgnoreCase) AndAlso Not m.ContainsGenericParameters))
            candidates.AddRange(type.GetProperties(flags).Where(Function(p) p.Name.Equals(name, StringComparison.OrdinalIgnoreCase) AndAlso p.GetIndexParameters.Length > 0).Select(Function(p) DirectCast(p.GetGetMethod, MethodBase)))

            Dim best As MethodBase = Nothing
            Dim bestScore As Integer = -1
            For Each m As MethodBase In candidates
                Dim ps As ParameterInfo() = m.GetParameters
                ' Only methods with exactly as many parameters as arguments are considered. Calls
                ' that rely on optional parameters or params arrays fail here, although PowerShell
                ' accepts them.
                If ps.Length <> args.Count Then Continue For
                Dim total As Integer = 0
                For i As Integer = 0 To ps.Length - 1
                    Dim s As Integer = Score(args(i), ps(i).ParameterType)
                    If s < 0 Then total = -1 : Exit For
                    total += s
                Next
                If total > bestScore Then best = m : bestScore = total
            Next
            If best Is Nothing Then Throw New RuntimeException("Cannot find an overload for """ & name & """ and the argument count: """ & args.Count & """.")

            Dim converted As Object() = best.GetParameters.Select(Function(p, i) ConvertTo(args(i), p.ParameterType)).ToArray
            Try
                If TypeOf best Is ConstructorInfo Then Return DirectCast(best, ConstructorInfo).Invoke(converted)
                Return best.Invoke(If(isStatic, Nothing, target), converted)
            Catch ex As TargetInvocationException
                Throw New RuntimeException("Exception calling """ & name & """ with """ & args.Count & """ argument(s): """ & ex.InnerException.Message & """", ex.InnerException)
            End Try
        End Function

        Private Shared Function Score(value As Object, type As Type) As Integer
            If value Is Nothing Then Return If(type.IsValueType AndAlso Nullable.GetUnderlyingType(type) Is Nothing, -1, 2)
            If value.GetType Is type Then Return 3
            If type.IsInstanceOfType(value) Then Return 2
            Try
                ConvertTo(value, type)
                Return 1
            Catch
                Return -1
            End Try
        End Function

        Private Shared Function ConvertTo(value As Object, type As Type) As Object
            If value Is Nothing OrElse type.IsInstanceOfType(value) Then Return value
            Dim target As Type = If(Nullable.GetUnderlyingType(type), type)
            If target.IsEnum Then
                If TypeOf value Is String Then Return [Enum].Parse(target, CStr(value), True)
                Return [Enum].ToObject(target, value)
            End If
            If target Is GetType(String) Then Return AsString(value)
            If TypeOf value Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(target) Then
                Return Convert.ChangeType(value, target, CultureInfo.InvariantCulture)
            End If
            Throw New InvalidCastException("Cannot convert value """ & AsString(value) & """ to type """ & type.FullName & """.")
        End Function

        Private Shared Function FindProperty(r As Ref) As PropertyInfo
            Dim type As Type = If(r.IsStatic, TryCast(r.Target, Type), r.Target.GetType)
            If type Is Nothing Then Return Nothing
            Return type.GetProperties(MemberFlags(r.IsStatic)).FirstOrDefault(Function(p) p.Name.Equals(r.Name, StringComparison.OrdinalIgnoreCase) AndAlso p.GetIndexParameters.Length = 0)
        End Function

        Private Shared Function FindField(r As Ref) As FieldInfo
            Dim type As Type = If(r.IsStatic, TryCast(r.Target, Type), r.Target.GetType)
            If type Is Nothing Then Return Nothing
            Return type.GetFields(MemberFlags(r.IsStatic)).FirstOrDefault(Function(f) f.Name.Equals(r.Name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Shared Function MemberFlags(isStatic As Boolean) As BindingFlags
            Return BindingFlags.Public Or If(isStatic, BindingFlags.Static Or BindingFlags.FlattenHierarchy, BindingFlags.Instance)
        End Function

        ''' <summary>
        ''' Looks the name up as given and with "System." in front, in every loaded assembly.
        ''' </summary>
        Private Shared Function FindType(name As String) As Type
            ' Only the given name and its System.-prefixed form are tried. PowerShell type
            ' accelerators whose names differ from the type's name, such as [int] or [hashtable],
            ' are therefore not found.
            For Each n As String In {name, "System." & name}
                Dim t As Type = Type.GetType(n, False, True)
                If t IsNot Nothing Then Return t
                For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies
                    t = a.GetType(n, False, True)
                    If t IsNot Nothing Then Return t
                Next
            Next
            Throw New RuntimeException("Unable to find type [" & name & "].")
        End Function

        ''' <summary>
        ''' Collections are written item by item, as PowerShell unrolls them; $null writes nothing.
        ''' </summary>
        Private Sub Emit(value As Object)
            If value Is Nothing Then Return
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is IDictionary Then
                For Each item As Object In DirectCast(value, IEnumerable)
                    Emit(item)
                Next
            Else
                _output(value)
            End If
        End Sub

        Friend Shared Function AsString(value As Object) As String
            If value Is Nothing Then Return ""
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is IDictionary Then
                Return String.Join(" ", DirectCast(value, IEnumerable).Cast(Of Object).Select(AddressOf AsString))
            End If
            Return Convert.ToString(value, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Replaces $name with the variable's text and `n, `t, `r, `0 (any other `x gives x).
        ''' </summary>
        Private Function Expand(raw As String) As String
            Dim sb As New Text.StringBuilder
            Dim i As Integer = 0
            Do While i < raw.Length
                Dim c As Char = raw(i)
                If c = "`"c AndAlso i + 1 < raw.Length Then
                    Dim e As Char = raw(i + 1)
                    ' Escapes such as `a, `b, `f and `v give the letter itself here, while
                    ' PowerShell turns them into control characters.
                    sb.Append(If(e = "n"c, vbLf, If(e = "t"c, vbTab, If(e = "r"c, vbCr, If(e = "0"c, ChrW(0), CStr(e))))))
                    i += 2
                ElseIf c = "$"c AndAlso i + 1 < raw.Length AndAlso IsNameChar(raw(i + 1)) Then
                    Dim start As Integer = i + 1
                    i = start
                    Do While i < raw.Length AndAlso IsNameChar(raw(i))
                        i += 1
                    Loop
                    sb.Append(AsString(Resolve(New Ref With {.IsVariable = True, .Name = raw.Substring(start, i - start)})))
                Else
                    sb.Append(c)
                    i += 1
                End If
            Loop
            Return sb.ToString
        End Function
#End Region

#Region " Tokenizer "
        Private Function Peek() As Token
            Return _tokens(_pos)
        End Function

        Private Function NextToken() As Token
            Dim t As Token = _tokens(_pos)
            If t.Kind <> Kind.EndOfScript Then _pos += 1
            Return t
        End Function

        Private Shared Function IsPunct(t As Token, text As String) As Boolean
            Return t.Kind = Kind.Punct AndAlso t.Text = text
        End Function

        Private Shared Function Unexpected(t As Token) As ParseException
            If t.Kind = Kind.EndOfStatement OrElse t.Kind = Kind.EndOfScript Then Return New ParseException(t.Line, "Unexpected end of statement.")
            Return New ParseException(t.Line, "Unexpected token '" & t.Text & "' in expression or statement.")
        End Function

        Private Shared Function IsNameChar(c As Char) As Boolean
            Return Char.IsLetterOrDigit(c) OrElse c = "_"c
        End Function

        ''' <summary>
        ''' Newlines inside parentheses are whitespace; elsewhere a newline or ";" ends a statement.
        ''' A backtick at the end of a line continues it.
        ''' </summary>
        Private Shared Function Tokenize(s As String) As List(Of Token)
            Dim list As New List(Of Token)
            Dim i As Integer = 0, line As Integer = 1, depth As Integer = 0, space As Boolean = True
            Do While i < s.Length
                Dim c As Char = s(i)
                Dim start As Integer = i
                Dim t As New Token With {.Line = line, .SpaceBefore = space}
                ' A backtick followed by any whitespace skips the rest of the line and joins the
                ' next one. PowerShell continues a line only when the backtick comes directly
                ' before the newline.
                If c = " "c OrElse c = vbTab OrElse c = vbCr OrElse (c = vbLf AndAlso depth > 0) OrElse (c = "`"c AndAlso i + 1 < s.Length AndAlso Char.IsWhiteSpace(s(i + 1))) Then
                    If c = "`"c Then
                        i = s.IndexOf(vbLf, i)
                        If i < 0 Then i = s.Length
                    End If
                    If i < s.Length AndAlso s(i) = vbLf Then line += 1
                    i += 1
                    space = True
                    Continue Do
                ElseIf c = "#"c Then
                    Do While i < s.Length AndAlso s(i) <> vbLf
                        i += 1
                    Loop
                    Continue Do
                ElseIf c = vbLf OrElse c = ";"c Then
                    If c = vbLf Then line += 1
                    i += 1
                    t.Kind = Kind.EndOfStatement
                    t.Text = c
                ElseIf c = "$"c Then
                    i += 1
                    Do While i < s.Length AndAlso IsNameChar(s(i))
                        i += 1
                    Loop
                    If i = start + 1 Then Throw New ParseException(line, "Unexpected token '$'.")
                    t.Kind = Kind.Variable
                    t.Text = s.Substring(start + 1, i - start - 1)
                ElseIf c = "'"c OrElse c = """"c Then
                    Dim sb As New Text.StringBuilder
                    i += 1
                    Do
                        If i >= s.Length Then Throw New ParseException(line, "The string is missing the terminator: " & c & ".")
                        If s(i) = c AndAlso i + 1 < s.Length AndAlso s(i + 1) = c Then
                            sb.Append(If(c = """"c, "`""", "'"))
                            i += 2
                        ElseIf s(i) = c Then
                            i += 1
                            Exit Do
                        ElseIf c = """"c AndAlso s(i) = "`"c AndAlso i + 1 < s.Length Then
                            sb.Append(s, i, 2)
                            i += 2
                        Else
                            If s(i) = vbLf Then line += 1
                            sb.Append(s(i))
                            i += 1
                        End If
                    Loop
                    t.Kind = If(c = "'"c, Kind.Literal, Kind.Expandable)
                    t.Text = sb.ToString
                    t.Value = t.Text
                ElseIf Char.IsDigit(c) OrElse (c = "-"c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                    i += 1
                    Dim isDouble As Boolean = False
                    Do While i < s.Length AndAlso (Char.IsDigit(s(i)) OrElse (s(i) = "."c AndAlso Not isDouble AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))))
                        If s(i) = "."c Then isDouble = True
                        i += 1
                    Loop
                    t.Kind = Kind.Literal
                    t.Text = s.Substring(start, i - start)
                    Dim n As Integer
                    If isDouble Then
                        t.Value = Double.Parse(t.Text, CultureInfo.InvariantCulture)
                    ElseIf Integer.TryParse(t.Text, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, n) Then
                        t.Value = n
                    Else
                        ' A literal beyond the Long range makes Long.Parse throw
                        ' OverflowException. This is not a ParseException, so the handler around
                        ' Tokenize in Run does not catch it. PowerShell instead reads such a
                        ' literal as a wider numeric type.
                        t.Value = Long.Parse(t.Text, CultureInfo.InvariantCulture)
                    End If
                ElseIf c = "["c Then
                    ' A "[" always opens a type name. Indexing such as $a[0] and casts such as
                    ' [int]"5", which PowerShell supports, end with an unexpected-token error
                    ' here.
                    Dim close As Integer = s.IndexOf("]"c, i)
                    If close < 0 Then Throw New ParseException(line, "Missing ] at end of type token.")
                    t.Kind = Kind.TypeName
                    t.Text = s.Substring(i + 1, close - i - 1).Trim
                    i = close + 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse (c = "-"c AndAlso i + 1 < s.Length AndAlso Char.IsLetter(s(i + 1))) Then
                    i += 1
                    Do While i < s.Length AndAlso (IsNameChar(s(i)) OrElse (s(i) = "-"c AndAlso i + 1 < s.Length AndAlso Char.IsLetter(s(i + 1))))
                        i += 1
                    Loop
                    t.Kind = Kind.Word
                    t.Text = s.Substring(start, i - start)
                ElseIf c = ":"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = ":"c Then
                    i += 2
                    t.Kind = Kind.Punct
                    t.Text = "::"
                ElseIf "().,=".IndexOf(c) >= 0 Then
                    If c = "("c Then depth += 1
                    If c = ")"c AndAlso depth > 0 Then depth -= 1
                    i += 1
                    t.Kind = Kind.Punct
                    t.Text = c
                Else
                    Throw New ParseException(line, "Unexpected token '" & c & "'.")
                End If
                list.Add(t)
                space = False
            Loop
            list.Add(New Token With {.Kind = Kind.EndOfScript, .Text = "", .Line = line, .SpaceBefore = True})
            Return list
        End Function
#End Region

    End Class

End Namespace
