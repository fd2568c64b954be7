' Evaluates numeric expression text in two passes. Tokenize splits the text into a list of string
' tokens and replaces argument names and constants with their value text. The private Evaluate
' then walks that list recursively by operator precedence. The public Evaluate overloads set the
' argument table and the expression, then reset the position and parenthesis fields before the
' walk. Partial results travel as culture-formatted number text that is parsed again, so
' tokenizing and evaluating must run under the same culture. The token list, positions and
' parenthesis flags are fields shared by every recursive call, so one instance can run only one
' evaluation at a time.
Namespace Global.ZALVOLOR.MacroObjects
''' <summary>
''' Provides methods to evaluate numeric function expressions
''' </summary>
''' <remarks></remarks>
Public Class ExpressionEngine

    ''' <summary>
    ''' Single-character entries are matched against each input character during tokenizing.
    ''' "&lt;=", "&gt;=" and the word operators are only recognized after a whole token has been
    ''' assembled. "[" and "]" split tokens but map to precedence none in GetOperatorPrecedence.
    ''' </summary>
    Private validOperators As String() = New String() {",", "+", "-", "*", "/", "^", "(", ")", "[", "]", "<", ">", "=", "<=", ">=", "AND", "OR", "XOR"}
    ''' <summary>
    ''' Tokenize matches these names without regard to case and stores them upper-cased.
    ''' GetFunctionSignature must list each one with its argument count, or it is never evaluated as
    ''' a function.
    ''' </summary>
    Private validFunctions As String() = New String() {"LN", "LOG", "EXP", "POW", "IIF", "SHIFTL", "SHIFTR", "BYTE", "BYTEH", "BYTEL"}
    Private validConstants As String() = New String() {"PI", "E"}
    Private tokens As ArrayList
    Private Const BOOL_TRUE As Integer = 1              ' Signed integer
    Private Const BOOL_FALSE As Integer = 0
    ''' <summary>
    ''' Index of the character last read by NextChar; Tokenize starts it at -1 so that the first
    ''' NextChar reads index 0.
    ''' </summary>
    Private tokenizerPos As Integer = 0
    ''' <summary>
    ''' Index into tokens of the token being evaluated. Nested calls advance it, and step it back by
    ''' one when they hand a partial result to their caller.
    ''' </summary>
    Private evalPos As Integer = 0
    ''' <summary>
    ''' Set when a nested call stops at ')' or ','. It ends every enclosing loop up to the call that
    ''' opened the parenthesis or function argument, and that call clears it.
    ''' </summary>
    Private parenEscape As Boolean = False
    ''' <summary>
    ''' Count of open parentheses and function arguments not yet closed. A ')' or ',' met while the
    ''' count is zero throws "Mismatched parenthesis".
    ''' </summary>
    Private parenNesting As Integer = 0

    ''' <summary>
    ''' An operator ranked higher than the current call's lastPrec is applied inside that call; a
    ''' lower one returns to the caller. open_parens shares 0 with none, so '(' is always granted.
    ''' close_parens at 9 outranks every operator, so ')' is always reached. Tokens not listed in
    ''' GetOperatorPrecedence also get none.
    ''' </summary>
    Private Enum PrecedenceOptions
        none = 0
        open_parens = 0
        bitor = 1
        bitand = 2
        bitnot = 3
        equality = 4
        plus_minus = 5
        multiply_divide = 6
        power = 7
        close_parens = 9
    End Enum

#Region "Properties"
    Private _expression As String
    Public Property Expression() As String
        Get
            Return _expression
        End Get
        Set(ByVal value As String)
            _expression = value
        End Set
    End Property

    Private _args As Hashtable
    Public Property Arguments() As Hashtable
        Get
            Return _args
        End Get
        Set(ByVal value As Hashtable)
            _args = value
        End Set
    End Property
#End Region

#Region "Public Interface"
    ''' <summary>
    ''' The table stays in Arguments after the call, so a later parameterless Evaluate reuses it.
    ''' </summary>
    Public Function Evaluate(ByVal expression As String, ByVal args As Hashtable) As Double
        _args = args
        Return Me.Evaluate(expression)
    End Function

    ''' <summary>
    ''' The value is stored under the key "X", which Tokenize compares to names as written, so the
    ''' expression refers to it as X.
    ''' </summary>
    Public Function Evaluate(ByVal expression As String, ByVal xValue As Double) As Double
        _args = New Hashtable()
        _args.Add("X", xValue)
        Return Me.Evaluate(expression)
    End Function

    ''' <summary>
    ''' Tokenize walks the keys of Arguments, so Arguments must be set, even to an empty Hashtable,
    ''' before this overload is called.
    ''' </summary>
    Public Function Evaluate() As Double
        Return Me.Evaluate(_expression)
    End Function
#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Every evaluation re-tokenizes the text and resets the evaluation position and parenthesis
    ''' state, so state left by an earlier failed call does not carry over.
    ''' </summary>
    Private Function Evaluate(ByVal expr As String) As Double
        _expression = expr
        Tokenize()
        evalPos = 0
        parenEscape = False
        parenNesting = 0
        Return Me.Evaluate(PrecedenceOptions.none)
    End Function

    ''' <summary>
    ''' Returns NullChar past the end, which every tokenizer loop treats as end of input.
    ''' </summary>
    Private Function NextChar() As Char
        Dim c As Char = ControlChars.NullChar
        tokenizerPos += 1
        If tokenizerPos < _expression.Length Then
            c = _expression.Chars(tokenizerPos)
        End If
        Return c
    End Function

    ''' <summary>
    ''' Builds tokens in one left-to-right pass, where c always holds the next unread character.
    ''' fUnary is True at the start and after any operator except ')'. A '-' in that position
    ''' followed directly by a digit becomes part of a negative number token. "3*-2" gives the
    ''' tokens "3", "*", "-2", while "3-2" gives "3", "-", "2".
    ''' </summary>
    Private Sub Tokenize()
        tokens = New ArrayList
        tokenizerPos = -1
        If _expression.Length > 0 Then
            Dim token As String = Nothing
            Dim fSave As Boolean = False
            Dim fUnary As Boolean = True
            Dim c As Char = Me.NextChar()
            While c <> ControlChars.NullChar
                ' Retrive the next token
                If Array.IndexOf(validOperators, c.ToString()) >= 0 Then
                    ' Operators
                    token = c                   ' save the operator character
                    c = Me.NextChar()           ' lookahead to the next character

                    ' A space between '-' and the digit, or a name after it, keeps '-' as a
                    ' separate operator token.
                    If token = "-" AndAlso Char.IsNumber(c) AndAlso fUnary Then
                        ' unary minus - it's negative
                        token = Me.GetNumberSequence(token, c)
                        fUnary = False
                    ElseIf (token = ">" Or token = "<") AndAlso c = "="c Then
                        ' as token was... next character is "="
                        token = token & c
                        c = Me.NextChar()
                    End If
                    ' Recomputed for the token just formed. A merged number such as "-2" is not in
                    ' validOperators, so a '-' right after it is binary.
                    fUnary = Array.IndexOf(validOperators, token) >= 0 AndAlso token <> ")"
                    fSave = True                ' this token is ready to be saved
                ElseIf Char.IsWhiteSpace(c) Then
                    ' White space 
                    c = Me.NextChar()
                ElseIf Char.IsNumber(c) Or c = "."c Then
                    ' Numbers/decimal
                    token = Me.GetNumberSequence("", c)
                    fUnary = False
                    fSave = True
                ElseIf c = "&"c Then
                    ' Hexidecimal entry
                    c = Me.NextChar()
                    If Char.ToLower(c) = "h"c Then
                        token = Me.GetHexSequence("&", c)
                        fUnary = False
                        fSave = True
                    Else
                        Throw New Exception("Invalid use of Hex conversion operator '&'")
                    End If
                Else
                    ' Others - symbols, variables
                    token = c
                    c = Me.NextChar()
                    ' A name runs until whitespace, an operator character or the end. "x+1"
                    ' therefore splits into "x", "+", "1", but "x.y" stays one name.
                    While c <> ControlChars.NullChar AndAlso Not Char.IsWhiteSpace(c) AndAlso Array.IndexOf(validOperators, c.ToString()) = -1
                        ' grab next chars until whitespace or another operator
                        token &= c
                        c = Me.NextChar()
                    End While
                    Dim fIsValidToken As Boolean = False
                    ' Test for arguments
                    Dim foundKey As String = ""
                    Dim foundArg As Boolean = False
                    ' Keys are compared to the token as written, while constants, word operators
                    ' and functions below are compared upper-cased. A matching argument is
                    ' replaced by its value text, so an argument key spelled like a constant or
                    ' function takes priority over it.
                    For Each key As String In _args.Keys
                        If key = token Then
                            foundKey = key
                            foundArg = True
                            Exit For
                        End If
                    Next
                    If foundArg Then
                        token = CStr(_args(foundKey))
                        fUnary = False
                        fIsValidToken = True
                    ElseIf Array.IndexOf(validConstants, token.ToUpper()) >= 0 Then
                        ' Test for constants
                        token = Me.GetConstant(token.ToUpper()).ToString()
                        fUnary = False
                        fIsValidToken = True
                    ElseIf Array.IndexOf(validOperators, token.ToUpper()) >= 0 Then
                        ' Test for operators
                        token = token.ToUpper()
                        ' AND, OR and XOR arrive here because letters never pass the
                        ' single-character operator test. As after any other operator, a '-'
                        ' followed by a digit next is unary.
                        fUnary = True
                        fIsValidToken = True
                    ElseIf Array.IndexOf(validFunctions, token.ToUpper()) >= 0 Then
                        ' Test for validFunctions
                        token = token.ToUpper()
                        fUnary = False
                        fIsValidToken = True
                    End If
                    ' Any name that is not an argument, constant, word operator or function stops
                    ' tokenizing with an exception.
                    If Not fIsValidToken Then Throw New Exception("Unrecognized expression '" & token & "'")
                    fSave = True
                End If

                ' Save the token for processing
                If fSave = True Then
                    tokens.Add(token)
                    token = ""
                    fSave = False
                End If
            End While
        End If
    End Sub

    ''' <summary>
    ''' Reads start plus c, then digits, then at most one '.' and the digits after it. Through
    ''' ByRef, c comes back holding the first character after the number, so the caller's loop
    ''' continues from there.
    ''' </summary>
    Private Function GetNumberSequence(ByVal start As String, ByRef c As Char) As String
        Dim token As String = start & c
        c = Me.NextChar()
        While (c >= "0"c And c <= "9"c)
            token &= c
            c = Me.NextChar()
        End While
        If c = "."c Then
            token &= c
            c = Me.NextChar()
            While (c >= "0"c And c <= "9"c)
                token &= c
                c = Me.NextChar()
            End While
        End If

        ' The '.' is swapped for the current culture's decimal separator. IsNumeric, CDbl and
        ' Double.Parse in Evaluate use that culture, so "1.5" is read correctly even where ',' is
        ' the separator.
        Return token.Replace(".", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)
    End Function

    ''' <summary>
    ''' Collects "&amp;" plus c and every following character up to whitespace, an operator
    ''' character or the end, and returns that text unchanged. Evaluate later converts it with CDbl,
    ''' which reads the &amp;H prefix.
    ''' </summary>
    Private Function GetHexSequence(ByVal start As String, ByRef c As Char) As String
        Dim token As String = start & c
        c = Me.NextChar()
        While c <> ControlChars.NullChar And Not Char.IsWhiteSpace(c) And (Array.IndexOf(validOperators, c.ToString()) = -1)
            token &= c
            c = Me.NextChar()
        End While
        Try
            ' CDbl is called here only to reject malformed hex text at tokenizing time, with a
            ' message that names the token.
            Dim hexValue As Double = CDbl(token)
        Catch ex As Exception
            Throw New Exception("Invalid hexidecimal representation '" & token & "'")
        End Try
        Return token
    End Function

    ''' <summary>
    ''' Each operator whose precedence is above lastPrec (or equal to it, for '^') evaluates its right
    ''' side in a nested call; any other makes this call return. Each partial result is written back into token as
    ''' text and read again as the next operand. For "2*3+4", "2*3" gives "6", then "6+4" gives 10.
    ''' </summary>
    Private Function Evaluate(ByVal lastPrec As PrecedenceOptions) As Double
        Dim evalNumber As Double
        Dim evalResult As Double = 0
        Dim fLoop As Boolean = True
        Dim val As Double
        ' token is either the raw token at evalPos or, on later passes, the text of the partial
        ' result just computed. That result stands at the position of its last operand.
        Dim token As String = Me.GetToken(evalPos)
        Do While fLoop And Not parenEscape
            ' A function name must be followed by '(' and exactly numargs arguments separated by
            ' ','. Each argument is a nested call at precedence none that stops on ',' or ')' with
            ' parenEscape set, and the flag is cleared before the next argument.
            Dim numargs As Integer = Me.GetFunctionSignature(token)
            Dim opResult As Double
            If (numargs > 0) Then
                Dim args(numargs - 1) As String
                evalPos += 1
                If Me.GetToken(evalPos) = "(" Then
                    ' For POW(2,3), the first nested call stops on ',' without moving past it, and
                    ' the evalPos += 1 for the second argument skips the ','. The second call
                    ' stops after ')', leaving evalPos on the token that follows.
                    For iArg As Integer = 0 To numargs - 1
                        parenNesting += 1
                        evalPos += 1
                        val = Me.Evaluate(PrecedenceOptions.none)
                        args(iArg) = val.ToString()
                        parenEscape = False
                    Next
                Else
                    Throw New Exception("Invalid function call '" & token & "' - no open parens")
                End If
                evalNumber = Me.GetFunctionResult(token, args)
            ElseIf IsNumeric(token) Then
                evalNumber = CDbl(token)
                evalPos += 1
            ElseIf _args IsNot Nothing AndAlso _args.ContainsKey(token) Then
                ' contains an argument that should be treated as a variable
                evalNumber = DirectCast(_args(token), Double)
                evalPos += 1
            End If

            ' Get the next token
            If evalPos >= tokens.Count Then
                evalResult = evalNumber
                fLoop = False
            Else
                token = DirectCast(tokens(evalPos), String)
                Dim prec As PrecedenceOptions = Me.GetOperatorPrecedence(token)

                ' A ',' ends the current function argument. evalPos is left on the ',' so that the
                ' argument loop can skip it.
                If token = "," Then
                    If parenNesting > 0 Then
                        parenNesting -= 1
                        evalResult = evalNumber
                        fLoop = False
                        parenEscape = True
                    Else
                        Throw New Exception("Mismatched parenthesis")
                    End If
                ElseIf prec > lastPrec OrElse (prec = lastPrec AndAlso prec = PrecedenceOptions.power) OrElse lastPrec = PrecedenceOptions.none OrElse prec = 0 Then
                    ' Operator precedence grants evaluation
                    evalPos += 1
                    If token = "+" Then
                        ' Each binary operator evaluates its right side at its own precedence, so
                        ' tighter operators to the right are folded first. In 1+2*3 the nested
                        ' call returns 6, and the sum is 7.
                        val = Me.Evaluate(prec)
                        opResult = Me.Add(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "-" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.Subtract(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "*" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.Multiply(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "/" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.Divide(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "^" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.Power(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "<" Then
                        ' Comparisons give the text "1" or "0", so their result can feed IIF or
                        ' AND like any other number.
                        val = Me.Evaluate(prec)
                        If evalNumber < val Then
                            token = "1"
                        Else
                            token = "0"
                        End If
                    ElseIf token = "<=" Then
                        val = Me.Evaluate(prec)
                        If evalNumber <= val Then
                            token = "1"
                        Else
                            token = "0"
                        End If
                    ElseIf token = ">" Then
                        val = Me.Evaluate(prec)
                        If evalNumber > val Then
                            token = "1"
                        Else
                            token = "0"
                        End If
                    ElseIf token = "=" Then
                        val = Me.Evaluate(prec)
                        If evalNumber = val Then
                            token = "1"
                        Else
                            token = "0"
                        End If
                    ElseIf token = ">=" Then
                        val = Me.Evaluate(prec)
                        If evalNumber >= val Then
                            token = "1"
                        Else
                            token = "0"
                        End If
                    ElseIf token = "AND" Then
                        ' AND binds tighter than OR and XOR, which share the lowest level. All
                        ' three work on the operands after rounding to Long.
                        val = Me.Evaluate(prec)
                        opResult = Me.BinAND(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "OR" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.BinOR(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "XOR" Then
                        val = Me.Evaluate(prec)
                        opResult = Me.BinXOR(evalNumber, val)
                        token = opResult.ToString()
                    ElseIf token = "(" Then
                        ' '(' opens a nested call at precedence none that runs to the matching
                        ' ')'. evalPos is then stepped back onto the ')', so the next pass reads
                        ' the value as a number and moves past it.
                        parenNesting += 1
                        val = Me.Evaluate(prec)
                        token = val.ToString()
                        parenEscape = False
                        evalPos -= 1
                    End If
                    ' Reached when ')' closes the current group. The pending evalNumber becomes
                    ' this call's result, and parenEscape unwinds the callers up to the one that
                    ' opened the parenthesis.
                    If token = ")" Then
                        If parenNesting > 0 Then
                            parenNesting -= 1
                            evalResult = evalNumber
                            fLoop = False
                            parenEscape = True
                        Else
                            Throw New Exception("Mismatched parenthesis")
                        End If
                    ElseIf parenEscape Then
                        ' A nested call ended at ')' or ',', so the value just combined is this
                        ' call's result, and the loop ends on parenEscape. For "(2+3)", the '+'
                        ' call returns 3 at ')', and this level combines 5 and returns it to the
                        ' '(' handler.
                        evalResult = Double.Parse(token)
                    End If
                Else
                    ' op has less precedence than lastPrec, bail out of
                    ' recursive call
                    evalPos -= 1
                    ' evalPos was stepped back onto the last operand. The caller receives
                    ' evalNumber as that operand's text, and its own advance lands on this
                    ' operator again.
                    evalResult = evalNumber
                    fLoop = False
                End If
            End If
        Loop
        Return evalResult
    End Function

    ''' <summary>
    ''' Returns none for '(', '[', ']', ',' and any token not listed, including numbers.
    ''' </summary>
    Private Function GetOperatorPrecedence(ByVal token As String) As PrecedenceOptions
        Dim prec As PrecedenceOptions = PrecedenceOptions.none
        Select Case token.ToUpper()
            Case "+", "-"
                prec = PrecedenceOptions.plus_minus
            Case "*", "/"
                prec = PrecedenceOptions.multiply_divide
            Case "^"
                prec = PrecedenceOptions.power
            Case "("
                prec = PrecedenceOptions.none
            Case ")"
                prec = PrecedenceOptions.close_parens
            Case "OR", "XOR"
                prec = PrecedenceOptions.bitor
            Case "AND"
                prec = PrecedenceOptions.bitand
            Case "NOT"
                prec = PrecedenceOptions.bitnot
            Case "=", "<", ">", "<=", ">="
                prec = PrecedenceOptions.equality
        End Select
        Return prec
    End Function

    ''' <summary>
    ''' Returns Nothing past the end of tokens rather than throwing.
    ''' </summary>
    Private Function GetToken(ByVal pos As Integer) As String
        Dim token As Object = Nothing
        If pos < tokens.Count Then
            token = tokens(pos)
        End If
        Return CStr(token)
    End Function

    ''' <summary>
    ''' Names are matched exactly, so they must already be upper-cased, as Tokenize leaves them. A
    ''' result of 0 means the token is not a function.
    ''' </summary>
    Private Function GetFunctionSignature(ByVal token As String) As Integer
        Dim funcSignature As Integer = 0
        Dim singleValueFuncList As String() = New String() {"LN", "LOG", "EXP", "BYTEH", "BYTEL"}
        Dim doubleValueFuncList As String() = New String() {"POW", "SHIFTL", "SHIFTR", "BYTE"}
        Dim tripleValueFuncList As String() = New String() {"IIF"}

        If Array.IndexOf(singleValueFuncList, token) >= 0 Then
            funcSignature = 1
        ElseIf Array.IndexOf(doubleValueFuncList, token) >= 0 Then
            funcSignature = 2
        ElseIf Array.IndexOf(tripleValueFuncList, token) >= 0 Then
            funcSignature = 3
        End If

        Return funcSignature
    End Function

    ''' <summary>
    ''' Arguments arrive as the text of each nested result and are parsed back. The BYTE, SHIFTL and
    ''' SHIFTR counts go through Integer.Parse, so a count with a fraction such as 1.5 throws
    ''' FormatException.
    ''' </summary>
    Private Function GetFunctionResult(ByVal functionName As String, ByVal args As String()) As Double
        Dim result As Double = 0
        Select Case functionName.ToUpper()
            Case "LN"
                result = Me.MathLogE(Double.Parse(args(0)))
            Case "LOG"
                result = Me.MathLog10(Double.Parse(args(0)))
            Case "EXP"
                result = Me.MathExp(Double.Parse(args(0)))
            Case "POW"
                result = Me.MathPow(Double.Parse(args(0)), Double.Parse(args(1)))
            Case "BYTEL"
                result = Me.BinBytePosition(Double.Parse(args(0)), 0)
            Case "BYTEH"
                result = Me.BinBytePosition(Double.Parse(args(0)), 1)
            Case "BYTE"
                result = Me.BinBytePosition(Double.Parse(args(0)), Integer.Parse(args(1)))
            Case "SHIFTL"
                result = Me.BinShiftL(Double.Parse(args(0)), Integer.Parse(args(1)))
            Case "SHIFTR"
                result = Me.BinShiftR(Double.Parse(args(0)), Integer.Parse(args(1)))
            Case "IIF"
                ' All three IIF arguments are evaluated before the choice. Any nonzero condition
                ' picks the second, so IIF(2>1, 10, 20) gives 10.
                If Double.Parse(args(0)) <> 0 Then
                    result = Double.Parse(args(1))
                Else
                    result = Double.Parse(args(2))
                End If
            Case Else
                Throw New Exception("Invalid function call '" & functionName & "' - unrecognized or invalid arguments")
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Expects an upper-cased name; any other name gives 0.
    ''' </summary>
    Private Function GetConstant(ByVal constant As String) As Double
        Dim result As Double = 0
        Select Case constant
            Case "PI"
                result = Math.PI
            Case "E"
                result = Math.E
        End Select
        Return result
    End Function

    Private Function Add(ByVal a As Double, ByVal b As Double) As Double
        Return a + b
    End Function

    Private Function Subtract(ByVal a As Double, ByVal b As Double) As Double
        Return a - b
    End Function

    Private Function Multiply(ByVal a As Double, ByVal b As Double) As Double
        Return a * b
    End Function

    Private Function Divide(ByVal a As Double, ByVal b As Double) As Double
        ' A zero divisor gives NaN instead of an infinity, and that NaN then carries through later
        ' arithmetic.
        If b = 0.0 Then
            Return Double.NaN
        Else
            Return a / b
        End If
    End Function

    Private Function Power(ByVal a As Double, ByVal b As Double) As Double
        Return a ^ b
    End Function

    Private Function BinAND(ByVal a As Double, ByVal b As Double) As Double
        ' CLng rounds half to even before the bit operation, so 2.5 AND 3 uses 2 and gives 2.
        ' Values outside the Long range throw OverflowException.
        Return CLng(a) And CLng(b)
    End Function

    Private Function BinOR(ByVal a As Double, ByVal b As Double) As Double
        Return CLng(a) Or CLng(b)
    End Function

    Private Function BinXOR(ByVal a As Double, ByVal b As Double) As Double
        Return CLng(a) Xor CLng(b)
    End Function

    Private Function BinShiftL(ByVal num As Double, ByVal bits As Integer) As Double
        ' Shifts a Long, whose shift count VB masks to the low 6 bits, so SHIFTL(1, 65) gives 2.
        Return CLng(num) << bits
    End Function

    Private Function BinShiftR(ByVal num As Double, ByVal bits As Integer) As Double
        ' This is an arithmetic shift on a signed Long, so negative numbers keep their sign:
        ' SHIFTR(-8, 1) gives -4.
        Return CLng(num) >> bits
    End Function

    ''' <summary>
    ''' BYTE(&amp;H1234, 1) masks with &amp;HFF00 and shifts right by 8, giving &amp;H12 = 18;
    ''' BYTEL(&amp;H1234) gives &amp;H34 = 52. The mask comes from a Long shift, whose count is
    ''' taken modulo 64.
    ''' </summary>
    Private Function BinBytePosition(ByVal num As Double, ByVal position As Integer) As Double
        ' Position 8 gives an offset of 64, which the shift treats as 0. BYTE(x, 8) therefore
        ' reads the same low byte as BYTEL(x).
        Dim bitmask As Double = 255L << (8 * position)
        Return CLng(CDbl(CLng(num) And CLng(bitmask))) >> (8 * position)
    End Function

    Private Function MathLogE(ByVal a As Double) As Double
        ' Math.Log gives NaN for negative input and negative infinity for 0, and LN returns these
        ' unchanged.
        Return Math.Log(a)
    End Function

    Private Function MathLog10(ByVal a As Double) As Double
        Return Math.Log10(a)
    End Function

    Private Function MathExp(ByVal a As Double) As Double
        Return Math.Exp(a)
    End Function

    Private Function MathPow(ByVal a As Double, ByVal p As Double) As Double
        Return Math.Pow(a, p)
    End Function

#End Region

End Class
End Namespace
