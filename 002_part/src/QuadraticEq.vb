' Builds a step-by-step worked solution for one quadratic equation given as text, using square
' roots and completing the square, factoring, or the quadratic formula. The constructor does all
' the work: Main calls Trial to classify the equation, then runs one solver, which rewrites the
' equation string stage by stage. Each step normally appends a message to Msg, a hint to Hint and
' the expected answer to RightAns, so the three lists line up by step; callers read them
' afterwards through the Result functions. The solvers share helpers for standard form, bracket
' expansion, division, square roots and linear solving. Most parsing goes through
' MathMethodsBasic, whose shared Element array is read right after each TakeApart call.
Imports System.Text.RegularExpressions

''' <summary>
''' An instance is single-use: everything is filled in during New, and nothing here clears the lists
''' or METHOD, so another equation needs a new instance.
''' </summary>
Public Class QuadraticEq
    ''' <summary>
    ''' Marks plus-or-minus in answer strings, e.g. x=\2r3, where r is the root marker that sRoot
    ''' writes; the solvers write the same character literally.
    ''' </summary>
    Const PlusMinus As String = "\"
    ''' <summary>
    ''' Joins two alternative equations in one answer, e.g. x-1=2|x-1=-2; the step after it lists
    ''' both roots separated by a comma.
    ''' </summary>
    Const Mataha As String = "|"

    ''' <summary>
    ''' Set only by Trial; Main reads it only when MyMethod is 1.
    ''' </summary>
    Dim METHOD As Integer '解法を記録（1:平方表示, 2:因数分解, 3:解の公式）
    Dim Msg As New List(Of String) '途中式と文を記録
    ''' <summary>
    ''' An empty entry marks a step that only shows a message, and Main ends the list with "end";
    ''' HelpTimes is counted from the other entries.
    ''' </summary>
    Dim RightAns As New List(Of String) '正しい答えを記録
    Dim Hint As New List(Of String) 'ヒントを記録
    ''' <summary>
    ''' 1 lets Trial's METHOD choose the solver; 2, 3 and 4 force the square-root, factoring and
    ''' formula solvers, each one above the matching METHOD value.
    ''' </summary>
    Public MyMethod As Integer
    ''' <summary>
    ''' True when b²-4ac is a perfect square, which is what makes Trial choose factoring rather than
    ''' the formula.
    ''' </summary>
    Dim SolutionIsRational As Boolean
    'In-Form text effect
    Const Special As String = "!"
    ''' <summary>
    ''' EqAlign and EqSp appear at the start of continuation lines inside hint strings, as in
    ''' "$x=\r12" and "&amp;=2r3".
    ''' </summary>
    Const EqAlign As String = "$"
    Const EqSp As String = "&"
    ''' <summary>
    ''' These characters appear inside hint strings around fragments, as in ó-2ð in the transposing
    ''' hints.
    ''' </summary>
    Const Blk As String = "ð"
    Const Gry As String = "ñ"
    Const Blu As String = "ò"
    Const Red As String = "ó"
    Const Grn As String = "ô"
    Const Yel As String = "õ"
    ''' <summary>
    ''' Half the number of real answer entries, computed at the end of Main.
    ''' </summary>
    Dim HelpTimes As Integer
    Dim Help As Integer
    Dim LastMsg As String

    ''' <summary>
    ''' Runs the whole solution, so the Result functions can be read as soon as the object exists; M
    ''' must be stored in MyMethod before Main reads it.
    ''' </summary>
    Sub New(M As Integer, Fm As String)
        MyMethod = M '解法選択
        Main(Fm)
    End Sub


    ''' <summary>
    ''' Returns the list object itself, not a copy, so a caller that changes it changes this
    ''' instance's steps.
    ''' </summary>
    Function ResultMsg() As List(Of String)
        ResultMsg = Msg
    End Function

    ''' <summary>
    ''' Matches ResultMsg step by step; its last entry is "end".
    ''' </summary>
    Function ResultRightAns() As List(Of String)
        ResultRightAns = RightAns
    End Function

    ''' <summary>
    ''' Its final entry is empty, matching the LastMsg line that Main appends to Msg.
    ''' </summary>
    Function ResultHint() As List(Of String)
        ResultHint = Hint
    End Function
    Function ResultHelpTimes() As Integer
        ResultHelpTimes = HelpTimes
    End Function

    ''' <summary>
    ''' Classifies first, then dispatches, then closes the lists; the three closing appends leave
    ''' Msg, Hint and RightAns ending together whichever solver ran.
    ''' </summary>
    Private Sub Main(ByRef Fm As String) '判別（１）

        ' Trial receives Fm by value, so its rewriting does not reach the solver, which starts
        ' from the equation as given.
        Trial(Fm)


        Help = 1
        ' Automatic mode: the method Trial chose decides the solver.
        If MyMethod = 1 Then
            Select Case METHOD
                Case 1
                    SolveUsingPerfectSquareExpression(Fm)
                    Exit Select
                Case 2
                    SolveUsingFactoring(Fm)
                    Exit Select
                Case 3
                    SolveUsingFormulaOfTheSolution(Fm)
                    Exit Select
            End Select
        Else
            'ダブルクリックされたものを解く（MyMethod>1)
            Select Case MyMethod
                Case 2
                    SolveUsingPerfectSquareExpression(Fm)
                    Exit Select
                Case 3
                    ' Factoring runs only when IsQuadratic reports no warning for Fm; otherwise no
                    ' solver runs and only the closing entries below are added.
                    Dim IQ As IsQuadratic = New IsQuadratic(Fm, 1)
                    Dim WarningMessage As String = IQ.ResultWarningMsg
                    If WarningMessage = "" Then
                        SolveUsingFactoring(Fm)
                    End If
                    Exit Select
                Case 4
                    SolveUsingFormulaOfTheSolution(Fm)
                    Exit Select
            End Select
        End If
        ' LastMsg is still unset if the solver returned early, for example when factoring found no
        ' integer factors or was skipped above.
        Msg.Add(LastMsg)
        Hint.Add("")
        RightAns.Add("end")
        HelpTimes = 0
        ''ヘルプ数を計測する
        For Each x As String In RightAns
            If x <> "" And x <> "end" Then
                HelpTimes += 1
            End If
        Next
        ' Int truncates: with 5 answer entries, 5/2 = 2.5 gives HelpTimes 2.
        HelpTimes = Int(HelpTimes / 2)

    End Sub

    ''' <summary>
    ''' Sets METHOD: 1 for a pure square (no x term besides x², or one of the twelve bracket-squared
    ''' layouts), otherwise 2 when the discriminant is a perfect square and 3 when it is not.
    ''' </summary>
    Private Sub Trial(Fm As String)
        Dim UntouchedFm As String = Fm
        ' Brackets are expanded only in this working copy; UntouchedFm keeps the original text for
        ' the pattern tests below.
        If Fm.Contains("(") Then
            Bracket(Fm)
        End If
        '移項してシャッフルされた標準型にする（同類項のまとめはあとに行う）
        MathMethodsBasic.Transpose(Fm, 0) '移項
        ' Drops a "=+0" tail so the term list holds only the left-hand terms.
        Dim Fm2 As String = Fm.Replace("=+0", "")
        MathMethodsBasic.TakeApart(Fm2)
        Dim ELMNT As List(Of String) = MathMethodsBasic.Element.ToList
        Dim a As Integer
        Dim b As Integer
        Dim c As Integer

        ' Removes the first x² term; any remaining term containing x means there is a linear term.
        ' For 3x²-12=0 only -12 is left, so METHOD becomes 1 and the discriminant is never
        ' computed.
        ELMNT.Remove(ELMNT.Find(Function(x) x.Contains("x²")))
        If ELMNT.Find(Function(x) x.Contains("x")) = "" Then '(ax+b)²=0の形
            METHOD = 1
            Exit Sub
        End If
        ' Like terms are combined and a common factor divided out before a, b and c are read, so
        ' the discriminant is computed from the reduced coefficients.
        If MustCombine(Fm) Then MathMethodsBasic.CombineLikeTerms(Fm, 0)
        If GetSmartDivisor(Fm) <> 1 Then Fm = Smart(Fm)
        MathMethodsBasic.AlignTerms(Fm)
        Fm = MathMethodsBasic.Make(Fm)
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        ELMNT = MathMethodsBasic.Element.ToList
        ' a is taken from the first term, which relies on AlignTerms having put the x² term first;
        ' b and c stay 0 when no matching term exists.
        a = MathMethodsBasic.CoTrim(ELMNT(0))
        b = 0
        c = 0
        For Each s As String In ELMNT
            If Not s.Contains("x²") And s.Contains("x") Then
                b = MathMethodsBasic.CoTrim(s)
            End If
            If Not s.Contains("x") And s <> "=" And s <> "+0" Then
                c = MathMethodsBasic.CoTrim(s)
            End If
        Next
        Dim d As Integer = -b
        ' The discriminant; for example, x²-5x+6 gives 25-24 = 1.
        Dim D2 As Integer = b ^ 2 - 4 * a * c
        Dim f As Integer = 2 * a
        ' Assigning the Double to an Integer rounds it, so g*g equals D2 only for a perfect
        ' square: 1 gives g=1 (rational), while 24 gives √24≈4.90, g=5 and 25≠24 (irrational).
        Dim g As Integer = Math.Sqrt(D2)
        '平方根が整数ならば解は整数（有理数）
        If g * g = D2 Then
            SolutionIsRational = True
        Else
            SolutionIsRational = False
        End If
        ' The square-form patterns are tested on the text as the user wrote it, because expansion
        ' above removed the brackets.
        Fm = UntouchedFm
        Dim ReGx(11) As Regex

        ' The twelve patterns cover k(bx+c)² or k(c+bx)² set equal to a nonzero constant on either
        ' side, or plus or minus a constant with 0 on either side, e.g. 2(x-1)²=8 or 0=3+(2-x)².
        ReGx(0) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)²=-?[^0]\d*$") '1
        ReGx(1) = New Regex("^-?[^0]\d*=-?\d*\(-?\d*x[-+]\d+\)²$") '2
        ReGx(2) = New Regex("^-?\d*\(-?\d+[-+]\d*x\)²=-?[^0]\d*$") '3
        ReGx(3) = New Regex("^-?[^0]\d*=-?\d*\(-?\d+[-+]\d*x\)²$") '4
        ReGx(4) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)²[-+]\d+=0$")  '5
        ReGx(5) = New Regex("^-?\d*\(-?\d+[-+]\d*x\)²[-+]\d+=0$")  '6
        ReGx(6) = New Regex("^-?\d+[-+]\d*\(-?\d*x[-+]\d+\)²=0$")  '7
        ReGx(7) = New Regex("^-?\d+[-+]\d*\(-?\d+[-+]\d*x\)²=0$")  '8
        ReGx(8) = New Regex("^0=-?\d*\(-?\d*x[-+]\d+\)²[-+]\d+$")  '9
        ReGx(9) = New Regex("^0=-?\d*\(-?\d+[-+]\d*x\)²[-+]\d+$")  '10
        ReGx(10) = New Regex("^0=-?\d+[-+]\d*\(-?\d*x[-+]\d+\)²$")  '11
        ReGx(11) = New Regex("^0=-?\d+[-+]\d*\(-?\d+[-+]\d*x\)²$")  '12

        ' A single match is enough to set METHOD to 1, even when the discriminant test above would
        ' have chosen another method.
        For Each Rx In ReGx
            If Rx.IsMatch(Fm) Then METHOD = 1
        Next
        'それ以外は平方の式にできないので（ダブルクリックされていなければ）
        If METHOD <> 1 Then
            ' METHOD is still 0 here unless the x-term check or a pattern set it to 1.
            If SolutionIsRational Then
                METHOD = 2 '因数分解
            Else
                METHOD = 3 '解の公式（平方根の考えを使う）
            End If
        End If


    End Sub



    ''' <summary>
    ''' Solves by square roots, jumping between labelled stages with GoTo: TransposeConstant divides
    ''' by a and moves c, SolveUsingPerfectSquare completes the square and then jumps to ToStandard,
    ''' PerfectSquare handles ax²=b and runs on into TakeSquareRoot, and ToStandard takes the root
    ''' of (bx+c)²=d. Fm is rewritten at each stage, and each stage parses whatever text it
    ''' receives.
    ''' </summary>
    Private Sub SolveUsingPerfectSquareExpression(ByRef Fm As String)
        Msg.Add("平方根の考えを使って解きます。")
        Hint.Add("")
        RightAns.Add("")

        Dim LeftHandSide As String '左辺
        Dim RightHandSide As String '右辺
        Dim QuotientRHS As String
        Dim LeftHandSideVar As String

        Dim IndexOfVariable As Integer
        Dim IndexOfEqSign As Integer
        Dim SquareRgx As Regex
        Dim TypeOfRoot As Integer
        Dim CNVT As String()
        Dim DivideConstant As String
        Dim TwoDivX As String


        ' Reached when the user forced this method on an equation that Trial did not find in
        ' square form, so it must first be brought to x²+bx=c.
        If METHOD <> 1 And MyMethod = 2 Then
            'ax²=b の形でない場合また平方の式が直接与えられていない場合
            Dim SqRgx As New Regex("[-]?\d*x²[-+]\d*x=[-]?\d+")
            ' Already x²+bx=c with the constant on the right, so completing the square can start
            ' at once.
            If SqRgx.IsMatch(Fm) Then
                GoTo SolveUsingPerfectSquare
            End If
            ToStandardFromGiven(Fm)
            Dim N As Integer()
            ' After standardizing, {a, b, c} decides the entry stage; for example, x²+4x-3=0 gives
            ' {1, 4, -3} and goes to TransposeConstant.
            N = GetCoefficientsOfQuadraticEq(Fm)
            ' With b and c both nonzero the constant is moved first; with c = 0 the equation is
            ' already x²+bx=0. When only b = 0 the constant moves right, so ax²+c=0 becomes ax²=-c;
            ' then execution falls through to PerfectSquare.
            If N(1) <> 0 AndAlso N(2) <> 0 Then
                GoTo TransposeConstant
            ElseIf N(1) <> 0 AndAlso N(2) = 0 Then
                GoTo SolveUsingPerfectSquare
            ElseIf N(1) = 0 AndAlso N(2) <> 0 Then
                Msg.Add("左辺の定数を移項すると")
                Hint.Add("")
                ' For example, 2x²-8=0 becomes 2x²=8 here, and PerfectSquare then divides by 2.
                Fm = GetStandardPerfectSquareExpression(Fm)
                RightAns.Add(Fm)
            End If
        Else
            'x²=d (d>0)
            'a(bx+c)²=d  (a>0)
            Dim RgxLst(1) As Regex
            ' Accepts ax²=b or k(bx+c)²=d as they are; other square forms, such as (x-1)²-4=0 or
            ' 8=2(x-1)², are rewritten by GetStandardPerfectSquareExpression.
            RgxLst(0) = New Regex("^-?\d*x²=-?\d+$")
            RgxLst(1) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)²=-?\d+$")
            Dim RgxFound As Boolean = False
            For Each rgx In RgxLst
                If rgx.IsMatch(Fm) Then RgxFound = True
            Next
            If RgxFound = False Then
                Msg.Add("完全平方式をふくんだ一般的な式に直します。")
                Hint.Add("完全平方式をふくんだ一般的な式" & vbCr & "  ax²=b  (a>0)" & vbCr & "  a(bx+c)²=d  (a>0)" & vbCr & "２乗の係数(aの部分)を正の数にし、変数と定数の順序にも配慮してください。")
                Fm = GetStandardPerfectSquareExpression(Fm)
                RightAns.Add(Fm)
            End If

            ' Without a bracket the equation is now ax²=b; with one it goes to the bracket stage.
            If System.Text.RegularExpressions.Regex.IsMatch(Fm, "^-?\d*x²=-?\d+$") Then
                GoTo PerfectSquare
            Else
                GoTo ToStandard
            End If
        End If

PerfectSquare:
        'ax²=b  (a>0)
        SquareRgx = New Regex("^-?\d*x²=-?\d+$")
        ' Only ax²=b is handled here; for example, 3x²=12 gives coefficient 3 and right side 12,
        ' so Div makes QuotientRHS +4.
        If SquareRgx.IsMatch(Fm) Then
            MathMethodsBasic.Restore(Fm)
            IndexOfVariable = Fm.IndexOf("x")
            IndexOfEqSign = Fm.IndexOf("=")
            LeftHandSide = Fm.Substring(0, IndexOfVariable)
            RightHandSide = Fm.Substring(IndexOfEqSign + 1)
            QuotientRHS = Div(RightHandSide, LeftHandSide)
            ' A coefficient of +1 needs no division step and goes straight to the root; -1 is
            ' shown as multiplying both sides by -1 instead of dividing.
            If LeftHandSide = "-1" Then
                Msg.Add("両辺に-1をかけます。")
            ElseIf LeftHandSide = "+1" Then
                GoTo TakeSquareRoot
            Else
                Msg.Add("両辺を" & MathMethodsBasic.Make(LeftHandSide) & "で割ります。")

            End If
            Hint.Add("")
            Fm = MathMethodsBasic.Make("x²=" & QuotientRHS)
            RightAns.Add(Fm)
        End If
TakeSquareRoot:
        '平方根の考えを使う
        IndexOfEqSign = Fm.IndexOf("=")
        ' From here Fm is x²=q; the sign of q is dropped before its root is taken.
        RightHandSide = Fm.Substring(IndexOfEqSign + 1)
        RightHandSide = MathMethodsBasic.SignDel(RightHandSide, True)
        ' TypeInRootOf only selects the hint: 1 is a perfect square, 2 has a square factor that
        ' can come out, 3 has none, and 4 and above are fractions. Types 2 and above 3 also record
        ' an unsimplified \r step first.
        TypeOfRoot = TypeInRootOf(RightHandSide)

        Msg.Add("平方根の考えを利用して")
        '例示
        If TypeOfRoot = 1 Then
            Hint.Add("平方根は整数の有理数になります。")
        ElseIf TypeOfRoot = 2 Then
            Hint.Add("根号を使って平方根にしてください。" & vbCr & "例　x²=12" & vbCr & "$x=\r12")
            Fm = "x=\r" & RightHandSide
            RightAns.Add(Fm)
            Msg.Add("したがって")
            Hint.Add("平方因数を出します。" & vbCr & "例　r12=r[2²*3]" & vbCr & "&=2r3")
        ElseIf TypeOfRoot = 3 Then
            Hint.Add("平方根は平方因数の出ない無理数になります。")
        Else
            Hint.Add("根号を使って平方根にしてください。" & vbCr & "例　x²=15/4" & vbCr & "$x=\r[15/4]")
            Fm = "x=\r[" & RightHandSide & "]"
            RightAns.Add(Fm)
            Msg.Add("したがって")
            Hint.Add("必要に応じて、根号を取る、平方因数を外に出す、分母の有理化を行ってください。" & vbCr & "例１ r4=r[2²]=2" & vbCr & "例２ r12=r[2²*3]=2r3" & vbCr & "例３ r[3/2]=r3/r2" & vbCr & "&=[r3*r2]/[r2*r2]=r6/2")
        End If
        ' sRoot, with square factors taken out, gives the final form: x²=12 becomes x=\2r3 and
        ' x²=4 becomes x=\2.
        Fm = "x=\" & sRoot(RightHandSide, True)
        RightAns.Add(Fm)
        LastMsg = "答　" & Fm
        Exit Sub


ToStandard:
        'a(bx+c)²+d=0 の形を与えている場合、+d を右辺に移項する
        SquareRgx = New Regex("^-?\d*\(-?\d*x[-+]\d+\)²[-+]\d+=0$")
        ' First moves a trailing constant: for 2(x-1)²-8=0 the text between ² and = is -8, and it
        ' moves right to give 2(x-1)²=8.
        If SquareRgx.IsMatch(Fm) Then
            IndexOfVariable = Fm.IndexOf("²")
            IndexOfEqSign = Fm.IndexOf("=")
            Dim d1 As String
            Dim d0 As String
            d1 = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
            d0 = Fm.Substring(0, IndexOfVariable + 1)
            Msg.Add(d1 & "を右辺に移項します。")
            Hint.Add("")
            Fm = MathMethodsBasic.Make(d0 & "=" & MathMethodsBasic.SignChange(d1))
            RightAns.Add(Fm)
        End If

        'a(bx+c)²=d の形で係数があるとき
        If System.Text.RegularExpressions.Regex.IsMatch(Fm.Substring(0, 1), "[-1-9]") Then '0でないとき
            ' The leading factor is everything before the bracket, and a lone "-" counts as -1. A
            ' first character of "-" or 1-9 means such a factor exists; a leading ( means there is
            ' none.
            IndexOfVariable = Fm.IndexOf("(")
            IndexOfEqSign = Fm.IndexOf("=", IndexOfVariable)
            LeftHandSide = Fm.Substring(0, IndexOfVariable)
            If LeftHandSide = "-" Then
                LeftHandSide = "-1"
            End If
            ' Keeps the bracket, the square and the = sign, so the quotient can be appended
            ' directly: 2(x-1)²=8 becomes (x-1)²=+4 before Make.
            LeftHandSideVar = Fm.Substring(IndexOfVariable, IndexOfEqSign - IndexOfVariable + 1)
            RightHandSide = Fm.Substring(IndexOfEqSign + 1)
            Msg.Add("両辺を" & LeftHandSide & "で割ると")
            Hint.Add("")
            QuotientRHS = Div(RightHandSide, LeftHandSide)
            Fm = MathMethodsBasic.Make(LeftHandSideVar & QuotientRHS)
            RightAns.Add(Fm)
        End If
        ''標準的な形から一歩進ませる
        IndexOfVariable = Fm.IndexOf("=")
        ' Takes the inside of the bracket by dropping the leading ( and the three characters )²=
        ' up to the sign. For (x-1)²=4, = is at 6 and Substring(1, 3) gives x-1. This relies on Fm
        ' now starting with (.
        LeftHandSideVar = Fm.Substring(1, IndexOfVariable - 3)
        QuotientRHS = Fm.Substring(IndexOfVariable + 1)
        'ax²=b の特殊パターン
        If QuotientRHS = "0" Then
            'ax²=0
            QuotientRHS = sRoot(QuotientRHS, True)
            ' A zero right side means a double root, so (bx+c)²=0 reduces to the single linear
            ' equation bx+c=0.
            Msg.Add("２次方程式を成り立たせるのは")
            Hint.Add("")
            Fm = LeftHandSideVar & "=" & QuotientRHS
            RightAns.Add(Fm)
            'x²=0
            If LeftHandSideVar.StartsWith("x") Then
                '解が一つならばLinearで最後の一歩をふみだす
                Dim LinearAns As String = Linear(Fm)
                Msg.Add("したがって")
                Hint.Add("")
                Fm = MathMethodsBasic.Make(LinearAns)
                RightAns.Add(Fm)
            Else
                'ax+b=0
                IndexOfVariable = LeftHandSideVar.IndexOf("x")
                ' With a coefficient, as in 2x-1=0: the text after x (-1) moves right, then 2x=1
                ' is divided by 2 to give x=1/2.
                RightHandSide = LeftHandSideVar.Substring(IndexOfVariable + 1)
                IndexOfVariable = LeftHandSideVar.IndexOf("x")
                LeftHandSideVar = LeftHandSideVar.Substring(0, IndexOfVariable + 1)
                Msg.Add(RightHandSide & "を移項します。")
                Hint.Add("")
                Fm = MathMethodsBasic.Make(LeftHandSideVar & "=" & MathMethodsBasic.SignChange(RightHandSide))
                RightAns.Add(Fm)
                LeftHandSide = LeftHandSideVar.Substring(0, LeftHandSideVar.Length - 1)
                RightHandSide = MathMethodsBasic.SignChange(RightHandSide)
                Msg.Add("したがって")
                Hint.Add("")
                Fm = MathMethodsBasic.Make("x=" & Div(RightHandSide, LeftHandSide))
                RightAns.Add(Fm)
            End If
        Else
            'それ以外の場合は定番の平方の式を得る
            TypeOfRoot = TypeInRootOf(QuotientRHS)

            ' The TypeOfRoot cases are the same as in TakeSquareRoot; types 2 and above 3 again
            ' show the root before it is simplified.
            Msg.Add("平方根の考えを利用して")
            If TypeOfRoot = 1 Then
                Hint.Add("平方根は整数の有理数になります。" & vbCr & "例　(x+1)²=4" & vbCr & "$x+1=\2")
            ElseIf TypeOfRoot = 2 Then
                Hint.Add("根号を使って平方根にしてください。" & vbCr & "例　(x+1)²=12" & vbCr & "$x+1=\r12")
                Fm = LeftHandSideVar & "=\r" & QuotientRHS
                RightAns.Add(Fm)
                Msg.Add("無理数の平方因数をだして")
                Hint.Add("無理数の平方因数を出す。" & vbCr & "例　r12=r[ó2²ð*3]" & vbCr & "&=ó2ðr3")
            ElseIf TypeOfRoot = 3 Then
                Hint.Add("平方根は平方因数の出ない無理数になります。")
            Else
                Hint.Add("根号を使って平方根にしてください。" & vbCr & "例　(x-2)²=5/12" & vbCr & "$x-2=\r[5/12]")
                Fm = LeftHandSideVar & "=\r[" & QuotientRHS & "]"
                RightAns.Add(Fm)
                Msg.Add("根号をふくんだ式を簡素な形にすると")
                Hint.Add("必要に応じて、根号を取る、平方因数を外に出す、分母の有理化を行ってください。" & vbCr & "例１ r4=r[2²]=2" & vbCr & "例２ r12=r[2²*3]=2r3" & vbCr & "例３ r[3/2]=r3/r2" & vbCr & "&=[r3*r2]/[r2*r2]=r6/2")
            End If
            ' For example, (x+2)²=7 gives r7 and Fm x+2=\r7, while (x-1)²=4 gives 2 and Fm x-1=\2.
            QuotientRHS = sRoot(QuotientRHS, True)
            Fm = LeftHandSideVar & "=\" & QuotientRHS
            RightAns.Add(Fm)
            ' A root without r is rational, so the ± splits into two linear equations joined by
            ' Mataha and solved by Linear, e.g. x-1=2|x-1=-2, then x=3,x=-1.
            If QuotientRHS.Contains("r") = False Then
                Msg.Add("２次方程式を成り立たせるのは")
                Dim DBL As String = MathMethodsBasic.Make(LeftHandSideVar & "=" & QuotientRHS)
                Dim MNS As String = MathMethodsBasic.Make(LeftHandSideVar & "=" & MathMethodsBasic.SignChange(QuotientRHS))
                Fm = DBL & Mataha & MNS
                Hint.Add("２つの式の間に「または」を入れてください。")
                RightAns.Add(Fm)
                Msg.Add("２次方程式の解は")
                DBL = Linear(DBL)
                MNS = Linear(MNS)
                Fm = MathMethodsBasic.Make(DBL & "," & MNS)
                Hint.Add("今度は「,」ですよ。")
                RightAns.Add(Fm)
            Else
                'sqrtが整数でない場合
                If Fm.StartsWith("x") Then
                    'x+d=Xa
                    IndexOfVariable = Fm.IndexOf("x")
                    ' Irrational root with a bare x: only the constant moves, and the rational
                    ' part stays in front, so x+2=\r7 becomes x=-2\r7.
                    IndexOfEqSign = Fm.IndexOf("=")
                    LeftHandSide = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
                    RightHandSide = Fm.Substring(IndexOfEqSign + 1)
                    ' A fraction in the root then needs one common denominator: x=-1\r6/2 becomes
                    ' x=[-2\r6]/2 through Combine.
                    If RightHandSide.Contains("/") Then
                        Msg.Add(LeftHandSide & "を右辺に移項します。")
                        Hint.Add(LeftHandSide & "は有理数なので符号を変えて前に置きます。")
                        Fm = MathMethodsBasic.Make("x=" & MathMethodsBasic.SignChange(LeftHandSide) & RightHandSide)
                        RightAns.Add(Fm)
                        Msg.Add("分数を１つにすると")
                        Hint.Add("分母を1つにする。" & vbCr & "例　3\r5/2=6/2\r5/2" & vbCr & "&=[6\r5]/2")
                        Fm = Combine(Fm)
                        RightAns.Add(Fm)
                    Else
                        Msg.Add("左辺の定数を移項します。")
                        Fm = MathMethodsBasic.Make("x=" & MathMethodsBasic.SignChange(LeftHandSide) & RightHandSide)
                        Hint.Add("有理数が前ですよ。" & vbCr & "例  xó+2ð=\2r3" & vbCr & "$x=ó-2ð\2r3")
                        RightAns.Add(Fm)
                    End If
                Else
                    'ax+d=Xb
                    IndexOfVariable = Fm.IndexOf("x")
                    ' With a coefficient on x, as in 2x+1=\r5, RightHandSide gets +1 (the text
                    ' between x and =), LeftHandSideVar gets 2x and QuotientRHS gets \r5, giving
                    ' 2x=-1\r5.
                    IndexOfEqSign = Fm.IndexOf("=")
                    RightHandSide = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
                    LeftHandSideVar = Fm.Substring(0, IndexOfVariable + 1)
                    QuotientRHS = Fm.Substring(IndexOfEqSign + 1)
                    Msg.Add("左辺の定数を移項します。")
                    Hint.Add("左辺の定数を移項する。" & vbCr & "例  3xó+2ð=\r5" & vbCr & "$3x=ó-2ð\r5" & vbCr & "有理数は無理数の前に書きます。")


                    Fm = MathMethodsBasic.Make(LeftHandSideVar & "=" & MathMethodsBasic.SignChange(RightHandSide) & QuotientRHS)

                    RightAns.Add(Fm)
                    ' Fraction case: Combine runs first, then the numerator parts inside [ ] and
                    ' the denominator after / are read back. Dividing by the x coefficient then
                    ' multiplies the denominator.
                    If Fm.Contains("/") Then
                        Msg.Add("分母を１つにすると")
                        Hint.Add("分母を1つにする。" & vbCr & "例　-2\r3/2=[-4\r3]/2")
                        Fm = Combine(Fm)
                        RightAns.Add(Fm)
                        IndexOfVariable = Fm.IndexOf("[")
                        IndexOfEqSign = Fm.IndexOf("\")
                        ' For 2x=[-2\r6]/2: sqrtC is -2, sqrtV is r6, LeftHandSideV is 2 and
                        ' LeftHandSide is 2, so the result is x=[-2\r6]/4.
                        Dim sqrtC As String = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
                        IndexOfVariable = IndexOfEqSign
                        IndexOfEqSign = Fm.IndexOf("]")
                        Dim sqrtV As String = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
                        IndexOfVariable = Fm.IndexOf("/")
                        Dim LeftHandSideV As String = Fm.Substring(IndexOfVariable + 1)
                        IndexOfVariable = Fm.IndexOf("x")
                        LeftHandSide = Fm.Substring(0, IndexOfVariable)
                        If LeftHandSide = "-" Then
                            LeftHandSide = "-1"
                        End If
                        Msg.Add(LeftHandSide & "で両辺を割ります。")
                        ' A negative coefficient is kept out of the denominator: the numerator's
                        ' rational part changes sign and the product's leading minus is cut off,
                        ' so a coefficient of -3 with denominator 2 gives 6.
                        If LeftHandSide.StartsWith("-") Then
                            sqrtC = MathMethodsBasic.SignChange(sqrtC)
                            sqrtC = MathMethodsBasic.SignDel(sqrtC, True)
                            LeftHandSideV = CStr(CInt(LeftHandSideV) * CInt(LeftHandSide))
                            LeftHandSideV = LeftHandSideV.Substring(1)
                            Fm = MathMethodsBasic.Make("x=[" & sqrtC & "\" & sqrtV & "]/" & LeftHandSideV)
                            Hint.Add("分数をある数で割るということは、分母にその数をかけるのと同じことです。" & vbCr & "「－」(－1)は分子にかけます。" & vbCr & "例　ó-3ðx=[-4\r14]/2" & vbCr & "$x=[ó-1ð*(-4\r14)]/[2*ó3]" & vbCr & "$x=[4\r14]/6")

                        Else
                            sqrtC = MathMethodsBasic.SignDel(sqrtC, True)
                            LeftHandSideV = CStr(CInt(LeftHandSideV) * CInt(LeftHandSide))
                            Fm = "x=[" & sqrtC & "\" & sqrtV & "]/" & LeftHandSideV
                            Hint.Add("分数をある数で割るということは、分母にその数をかけるのと同じことです。" & vbCr & "例　ó3ðx=[-4\r14]/[ó2]" & vbCr & "$x=[-4\r14]/[ó6]")
                        End If
                        RightAns.Add(Fm)
                    Else
                        '両辺を定数で割る
                        IndexOfVariable = Fm.IndexOf("x")
                        ' No fraction: 2x=-1\r5 splits into LeftHandSide 2, QuotientLHS -1 (the
                        ' text between = and \) and sqrtInRHS r5.
                        LeftHandSide = Fm.Substring(0, IndexOfVariable)
                        Msg.Add(LeftHandSide & "で両辺を割ります。")
                        IndexOfVariable = Fm.IndexOf("=")
                        IndexOfEqSign = Fm.IndexOf("\")
                        Dim QuotientLHS As String = Fm.Substring(IndexOfVariable + 1, IndexOfEqSign - IndexOfVariable - 1)
                        Dim sqrtInRHS As String = Fm.Substring(IndexOfEqSign + 1)
                        ' A bare root has no factor to cancel with the coefficient, so the result
                        ' is a fraction with the coefficient as denominator, e.g. x=[-1\r5]/2.
                        If sqrtInRHS.StartsWith("r") Then
                            If LeftHandSide.StartsWith("-") Then
                                LeftHandSide = MathMethodsBasic.SignChange(LeftHandSide)
                                LeftHandSide = LeftHandSide.Substring(1)
                                QuotientLHS = MathMethodsBasic.SignChange(QuotientLHS)
                                Hint.Add("分数になります。「－」は分母に置くのではなく分子に「－1」をかけます。" & vbCr & "例  ó-3ðx=-1\r5" & vbCr & "$x=[ó-1ð*(-1\r5)]/[ó3]" & vbCr & "$x=[1\r5]/3")
                            Else
                                Hint.Add("分数になります。")
                            End If
                            QuotientLHS = MathMethodsBasic.SignDel(QuotientLHS, True)
                            Fm = MathMethodsBasic.Make("x=[" & QuotientLHS & "\" & sqrtInRHS & "]/" & LeftHandSide)
                        Else

                            '例　3xó+2ð=\2r10
                            IndexOfVariable = sqrtInRHS.IndexOf("r")
                            Dim RootCo As String = sqrtInRHS.Substring(0, IndexOfVariable)
                            Dim sqrtV As String = sqrtInRHS.Substring(IndexOfVariable)
                            Dim GCM As Integer
                            GCM = MathMethodsBasic.GCD(LeftHandSide, QuotientLHS)
                            GCM = MathMethodsBasic.GCD(GCM, RootCo)
                            If GCM <> 1 Then
                                LeftHandSide = CStr(CInt(LeftHandSide) \ GCM)
                                QuotientLHS = CStr(CInt(QuotientLHS) \ GCM)
                                RootCo = CStr(CInt(RootCo) \ GCM)
                                ' A factor of 1 is not written before r.
                                If RootCo = "1" Then RootCo = ""
                                sqrtInRHS = RootCo & sqrtV

                                If LeftHandSide = "1" Then
                                    Fm = MathMethodsBasic.Make("x=" & QuotientLHS & "\" & sqrtInRHS)

                                ElseIf LeftHandSide = "-1" Then
                                    QuotientLHS = MathMethodsBasic.SignChange(QuotientLHS)
                                    Fm = MathMethodsBasic.Make("x=" & QuotientLHS & "\" & sqrtInRHS)
                                Else
                                    If LeftHandSide.StartsWith("-") Then
                                        LeftHandSide = MathMethodsBasic.SignChange(LeftHandSide)
                                        LeftHandSide = LeftHandSide.Substring(1)
                                        QuotientLHS = MathMethodsBasic.SignChange(QuotientLHS)
                                    End If
                                    QuotientLHS = MathMethodsBasic.SignDel(QuotientLHS, True)
                                    Fm = MathMethodsBasic.Make("x=[" & QuotientLHS & "\" & sqrtInRHS & "]/" & LeftHandSide)
                                End If
                            Else
                                If LeftHandSide.StartsWith("-") Then
                                    LeftHandSide = MathMethodsBasic.SignChange(LeftHandSide)
                                    LeftHandSide = LeftHandSide.Substring(1)
                                    QuotientLHS = MathMethodsBasic.SignChange(QuotientLHS)
                                End If
                                QuotientLHS = MathMethodsBasic.SignDel(QuotientLHS, True)

                                Fm = MathMethodsBasic.Make("x=[" & QuotientLHS & "\" & sqrtInRHS & "]/" & LeftHandSide)
                            End If
                        End If
                        RightAns.Add(Fm)
                    End If

                End If
            End If
        End If
        LastMsg = "答　" & Fm
        Exit Sub


TransposeConstant:
        'ax²+bx+c=0 の場合
        MathMethodsBasic.Restore(Fm)
        ' Starting from ax²+bx+c=0, CNVT holds the three terms in order, and the variable names
        ' are reused: LeftHandSide holds a, RightHandSide b and QuotientRHS c.
        MathMethodsBasic.TakeApart(Fm)
        CNVT = MathMethodsBasic.Element
        LeftHandSide = MathMethodsBasic.CoTrim(CNVT(0))
        RightHandSide = MathMethodsBasic.CoTrim(CNVT(1))
        QuotientRHS = MathMethodsBasic.CoTrim(CNVT(2))

        DivideConstant = LeftHandSide
        ' For example, 2x²+8x-6=0: b and c become +4 and -3, then the constant moves right to give
        ' x²+4x=3.
        If DivideConstant <> "+1" Then
            DivideConstant = LeftHandSide
            Msg.Add("両辺を" & MathMethodsBasic.SignDel(DivideConstant, True) & "で割ると")
            Hint.Add("")
            LeftHandSide = Div(RightHandSide, DivideConstant)
            RightHandSide = Div(QuotientRHS, DivideConstant)
            Fm = MathMethodsBasic.Make("x²" & LeftHandSide & "x" & RightHandSide & "=0")
            RightAns.Add(Fm)
        Else
            LeftHandSide = RightHandSide
            RightHandSide = QuotientRHS
        End If
        Msg.Add("左辺の定数を移項すると")
        RightHandSide = MathMethodsBasic.SignChange(RightHandSide)
        Fm = "x²" & LeftHandSide & "x=" & RightHandSide
        Fm = MathMethodsBasic.Make(Fm)
        Hint.Add("定数を移項する。" & vbCr & "例  x²+7xó-6ð=0" & vbCr & "$x²+7x=ó6")
        RightAns.Add(Fm)

SolveUsingPerfectSquare: '例  x²+23x=14
        ' Expects four elements (x², bx, = and the constant), so CNVT(3) is the right side; a
        ' leading coefficient other than 1 is divided out first.
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        CNVT = MathMethodsBasic.Element
        LeftHandSide = MathMethodsBasic.CoTrim(CNVT(0))
        RightHandSide = MathMethodsBasic.CoTrim(CNVT(1))
        QuotientRHS = MathMethodsBasic.CoTrim(CNVT(3))
        If LeftHandSide = "+1" Then
            LeftHandSide = RightHandSide
            RightHandSide = QuotientRHS
        Else
            DivideConstant = LeftHandSide
            Msg.Add("両辺を" & DivideConstant & "で割ると")
            LeftHandSide = Div(RightHandSide, DivideConstant)
            RightHandSide = Div(QuotientRHS, DivideConstant)
            Fm = MathMethodsBasic.Make("x²" & LeftHandSide & "x=" & RightHandSide)
            RightAns.Add(Fm)
        End If
        ' Half the x coefficient without its sign; the sign of b decides below whether the bracket
        ' gets + or -.
        TwoDivX = Div(LeftHandSide, "2")
        TwoDivX = MathMethodsBasic.SignDel(TwoDivX, False)

        Msg.Add("両辺にxの係数、" & MathMethodsBasic.SignDel(LeftHandSide, False) & "の半分の２乗を加えると")
        ' A fractional half is bracketed before squaring, so x²+3x=5 becomes
        ' x²+3x+(3/2)²=5+(3/2)².
        If TwoDivX.Contains("/") Then
            Fm = "x²" & LeftHandSide & "x+(" & TwoDivX & ")²=" & RightHandSide & "+(" & TwoDivX & ")²"
            Hint.Add("xの係数の半分を加える。" & vbCr & "例  x²+3x=5" & vbCr & "　  x²+3xó+(3/2)²ð=5ó+(3/2)²" & vbCr & "分数を２乗する場合（　）をつけてください。")

        Else
            Fm = "x²" & LeftHandSide & "x+" & TwoDivX & "²=" & RightHandSide & "+" & TwoDivX & "²"
            Hint.Add("xの係数の半分の２乗を加える。" & vbCr & "例    x²+ó4ðx=1" & vbCr & "$x²+4x+ó2²ð=1+ó2²")
        End If
        Fm = MathMethodsBasic.Make(Fm)
        RightAns.Add(Fm)
        Msg.Add("左辺を因数分解、右辺を計算すると")
        Hint.Add("因数分解の公式2，3" & vbCrLf & "2. x²+2ax+a²=(x+a)²" & vbCrLf & "3. x²-2ax+a²=(x-a)²")
        If LeftHandSide.Substring(0, 1) = "+" Then
            LeftHandSide = MathMethodsBasic.SignAdd(TwoDivX)
        Else
            LeftHandSide = MathMethodsBasic.SignChange(TwoDivX)
        End If

        ' For x²+4x=3, TwoDivX is 2 and its square is 4, giving (x+2)²=7, which ToStandard then
        ' solves as x=-2\r7.
        RightHandSide = MathMethodsBasic.Add(RightHandSide, Square(TwoDivX))
        Fm = "(x" & LeftHandSide & ")²=" & RightHandSide
        Fm = MathMethodsBasic.Make(Fm)
        RightAns.Add(Fm)

        ' Rejoins the bracket stage, which takes the square root of the completed square.
        GoTo ToStandard

    End Sub


    ''' <summary>
    ''' Rewrites a square-form equation as k(...)²=d or kx²=d with the square on the left. The
    ''' squared part is swapped for a placeholder x, constants from both sides are summed on the
    ''' right, and the bracket is put back with its x term first. A result that starts with - is
    ''' multiplied by -1.
    ''' </summary>
    Private Function GetStandardPerfectSquareExpression(Fm As String) As String
        Dim IndexOfEqSign As Integer
        Dim IndexOfVariable As Integer
        If Fm.Contains(")²") Then
            IndexOfEqSign = Fm.IndexOf("=")
            IndexOfVariable = Fm.IndexOf(")²")
            ' The square is right of =, so the sides are swapped: 8=2(x-1)² becomes 2(x-1)²=8.
            If IndexOfVariable > IndexOfEqSign Then
                Dim Left As String = Fm.Substring(0, IndexOfEqSign)
                Dim Right As String = Fm.Substring(IndexOfEqSign + 1)
                Fm = Right & "=" & Left
            End If
            IndexOfVariable = Fm.IndexOf("(")
            Dim IndexOfSquare As Integer = Fm.IndexOf("²")
            Dim SquareVariable As String = Fm.Substring(IndexOfVariable, IndexOfSquare - IndexOfVariable + 1)
            ' Replaces the whole squared bracket, so any factor before it becomes the
            ' placeholder's coefficient: 2(x-1)²-8=0 becomes 2x-8=0.
            Fm = Fm.Replace(SquareVariable, "x")
            MathMethodsBasic.Restore(Fm)
            MathMethodsBasic.TakeApart(Fm)
            Dim ele As List(Of String) = MathMethodsBasic.Element.ToList
            IndexOfEqSign = ele.IndexOf("=")
            'x項の集合を得る
            Fm = ""
            For Each N As String In ele
                If N.Contains("x") Then Fm &= N
            Next
            Fm &= "="
            '定数の合計を得る
            Dim L As String = "+0"
            ' Constants left of = change sign as they move right: 2x-8=0 gives 0+8+0 = 8, so Fm
            ' becomes 2x=+8.
            For Each N As String In ele
                If N <> "=" AndAlso N.Contains("x") = False Then
                    If ele.IndexOf(N) < IndexOfEqSign Then
                        L = MathMethodsBasic.Add(L, MathMethodsBasic.SignChange(N))
                    Else
                        L = MathMethodsBasic.Add(L, N)
                    End If
                End If
            Next
            Fm &= MathMethodsBasic.SignAdd(L)
            '括弧の中の項を並べ替える
            SquareVariable = SquareVariable.Substring(1, SquareVariable.Length - 3)
            ' After ( and )² are stripped, the inside is rebuilt with its x term first, so (1-x)²
            ' becomes (-x+1)².
            MathMethodsBasic.Restore(SquareVariable)
            MathMethodsBasic.TakeApart(SquareVariable)
            SquareVariable = ""
            For Each x As String In MathMethodsBasic.Element
                If x.Contains("x") Then
                    SquareVariable &= x
                End If
            Next
            For Each x As String In MathMethodsBasic.Element
                If x.Contains("x") = False Then
                    SquareVariable &= x
                End If
            Next
            SquareVariable = "(" & SquareVariable & ")" & "²"
            ' Only the placeholder contains x, so this puts the bracket back where it was.
            Fm = Fm.Replace("x", SquareVariable)
            Fm = MathMethodsBasic.Make(Fm)

        Else
            ' Without brackets x² itself is the placeholder, so the same gathering turns 2x²-8=0
            ' into 2x²=8.
            Fm = Fm.Replace("x²", "x")
            '右辺にxがあれば両辺を入れ替える
            IndexOfEqSign = Fm.IndexOf("=")
            Dim Left As String = Fm.Substring(0, IndexOfEqSign)
            Dim Right As String = Fm.Substring(IndexOfEqSign + 1)
            If Right.Contains("x") Then
                Fm = Right & "=" & Left
            End If
            MathMethodsBasic.Restore(Fm)
            MathMethodsBasic.TakeApart(Fm)
            Dim ele As List(Of String) = MathMethodsBasic.Element.ToList
            IndexOfEqSign = ele.IndexOf("=")
            'x項の集合を得る
            Fm = ""
            For Each N As String In ele
                If N.Contains("x") Then Fm &= N
            Next
            Fm &= "="
            '定数の合計を得る
            Dim L As String = "+0"
            For Each N As String In ele
                If N <> "=" AndAlso N.Contains("x") = False Then
                    If ele.IndexOf(N) < IndexOfEqSign Then
                        L = MathMethodsBasic.Add(L, MathMethodsBasic.SignChange(N))
                    Else
                        L = MathMethodsBasic.Add(L, N)
                    End If
                End If
            Next
            Fm &= MathMethodsBasic.SignAdd(L)
            Fm = Fm.Replace("x", "x²")
            Fm = MathMethodsBasic.Make(Fm)
        End If
        If Fm.StartsWith("-") Then
            Fm = MathMethodsBasic.MltFm(Fm, "-1")
            Fm = MathMethodsBasic.Make(Fm)
        End If
        Return Fm
    End Function


    ''' <summary>
    ''' Solves with the quadratic formula from the standard-form coefficients, then simplifies the
    ''' root and reduces the fraction, recording a step only where the text changes.
    ''' </summary>
    Private Sub SolveUsingFormulaOfTheSolution(ByRef Fm As String)
        Msg.Add("解の公式を使って解きます。")
        Hint.Add("")
        RightAns.Add("")
        '標準的な形にする
        ToStandardFromGiven(Fm)
        Dim N As Integer()
        N = GetCoefficientsOfQuadraticEq(Fm)
        Dim a As Integer = N(0)
        Dim b As Integer = N(1)
        Dim c As Integer = N(2)

        Msg.Add("解の公式にあてはめると")
        ' Shows the substitution unevaluated; Put drops a leading + and brackets negative values,
        ' so b = -2 appears as (-2) in both places.
        Fm = "x=[-" & Put(b) & "\r[" & Put(b) & "²-4*" & MathMethodsBasic.SignDel(a, True) & "*" & Put(c) & "]]/[2*" & MathMethodsBasic.SignDel(a, True) & "]"

        Hint.Add("分子、分母、根号内に演算記号が入るときは［ ］で囲んでください。" & vbCr & "例　x²-2x-5=0" & vbCr & "x=óýð-(-2)￥ｒòýð(-2)²-4*1*(-5)òÿóÿð／ôýð2*1ôÿ" & vbCr & "分子óýÿð  根号内òýÿð  分母ôýÿ")
        RightAns.Add(Fm)
        Msg.Add("整理して")
        Hint.Add("分子は［ ］で囲みます。")
        ' m = -b, myRoot = b²-4ac and p = 2a are kept as strings; for x²-2x-5=0 they are 2, 24 and
        ' 2. The numerator leaves out m when it is 0 and the root when the discriminant is 0.
        Dim m As String = -b
        Dim myRoot As String = b ^ 2 - 4 * a * c
        Dim p As String = 2 * a
        If m = "0" Then
            Fm = "x=[\r" & myRoot & "]/" & p
        ElseIf myRoot = "0" Then
            Fm = "x=" & m & "/" & p
        Else
            Fm = "x=[" & m & "\r" & myRoot & "]/" & p
        End If

        RightAns.Add(Fm)
        Dim StepBack As String = Fm
        Dim sqrtMyRoot As String = "r" & myRoot
        ' For example, 24 becomes 2r6. The step is recorded only when a square factor actually
        ' came out, not for a plain r form such as r5 or a rational result such as 1.
        myRoot = sRoot(myRoot, True)
        If sqrtMyRoot <> myRoot And myRoot <> "0" And IsThereRoot(myRoot) Then
            Msg.Add("ルートの中の平方因数を外に出して")
            Hint.Add("平方因数を外に出す。" & vbCr & "例　r18=r[3²*2]" & vbCr & "&=3r2")
            Fm = Fm.Replace(sqrtMyRoot, myRoot)
            RightAns.Add(Fm)
            StepBack = Fm
        End If


        Dim GCM As Integer
        ' With m = 0 the answer is x=\ followed by the root over p, reduced when the root's
        ' coefficient and p share a factor: x²-8=0 gives [\4r2]/2 and then x=\2r2.
        If m = "0" Then
            If IsThereRoot(myRoot) Then
                Dim RootIndex As Integer = myRoot.IndexOf("r")
                Dim co As String = myRoot.Substring(0, RootIndex)
                Dim rtn As String = myRoot.Substring(RootIndex)
                GCM = MathMethodsBasic.GCD(co, p)
                If GCM > 1 Then
                    co = CStr(CInt(co) \ GCM)
                    p = CStr(CInt(p) \ GCM)
                    If p = "1" Then
                        If co = "1" Then
                            Fm = "x=\" & rtn
                        Else
                            Fm = "x=\" & co & rtn
                        End If

                    Else
                        If co = "1" Then
                            Fm = "x=\" & rtn & "/" & p
                        Else
                            Fm = "x=\" & co & rtn & "/" & p
                        End If
                    End If
                End If
            Else 'ルートが取れた場合
                ' Rational root with m = 0: x²-4=0 gives root 4 over p = 2, reduced to x=\2.
                GCM = MathMethodsBasic.GCD(myRoot, p)
                If GCM > 1 Then
                    myRoot = CStr(CInt(myRoot) \ GCM)
                    p = CStr(CInt(p) \ GCM)
                    If p = "1" Then
                        Fm = "x=\" & myRoot
                    Else
                        Fm = "x=\" & myRoot & "/" & p
                    End If
                End If
            End If
        Else
            ' Double root: x²-6x+9=0 gives m 6 over p 2, reduced to x=3.
            If m <> "0" And myRoot = "0" Then
                GCM = MathMethodsBasic.GCD(m, p)
                m = CStr(CInt(m) \ GCM)
                p = CStr(CInt(p) \ GCM)
                If p = "1" Then
                    Fm = "x=" & m
                Else
                    Fm = "x=" & m & "/" & p
                End If
            Else

                ' A root starting with r has no coefficient to reduce against, so only the
                ' bracketed form is written.
                If m <> "0" And IsThereRoot(myRoot) Then
                    If myRoot.Substring(0, 1) = "r" Then
                        Fm = "x=[" & m & "\" & myRoot & "]/" & p
                    Else
                        Dim RootIndex As Integer = myRoot.IndexOf("r")
                        Dim co As String = myRoot.Substring(0, RootIndex)
                        Dim rtn As String = myRoot.Substring(RootIndex)
                        ' Divides m, the root's coefficient and p by their common divisor: for
                        ' [2\2r6]/2 that divisor is 2, giving x=1\r6.
                        GCM = MathMethodsBasic.GCD(m, co)
                        GCM = MathMethodsBasic.GCD(GCM, p)
                        m = CStr(CInt(m) \ GCM)
                        co = CStr(CInt(co) \ GCM)
                        p = CStr(CInt(p) \ GCM)
                        If p = "1" Then
                            If co = "1" Then
                                Fm = "x=" & m & "\" & rtn
                            Else
                                Fm = "x=" & m & "\" & co & rtn
                            End If
                        Else
                            If co = "1" Then
                                Fm = "x=[" & m & "\" & rtn & "]/" & p
                            Else
                                Fm = "x=[" & m & "\" & co & rtn & "]/" & p
                            End If
                        End If
                        If GCM > 1 Then '約分したとき
                            Msg.Add("分子、分母を約分して")
                            Hint.Add("分子、分母の約分" & vbCr & "例　[-6\4r5]/[2]=-3\2r5")
                            RightAns.Add(Fm)
                            StepBack = Fm
                        End If
                    End If
                Else
                    ' Rational root with two answers: x²-5x+6=0 gives [5\1]/2, which splits into
                    ' [5+1]/2 and [5-1]/2 and then gives x=3,x=2.
                    If m <> "0" And IsThereRoot(myRoot) = False Then
                        'ルートが取れた場合
                        Msg.Add("根号(ルート）が取れるので")
                        Hint.Add("根号(ルート)を取る" & vbCr & "例 r144=r[12²]" & vbCr & "&=12")
                        Fm = "x=[" & m & "\" & myRoot & "]/" & p
                        RightAns.Add(Fm)
                        Msg.Add("式を２つに分けて")
                        Fm = "x=[" & m & "+" & myRoot & "]/" & p & Mataha & "x=[" & m & "-" & myRoot & "]/" & p
                        Hint.Add("分子には［］、２つの式の間には「または」を付けてください。")
                        RightAns.Add(Fm)
                        Msg.Add("したがって")
                        Hint.Add("２つの式の間には「,」を付けてくださ" & vbCr & "い。")
                        Fm = "x=" & MathMethodsBasic.SignDel(Div(MathMethodsBasic.Add(m, myRoot), p), True) & "," & "x=" & MathMethodsBasic.SignDel(Div(MathMethodsBasic.Add(m, "-" & myRoot), p), True)
                        RightAns.Add(Fm)
                        LastMsg = "答　" & Fm
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' StepBack holds the last recorded form, so the final answer is added as a step only if
        ' reduction changed it.
        If StepBack <> Fm Then
            Msg.Add("したがって")
            Hint.Add("")
            RightAns.Add(Fm)
            LastMsg = "答　" & Fm
        Else
            LastMsg = "答　" & Fm
        End If
    End Sub

    ''' <summary>
    ''' Factors over the integers, either by reading an already factored left side or by searching
    ''' for (I3·x+I4)(I5·x+I6), then solves each factor with Linear.
    ''' </summary>
    Private Sub SolveUsingFactoring(ByRef Fm As String)
        Dim I3 As Integer
        Dim I4 As Integer
        Dim I5 As Integer
        Dim I6 As Integer

        Msg.Add("因数分解を利用して解きます。")
        Hint.Add("")
        RightAns.Add("")

        'px²+qx+r=(ax+b)(cx+d)を満たすa,b,c,dは存在するか
        Dim FactoredPattern As Integer
        Dim I1 As Integer
        Dim I2 As Integer
        Dim IndexOfVariable As Integer
        Dim Found As Boolean
        Dim Factor1 As String
        Dim Factor2 As String
        ' An equation written 0=... is flipped first so that the =0 test below finds the zero on
        ' the right.
        If Fm.StartsWith("0=") Then
            Msg.Add("両辺を入れ替えます。")
            Hint.Add("A=B ならば B=A が成り立ちます。")
            Dim IndexOfEqSign As Integer = Fm.IndexOf("=")
            Dim LeftHandSide As String = Fm.Substring(0, IndexOfEqSign)
            Dim RightHandSide As String = Fm.Substring(IndexOfEqSign + 1)
            Fm = RightHandSide & "=" & LeftHandSide
            RightAns.Add(Fm)
        End If
        FactoredPattern = -1
        I1 = Fm.IndexOf("=")
        ' Already factored forms are read directly; if several patterns match, the loop keeps the
        ' last matching index.
        If Fm.Substring(I1, 2) = "=0" Then
            Dim Rgx(7) As Regex
            ' Patterns 0-3 are two bracketed linear factors in either term order, 4-5 a monomial
            ' times a bracket, and 6-7 a squared bracket, each with an optional numeric factor in
            ' front.
            Rgx(0) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)\(-?\d*x[-+]\d+\)=0$") '1
            Rgx(1) = New Regex("^-?\d*\(-?\d+[-+]\d*x\)\(-?\d[-+]\d*x\)=0$") '2
            Rgx(2) = New Regex("^-?\d*\(\d+[-+]\d*x\)\(-?\d*x[-+]\d+\)=0$") '3
            Rgx(3) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)\(-?\d+[-+]\d*x\)=0$") '4
            Rgx(4) = New Regex("^-?\d*x\(-?\d*x[-+]\d+\)=0$") '5
            Rgx(5) = New Regex("^-?\d*x\(-?\d+[-+]\d*x\)=0$") '6
            Rgx(6) = New Regex("^-?\d*\(-?\d*x[-+]\d+\)²=0$") '7
            Rgx(7) = New Regex("^-?\d*\(-?\d+[-+]\d*x\)²=0$") '8

            For I1 = 0 To Rgx.Length - 1
                If Rgx(I1).IsMatch(Fm) Then FactoredPattern = I1
            Next
            Select Case FactoredPattern
                Case 0, 1, 2, 3
                    GoTo FactorizationAreAllFactored1
                Case 4, 5
                    GoTo FactorizationAreAllFactored2
                Case 6, 7
                    GoTo FactorizationAreAllFactored3
            End Select
        End If
        ToStandardFromGiven(Fm)
        Dim N As Integer()
        N = GetCoefficientsOfQuadraticEq(Fm)
        Dim a As Integer = N(0)
        Dim b As Integer = N(1)
        Dim c As Integer = N(2)

        Found = False
        ' a is positive after standardizing. I3 runs from 1 to a with I5 = a\I3, and the exact
        ' product check on a rejects non-divisors. I4 runs over -|c|..|c| with I6 = c\I4; when I4
        ' is 0, I6 comes from b instead, which covers c = 0.
        For I3 = 1 To a
            I5 = a \ I3
            For I4 = -Math.Abs(c) To Math.Abs(c)
                If I4 <> 0 Then
                    I6 = c \ I4
                ElseIf I4 = 0 Then
                    I6 = b \ I3
                End If
                ' For x²-5x+6: I3=I5=1, and I4=-3 gives I6=-2; then 1·1=1, 1·(-2)+(-3)·1=-5 and
                ' (-3)·(-2)=6, so the factors are x-3 and x-2.
                If I3 * I5 = a And I3 * I6 + I4 * I5 = b And I4 * I6 = c Then
                    Found = True
                    GoTo Determined
                End If
            Next
        Next
Determined:
        If Found = False Then
            ' No integer factors: a message box appears, and no further steps or LastMsg are
            ' recorded.
            MsgBox("px²+qx+r=(ax+b)(cx+d)を満たす" & vbCrLf & "a,b,c,dは見つかりませんでした。", MsgBoxStyle.OkOnly, "注意！")
            Exit Sub
        End If
        Msg.Add("左辺を因数分解すると")

        ' An I4 of 0 means x is a common factor; for 6x²-9x=0 the search stops at I3=1, giving the
        ' factors 1x and (6x-9).
        If I4 = 0 Then
            Factor1 = I3 & "x"
        Else
            Factor1 = "(" & I3 & "x" & MathMethodsBasic.SignAdd(I4) & ")"
        End If
        Factor2 = "(" & I5 & "x" & MathMethodsBasic.SignAdd(I6) & ")"
        ' Equal factors are written as a square, e.g. (x-3)²=0 for x²-6x+9=0.
        If Factor1 = Factor2 Then
            Fm = Factor1 & "²=0"
        Else
            Fm = Factor1 & Factor2 & "=0"
        End If

        If I4 = 0 Then
            Hint.Add("例　　6x²-9x=0" & vbCr & "$3x(2x-3)=0")
        Else
            If Factor1 = Factor2 Then
                Hint.Add("例　x²-6x+9=0" & vbCr & "$(x-3)²=0")
            Else
                Hint.Add("例　　x²-2x-3=0" & vbCr & "$(x+1)(x-3)=0")
            End If
        End If

        Fm = MathMethodsBasic.Make(Fm)
        RightAns.Add(Fm)
        'a(x+b)(x+c)=0 → x=-b,-c
        Factor1 &= "=0"
        ' Each factor becomes its own equation with its brackets removed; equal factors give one
        ' equation and one root.
        Factor2 &= "=0"
        Factor1 = Factor1.Replace("(", "")
        Factor1 = Factor1.Replace(")", "")
        Factor2 = Factor2.Replace("(", "")
        Factor2 = Factor2.Replace(")", "")
        Factor1 = MathMethodsBasic.Make(Factor1)
        Factor2 = MathMethodsBasic.Make(Factor2)
        If Factor1 = Factor2 Then
            Msg.Add("２次方程式を成り立たせるのは")
            Hint.Add("")
            Fm = Factor1
            RightAns.Add(Fm)
        Else
            Msg.Add("２次方程式を成り立たせるのは")
            Fm = Factor1 & Mataha & Factor2
            Hint.Add("２つの式の間に「または」を入れてください。")
            RightAns.Add(Fm)
        End If
        Factor1 = Linear(Factor1)
        Factor2 = Linear(Factor2)
        Factor1 = MathMethodsBasic.Make(Factor1)
        Factor2 = MathMethodsBasic.Make(Factor2)
        If Factor1 = Factor2 Then
            Msg.Add("２次方程式の解は")
            Hint.Add("")
            Fm = Factor1
            RightAns.Add(Fm)
        Else
            Msg.Add("２次方程式の解は")
            Fm = Factor1 & "," & Factor2
            Hint.Add("今度は「,」ですよ。")
            RightAns.Add(Fm)
        End If
        GoTo ShowAnswer
FactorizationAreAllFactored1: '(x-a)(x-b)=0 の場合
        'xの項が２つのケース
        Msg.Add("すでに因数分解されています。")
        Hint.Add("")
        RightAns.Add("")
        Msg.Add("２次方程式を成り立たせるのは")

        ' For (x-1)(x+3)=0, the text between the ( before )( and the ) after it gives x-1 and x+3.
        ' Any factor in front of the first bracket is dropped, since it does not change the roots.
        IndexOfVariable = Fm.IndexOf(")(")
        I1 = Fm.LastIndexOf("(", IndexOfVariable - 1)
        I2 = Fm.IndexOf(")", IndexOfVariable + 1)
        Factor1 = Fm.Substring(I1 + 1, IndexOfVariable - I1 - 1) & "=0"
        Factor2 = Fm.Substring(IndexOfVariable + 2, I2 - IndexOfVariable - 2) & "=0"
        Fm = Factor1 & Mataha & Factor2
        Hint.Add("２つの式の間に「または」を入れてください。")
        RightAns.Add(Fm)
        Factor1 = MathMethodsBasic.Make(Linear(Factor1))
        Factor2 = MathMethodsBasic.Make(Linear(Factor2))
        Msg.Add("２次方程式の解は")
        Fm = Factor1 & "," & Factor2
        Hint.Add("今度は「,」ですよ。")
        RightAns.Add(Fm)
        GoTo ShowAnswer
FactorizationAreAllFactored2:
        'xの項が１つ
        Msg.Add("すでに因数分解されています。")
        Hint.Add("")
        RightAns.Add("")
        Msg.Add("２次方程式を成り立たせるのは")

        ' For example, 3x(x-2)=0 gives 3x=0 and x-2=0, hence x=0 and x=2.
        I1 = Fm.IndexOf("(")
        IndexOfVariable = Fm.IndexOf(")")
        Factor1 = Fm.Substring(0, I1) & "=0"
        Factor2 = Fm.Substring(I1 + 1, IndexOfVariable - I1 - 1) & "=0"
        Fm = Factor1 & Mataha & Factor2
        Hint.Add("２つの式の間に「または」を入れてください。")
        RightAns.Add(Fm)
        Factor1 = MathMethodsBasic.Make(Linear(Factor1))
        Factor2 = MathMethodsBasic.Make(Linear(Factor2))
        Msg.Add("２次方程式の解は")
        Fm = Factor1 & "," & Factor2
        Hint.Add("今度は「,」ですよ。")
        RightAns.Add(Fm)
        GoTo ShowAnswer
FactorizationAreAllFactored3:
        Msg.Add("すでに因数分解されています。")
        Hint.Add("")
        RightAns.Add("")
        Msg.Add("２次方程式を成り立たせるのは")
        Hint.Add("")
        ' A squared bracket gives one equation and therefore one double root.
        I1 = Fm.IndexOf("(")
        IndexOfVariable = Fm.IndexOf(")")
        Fm = Fm.Substring(I1 + 1, IndexOfVariable - I1 - 1) & "=0"
        RightAns.Add(Fm)
        Msg.Add("２次方程式の解は")
        Fm = MathMethodsBasic.Make(Linear(Fm))
        Hint.Add("【参考】解が１つしかないので重解と呼んでいます。")
        RightAns.Add(Fm)
ShowAnswer:
        LastMsg = "答　" & Fm
    End Sub


    ''' <summary>
    ''' Brings the given equation to ax²+bx+c=0 with a&gt;0 and no common factor, returning it
    ''' through Fm and recording a step for each change. The order is: combine like terms per side,
    ''' swap sides if only the right has a square, expand brackets, combine again, move everything
    ''' left, combine, sort, divide by the common divisor, and make a positive.
    ''' </summary>
    Private Sub ToStandardFromGiven(ByRef Fm As String)
        Dim IndexOfEqSign As Integer
        Dim LeftHandSide As String
        Dim RightHandSide As String
        Dim VarB As Boolean
        'Fmを渡すと、標準の２次方程式に変換する。
        IndexOfEqSign = Fm.IndexOf("=")
        LeftHandSide = Fm.Substring(0, IndexOfEqSign)
        RightHandSide = Fm.Substring(IndexOfEqSign + 1)
        Dim MkB As Boolean = False
        ' Which sides had like terms only changes the message; MkB records whether a step was
        ' made.
        If IsLikeTerms(LeftHandSide) AndAlso IsLikeTerms(RightHandSide) Then
            Msg.Add("両辺のそれぞれに同類項があるのでまとめます。")
            MathMethodsBasic.CombineLikeTerms(LeftHandSide, 0)
            MathMethodsBasic.CombineLikeTerms(RightHandSide, 0)
            MkB = True
        Else
            If IsLikeTerms(LeftHandSide) AndAlso Not IsLikeTerms(RightHandSide) Then
                Msg.Add("左辺に同類項があるのでまとめます。")
                Call MathMethodsBasic.CombineLikeTerms(LeftHandSide, 0)
                MkB = True
            Else
                If Not IsLikeTerms(LeftHandSide) AndAlso IsLikeTerms(RightHandSide) Then
                    Msg.Add("右辺に同類項があるのでまとめます。")
                    Call MathMethodsBasic.CombineLikeTerms(RightHandSide, 0)
                    MkB = True
                End If
            End If
        End If
        If MkB = True Then
            Hint.Add("")
            Fm = LeftHandSide & "=" & RightHandSide
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        ' Sides are swapped here only when there are no brackets; bracketed forms are expanded
        ' first and sorted later.
        If Not Fm.Contains("(") AndAlso Not LeftHandSide.Contains("²") AndAlso RightHandSide.Contains("²") Then
            Msg.Add("２乗(の項)が右辺にあるので、両辺を入れ替えます。")
            Hint.Add("")
            Fm = RightHandSide & "=" & LeftHandSide
            RightAns.Add(Fm)
        End If
        '括弧をはずす
        If Fm.Contains("(") Then
            Msg.Add("括弧があるのではずします。")
            Hint.Add("分配法則と乗法公式" & vbCr & "　a(b+c)=ab+ac" & vbCr & "　(x+a)(x+b)=x²+(a+b)x+ab" & vbCr & "　(x+a)²=x²+2ax+a²" & vbCr & "　(x-a)²=x²-2ax+a²" & vbCr & "　(x+a)(x-a)=x²-a²")

            Bracket(Fm)
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        'また同類項をまとめる
        IndexOfEqSign = Fm.IndexOf("=")
        LeftHandSide = Fm.Substring(0, IndexOfEqSign)
        RightHandSide = Fm.Substring(IndexOfEqSign + 1)
        VarB = False
        If IsLikeTerms(LeftHandSide) AndAlso IsLikeTerms(RightHandSide) Then
            Msg.Add("両辺のそれぞれに同類項があるのでまとめます。")
            Call MathMethodsBasic.CombineLikeTerms(LeftHandSide, 0)
            Call MathMethodsBasic.CombineLikeTerms(RightHandSide, 0)
            VarB = True
        Else
            If IsLikeTerms(LeftHandSide) AndAlso Not IsLikeTerms(RightHandSide) Then
                Msg.Add("左辺に同類項があるのでまとめます。")
                Call MathMethodsBasic.CombineLikeTerms(LeftHandSide, 0)
                VarB = True
            Else
                If Not IsLikeTerms(LeftHandSide) AndAlso IsLikeTerms(RightHandSide) Then
                    Msg.Add("右辺に同類項があるのでまとめます。")
                    Call MathMethodsBasic.CombineLikeTerms(RightHandSide, 0)
                    VarB = True
                End If
            End If
        End If
        If VarB = True Then
            Hint.Add("")
            Fm = LeftHandSide & "=" & RightHandSide
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If

        '右辺を左辺に移項する

        IndexOfEqSign = Fm.IndexOf("=")
        ' A right side other than 0 is moved over, so every term ends up on the left.
        If Fm.Substring(IndexOfEqSign) <> "=0" Then
            Msg.Add("右辺を左辺に移項します。")
            Hint.Add("右辺の先頭から左辺の最後部に移項してください。")
            MathMethodsBasic.Transpose(Fm, 0)
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        '同類項をまとめる
        IndexOfEqSign = Fm.IndexOf("=")
        LeftHandSide = Fm.Substring(0, IndexOfEqSign)
        If IsLikeTerms(LeftHandSide) Then
            Msg.Add("同類項をまとめます。")
            Hint.Add("前から順にまとめていってください。")
            MathMethodsBasic.CombineLikeTerms(Fm, 0)

            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        'ソートして表記する
        If IsStandard(Fm) = False Then
            Msg.Add("整理して２次方程式の標準型にすると")

            Hint.Add("標準型　ax²+bx+c=0")
            MathMethodsBasic.AlignTerms(Fm)
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        '係数が公約数をもつ場合の変形  -3x²-15x+12=0 => x²+5x-4=0
        If Math.Abs(GetSmartDivisor(Fm)) <> 1 Then
            ' When the coefficients share a factor, the divisor carries a's sign, so dividing also
            ' makes a negative a positive.
            Dim ds As String = GetSmartDivisor(Fm)
            Msg.Add("両辺を" & ds & "で割ると")

            Hint.Add("")
            Fm = Smart(Fm)
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        'a<0の場合,a>0とするため両辺に-1 を掛ける
        If Fm.Substring(0, 1) = "-" Then
            ' Handles a negative a that had no common factor, e.g. -x²+x+1=0, whose divisor is -1
            ' and so was not divided above.
            Msg.Add("x²の係数が負の数なので両辺に-1をかけます。")
            Hint.Add("")
            Fm = MathMethodsBasic.MltFm(Fm, "-1")
            Fm = MathMethodsBasic.Make(Fm)
            RightAns.Add(Fm)
        End If
        Fm = MathMethodsBasic.Make(Fm)
    End Sub

    ''' <summary>
    ''' The GCD of a, b and c, negated when a is negative so that dividing by it also makes a
    ''' positive.
    ''' </summary>
    Private Function GetSmartDivisor(Fm As String) As Integer
        Dim N As Integer() = GetCoefficientsOfQuadraticEq(Fm)
        Dim Divisor As Integer
        Divisor = MathMethodsBasic.GCD(N(0), N(1))
        Divisor = MathMethodsBasic.GCD(Divisor, N(2))
        If N(0) < 0 Then
            Divisor = -Divisor
        End If
        Return Divisor
    End Function
    Private Function IsStandard(Fm As String) As Boolean
        MathMethodsBasic.Restore(Fm)
        ' Accepts ax²+bx+c, ax²+bx or ax²+c equal to +0, with each term carrying an explicit sign
        ' and digit coefficient, in x², x, constant order. Any other text returns False and leads
        ' to AlignTerms.
        Dim Rgx As Regex = New Regex("^[-+]\d+x²[-+]\d+x[-+]\d+=\+0$|^[-+]\d+x²[-+]\d+x=\+0$|^[-+]\d+x²[-+]\d+=\+0$")
        If Rgx.IsMatch(Fm) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True when two terms on one side are of the same kind. Each bracket is first replaced by its
    ''' own letter A, B, … so brackets never match each other. Then x² or xx terms map to X, x terms
    ''' to Y and constants to Z, and a duplicate shows up as a shorter Distinct list. For example,
    ''' 3x+2-x gives Y, Z, Y, so the result is True.
    ''' </summary>
    Private Function IsLikeTerms(Fm As String) As Boolean
        '引数が括弧を含む場合、括弧ごと１文字に置き換える
        If Fm.Contains("(") Then
            Dim i As Integer = 0
            Dim j As Integer = 0
            Dim p As Integer
            Dim lit As String
            Dim lhs As String '左
            Dim rhs As String '右
            While Fm.Contains("(")
                j = Fm.IndexOf("(", j)
                p = Fm.IndexOf(")", j)
                lit = ChrW(65 + i)
                lhs = Fm.Substring(0, j)
                rhs = Fm.Substring(p + 1)
                Fm = lhs & lit & rhs
                i += 1
                ' j moves past the inserted letter so that the next search starts after it.
                j += 1
            End While
        End If

        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        Dim ss1 As String() = MathMethodsBasic.Element
        For I = 0 To ss1.Length - 1
            Dim str As String = ss1(I)
            If MathMethodsBasic.VarTrim(str) = "xx" OrElse MathMethodsBasic.VarTrim(str) = "x²" Then
                str = "X"
            ElseIf MathMethodsBasic.VarTrim(str) = "x" Then
                str = "Y"
            ElseIf MathMethodsBasic.VarTrim(str) = "" Then
                str = "Z"
            Else
                str = str
            End If
            ss1(I) = str
        Next
        Dim ss2 As String() = ss1.Distinct.ToArray
        If ss2.Length <> ss1.Length Then
            Return True
        Else
            Return False
        End If


    End Function
    ''' <summary>
    ''' Formats a coefficient for the formula display: a leading + is removed and a negative value
    ''' is bracketed, so -2 becomes (-2).
    ''' </summary>
    Private Function Put(N As String) As String
        If N.Substring(0, 1) = "+" Then
            N = MathMethodsBasic.SignDel(N, True)
        ElseIf N.Substring(0, 1) = "-" Then
            N = "(" & N & ")"
        End If
        Return N
    End Function
    ''' <summary>
    ''' Reads a, b and c from the left side only, so Fm must be in standard form =0 with terms in
    ''' x², x, constant order. With two terms, the second is b if it contains x and c otherwise, so
    ''' x²-9=0 gives {1, 0, -9}. Zero terms or more than three give {0, 0, 0}.
    ''' </summary>
    Public Function GetCoefficientsOfQuadraticEq(Fm As String) As Integer()
        Dim IndexOfEqSign As Integer = Fm.IndexOf("=")
        Fm = Fm.Substring(0, IndexOfEqSign)

        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        Dim ss() As String = MathMethodsBasic.Element
        Dim _A As Integer = 0
        Dim _B As Integer = 0
        Dim _C As Integer = 0
        If ss.Length = 1 Then
            _A = MathMethodsBasic.CoTrim(ss(0))
        End If
        If ss.Length = 2 Then
            _A = MathMethodsBasic.CoTrim(ss(0))
            If ss(1).Contains("x") Then
                _B = MathMethodsBasic.CoTrim(ss(1))
            Else
                _B = 0
                _C = MathMethodsBasic.CoTrim(ss(1))
            End If
        End If
        If ss.Length = 3 Then
            _A = MathMethodsBasic.CoTrim(ss(0))
            _B = MathMethodsBasic.CoTrim(ss(1))
            _C = MathMethodsBasic.CoTrim(ss(2))
        End If
        Return New Integer() {_A, _B, _C}
    End Function
    ''' <summary>
    ''' Divides every left term by the common divisor (negative when a is), rebuilds the left side
    ''' and sets the right side to +0: 6x²+9x-3=0 becomes +2x²+3x-1=+0. With no common divisor above
    ''' 1, Fm is returned unchanged.
    ''' </summary>
    Private Function Smart(Fm As String) As String

        Dim N As Integer() = GetCoefficientsOfQuadraticEq(Fm)
        Dim GCD1(1) As Integer
        GCD1(0) = MathMethodsBasic.GCD(N(0), N(1))
        GCD1(1) = N(2)
        Dim GCD2 As Integer = MathMethodsBasic.GCD(GCD1(0), GCD1(1))
        If N(0) < 0 Then
            GCD2 = -GCD2
        End If
        If Math.Abs(GCD2) > 1 Then

            Dim IndexOfEqSign = Fm.IndexOf("=")
            Dim LeftHandSide As String = Fm.Substring(0, IndexOfEqSign)
            MathMethodsBasic.Restore(LeftHandSide)
            MathMethodsBasic.TakeApart(LeftHandSide)
            Dim ts As String() = MathMethodsBasic.Element
            For IndexOfEqSign = 0 To ts.Length - 1
                ts(IndexOfEqSign) = Div(MathMethodsBasic.CoTrim(ts(IndexOfEqSign)), GCD2) & MathMethodsBasic.VarTrim(ts(IndexOfEqSign))
            Next
            Fm = ""
            For Each S As String In ts
                Fm &= S
            Next
            Fm &= "=" & "+0"
        End If
        Return Fm
    End Function
    ''' <summary>
    ''' True when a, b and c share a divisor greater than 1; unlike GetSmartDivisor, the sign of a
    ''' plays no part.
    ''' </summary>
    Private Function CanBeSmart(Fm As String) As Boolean
        Dim N As Integer() = GetCoefficientsOfQuadraticEq(Fm)
        If MathMethodsBasic.GCD(MathMethodsBasic.GCD(N(0), N(1)), N(2)) > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "Converter_Four-Calculation"
    ''' <summary>
    ''' Divides two signed rationals given as text and returns a signed, reduced result. The sign
    ''' comes from comparing the two leading signs, each magnitude is split at / after CFract, and
    ''' the quotient n1·d2 over d1·n2 is reduced by their GCD. For example, +6 ÷ -4, with CFract
    ''' giving 6/1 and 4/1, is 6/4, reduced to -3/2; a denominator of 1 is left off, so +12 ÷ +3
    ''' gives +4.
    ''' </summary>
    Private Function Div(N1 As String, N2 As String) As String

        ' Unsigned inputs count as positive.
        If Regex.IsMatch(N1.Substring(0, 1), "[^-+]") Then N1 = "+" & N1
        If Regex.IsMatch(N2.Substring(0, 1), "[^-+]") Then N2 = "+" & N2
        Dim Sign As String
        If (N1.StartsWith("+") AndAlso N2.StartsWith("+")) OrElse (N1.StartsWith("-") AndAlso N2.StartsWith("-")) Then
            Sign = "+"
        Else
            Sign = "-"
        End If
        N1 = N1.Substring(1)
        N2 = N2.Substring(1) '符号を省く

        N1 = MathMethodsBasic.CFract(N1)
        Dim I1 As Integer
        I1 = N1.IndexOf("/")
        Dim D(1) As Integer
        D(0) = N1.Substring(0, I1)
        D(1) = N1.Substring(I1 + 1)
        N2 = MathMethodsBasic.CFract(N2)
        I1 = N2.IndexOf("/")
        Dim D1(1) As Integer
        D1(0) = N2.Substring(0, I1)
        D1(1) = N2.Substring(I1 + 1)

        Dim Q(1) As Integer
        Q(0) = D(0) * D1(1)
        Q(1) = D(1) * D1(0)

        Dim GCM As Integer
        GCM = MathMethodsBasic.GCD(Q(0), Q(1))
        Q(0) = Q(0) \ GCM
        Q(1) = Q(1) \ GCM

        Dim rtnStr As String
        If Q(1) = 1 Then
            rtnStr = Sign & Q(0)
        Else
            rtnStr = Sign & Q(0) & "/" & Q(1)
        End If

        Return rtnStr
    End Function


    ''' <summary>
    ''' Nの自乗を返す
    ''' </summary>
    Private Function Square(N As String) As String
        ' Drops the sign, then squares the numerator and denominator separately: -3/2 gives 9/4
        ' and 5 gives 25.
        If Regex.IsMatch(N.Substring(0, 1), "[-+]") Then
            N = N.Substring(1) '符号を除く
        End If
        If N.Contains("/") Then
            '分数の場合
            Dim n1 As Integer
            Dim i1 As Integer
            i1 = N.IndexOf("/")
            n1 = N.Substring(0, i1)
            Dim n2 As Integer
            n2 = N.Substring(i1 + 1)
            n1 = n1 * n1
            n2 = n2 * n2
            Return n1.ToString & "/" & n2.ToString

        Else

            Return CStr(CInt(N) * CInt(N))
        End If
    End Function


#End Region

#Region "Converter_sRoot"
    ''' <summary>
    ''' 有理数Nを受け取ってそのスクエアルートを返す
    ''' </summary>
    ''' <param name="N">数</param>
    ''' <param name="SquareFactorIsOut">平方因数をルートの外に出すか</param>
    ''' <returns></returns>
    Private Function sRoot(N As String, Optional ByVal SquareFactorIsOut As Boolean = False) As String
        '分数か判定
        If N.Contains("/") Then
            '分数の場合
            Dim i As Integer
            ' Fraction n1/n2: √(n1/n2) = √(n1·n2)/n2, so the numerator becomes n1·n2 and is then
            ' split into a square factor and a remainder. For example, 3/2 gives √6/2, and 9/4
            ' gives 36, then 6/4, then 3/2.
            i = N.IndexOf("/")
            Dim n1 As Integer
            n1 = N.Substring(0, i)
            Dim n2 As Integer
            n2 = N.Substring(i + 1)

            '分母を払う
            n1 = n1 * n2

            Dim IsPerfectSquare As Boolean = False
            Dim sqrt1 As Integer = 1
            i = 1
            ' Counts up until i² passes n1; a hit on the way means n1 is a perfect square.
            Do Until i * i > n1
                If i * i = n1 Then
                    IsPerfectSquare = True
                    sqrt1 = i
                    Exit Do
                End If
                i += 1
            Loop

            Dim InRoot As Integer
            If IsPerfectSquare Then
                sqrt1 = sqrt1
                InRoot = 1
            Else
                ' Searches down from n1 for the largest i whose square divides n1; for positive
                ' n1, i = 1 divides, so the loop ends there at the latest. For 6 only 1 works, so
                ' sqrt1 is 1 and InRoot is 6.
                i = n1
                Do While n1 Mod (i * i) <> 0
                    i -= 1
                Loop
                Dim ans2 As Integer = n1 \ (i * i)
                sqrt1 = i
                InRoot = ans2
            End If
            Dim GCD1 As Integer
            ' Reduces the outside factor against the denominator, so 6/4 becomes 3/2.
            GCD1 = MathMethodsBasic.GCD(sqrt1, n2)
            sqrt1 \= GCD1
            n2 \= GCD1

            Dim Result As String
            If InRoot = 1 Then
                Result = sqrt1.ToString & "/" & n2.ToString
            Else
                Result = sqrt1.ToString & "r" & InRoot.ToString & "/" & n2.ToString
            End If
            ' A leading 1 before r is dropped, so 1r6/2 becomes r6/2.
            If Result.Contains("r") Then
                i = Result.IndexOf("r")
                If Result.Substring(0, i) = "1" Then
                    Result = Result.Substring(i)
                End If
            End If
            Return Result
        Else
            '分数でない場合
            Dim i As Integer = 0
            ' Integer case: a perfect square returns its root, so 4 gives 2 and 0 gives 0.
            Do Until i * i > CInt(N)
                If i * i = CInt(N) Then
                    Return i.ToString
                End If
                i += 1
            Loop
            If SquareFactorIsOut Then
                Dim No1 As Integer
                Dim No2 As Integer
                No1 = CInt(N)
                ' Finds the largest No1 whose square divides N: 12 gives 2 with 3 left over, so
                ' the result is 2r3, while 7 only reaches 1 and stays r7.
                Do While CInt(N) Mod (No1 * No1) <> 0
                    No1 -= 1
                Loop
                No2 = CInt(N) \ (No1 * No1)
                'No1がルートの外へ
                'No2がルートの中に残る数
                If No1 > 1 Then
                    Return No1.ToString & "r" & No2.ToString
                Else
                    Return "r" & N
                End If
            Else
                Return "r" & N  '分数でない平方根
            End If
        End If
    End Function

    ''' <summary>
    ''' True when the text contains r, the root marker that sRoot writes, and does not contain the
    ''' sequence "or".
    ''' </summary>
    Private Function IsThereRoot(Fm As String) As Boolean
        If Fm.Contains("or") = False And Fm.Contains("r") Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region


    ''' <summary>
    ''' 括弧を計算して展開する
    ''' </summary>
    ''' <param name="Fm">Fm</param>
    Private Sub Bracket(ByRef Fm As String)
        Dim I As Integer
        Dim I1 As Integer
        Dim I2 As Integer
        Dim LeftHandSide As String
        Dim RightHandSide As String
        '括弧が対になってくるパターン
        While Fm.Contains(")(")
            '区切りを探す
            I = Fm.IndexOf(")(")
            ' Adjacent brackets are multiplied first: each term of the left bracket times each
            ' term of the right, so (x+1)(x-3) gives four products, which are combined if needed
            ' and written back as one bracket.
            I1 = Fm.LastIndexOf("(", I - 1)
            I2 = Fm.IndexOf(")", I + 1)
            LeftHandSide = Fm.Substring(I1 + 1, I - I1 - 1)
            RightHandSide = Fm.Substring(I + 2, I2 - I - 2)
            Dim P As String '積
            Dim RightTerms As String()
            MathMethodsBasic.Restore(LeftHandSide)
            MathMethodsBasic.TakeApart(LeftHandSide)
            Dim LeftTerms As String() = MathMethodsBasic.Element
            MathMethodsBasic.Restore(RightHandSide)
            MathMethodsBasic.TakeApart(RightHandSide)
            RightTerms = MathMethodsBasic.Element
            Dim PTerms(LeftTerms.Length * RightTerms.Length - 1) As String
            I2 = 0
            For Each st1 As String In LeftTerms
                For Each st2 As String In RightTerms
                    PTerms(I2) = MathMethodsBasic.Mlt(st1, st2)
                    I2 += 1
                Next
            Next
            P = ""
            For Each st As String In PTerms
                P &= st
            Next
            'まとめなくてはならない時
            If MustCombine(P) Then
                MathMethodsBasic.CombineLikeTerms(P, 0)
            End If
            ' The replacement looks for each factor in the form Make gives its text.
            Fm = Fm.Replace("(" & MathMethodsBasic.Make(LeftHandSide) & ")(" & MathMethodsBasic.Make(RightHandSide) & ")", "(" & P & ")")
        End While

        ''二乗の項の展開
        Dim IndexOfSquare As Integer
        Dim IndexOfOpeningParentheses As Integer
        While Fm.Contains(")²")

            IndexOfSquare = Fm.IndexOf(")²")
            ' A squared two-term bracket is expanded as (p+q)² = p²+2pq+q², using its first two
            ' terms.
            IndexOfOpeningParentheses = Fm.LastIndexOf("(", IndexOfSquare - 1)
            Dim Term As String = Fm.Substring(IndexOfOpeningParentheses + 1, IndexOfSquare - IndexOfOpeningParentheses - 1)
            MathMethodsBasic.Restore(Term)
            MathMethodsBasic.TakeApart(Term)
            Dim TempNum() As String
            TempNum = MathMethodsBasic.Element
            Dim T As String
            T = MathMethodsBasic.Mlt(TempNum(0), TempNum(0)) & MathMethodsBasic.Mlt("2", MathMethodsBasic.Mlt(TempNum(0), TempNum(1))) & MathMethodsBasic.Mlt(TempNum(1), TempNum(1))
            Fm = Fm.Replace("(" & MathMethodsBasic.Make(Term) & ")²", "(" & T & ")")
        End While


        '係数付きの括弧を外す

        While Fm.Contains("(")
            MathMethodsBasic.Restore(Fm)
            ' The factor before a bracket, including its sign, is found by scanning left from ( to
            ' the nearest + or -, then multiplied into each inner term, so -2(x+3) gives the
            ' products of -2 with x and with 3.
            Dim I3 As Integer = Fm.IndexOf("(")
            Dim I4 As Integer = I3 - 1
            Do While (Regex.IsMatch(Fm.Substring(I4, 1), "[-+]") = False)
                I4 = I4 - 1
            Loop
            Dim Left As String = Fm.Substring(I4, I3 - I4)
            Dim I5 As Integer = Fm.IndexOf(")", I3 + 1)
            Dim Right As String = Fm.Substring(I3 + 1, I5 - I3 - 1)
            MathMethodsBasic.TakeApart(Right)
            Dim ts As String() = MathMethodsBasic.Element
            Dim newRight As String
            For I4 = 0 To ts.Length - 1
                If ts(I4) <> "=" Then
                    ts(I4) = MathMethodsBasic.Mlt(Left, ts(I4))
                End If
            Next
            newRight = ""
            For Each S As String In ts
                newRight &= S
            Next
            Fm = Replace(Fm, Left & "(" & Right & ")", newRight)
        End While

        ' Products of x with x are written xx and converted to x² at the end.
        Fm = Replace(Fm, "xx", "x²")
    End Sub

    ''一次方程式を解く
    Private Function Linear(Fm As String) As String
        ' Moves everything to one side, combines terms, takes the x term's coefficient and the
        ' single constant, and returns x = -constant/coefficient: x-1=2 leads to x-3=0 and x=+3.
        ' When only an x term is left (three elements, counting = and 0), the answer is x=+0.
        Bracket(Fm)
        MathMethodsBasic.Transpose(Fm, 0)
        MathMethodsBasic.CombineLikeTerms(Fm, 0)
        MathMethodsBasic.TakeApart(Fm)
        Dim ss As String() = MathMethodsBasic.Element
        Fm = ""
        Dim Solution As String = ""
        Dim XCoefficient As String = ""
        Dim I As Integer

        For I = 0 To ss.Length - 1
            If ss(I).Contains("x") Then
                XCoefficient = MathMethodsBasic.CoTrim(ss(I))
                ss(I) = ""
            End If
        Next
        Dim MovedConstant As String = ""
        ' Four elements are the x term, one constant, = and 0; with the x term blanked, the
        ' constant is in slot 0 or slot 1.
        If ss.Length = 4 Then
            If ss(0) <> "" Then
                MovedConstant = MathMethodsBasic.SignChange(ss(0))
            Else
                MovedConstant = MathMethodsBasic.SignChange(ss(1))
            End If

            Solution = "x" & "=" & Div(MovedConstant, XCoefficient)
        ElseIf ss.Length = 3 Then
            Solution = "x=+0"
        End If
        Return Solution
    End Function

    ''' <summary>
    ''' 有理数の分数表示の和を分数で表示する
    ''' </summary>
    ''' <param name="Ltrs">Q1\Q2</param>
    ''' <returns>Q1+Q2の分数表示例[5r2\6r2]/2</returns>
    Private Function Combine(Ltrs As String) As String
        ' For x=-1\r6/2: the left part -1 has denominator 1 and the right part r6 has denominator
        ' 2. With LCM 2 the rational part becomes -2 and the root's factor 1·2\2 = 1, giving
        ' x=[-2\r6]/2. With LCM 1 no bracket or denominator is written.
        Dim I As Integer
        I = Ltrs.IndexOf("=")
        Dim LtrsStart As String = Ltrs.Substring(0, I + 1)
        Ltrs = Ltrs.Replace(LtrsStart, "")
        I = Ltrs.IndexOf("\")
        Dim LtrsLeft As String = Ltrs.Substring(0, I)
        Dim LtrsRight As String = Ltrs.Substring(I + 1)
        Dim LtrsLeftLeft As String
        Dim LtrsLeftRight As String
        Dim LtrsRightLeft As String
        Dim LtrsRightRight As String
        If LtrsLeft.Contains("/") Then
            I = LtrsLeft.IndexOf("/")
            LtrsLeftLeft = LtrsLeft.Substring(0, I)
            LtrsLeftRight = LtrsLeft.Substring(I + 1)
        Else
            LtrsLeftLeft = LtrsLeft
            LtrsLeftRight = "1"
        End If
        If LtrsRight.Contains("/") Then
            I = LtrsRight.IndexOf("/")
            LtrsRightLeft = LtrsRight.Substring(0, I)
            LtrsRightRight = LtrsRight.Substring(I + 1)
        Else
            LtrsRightLeft = LtrsRight
            LtrsRightRight = "1"
        End If

        '分子を係数部分とルート部分とに分ける
        I = LtrsRightLeft.IndexOf("r")
        Dim LtrsRightLeftLeft As String
        Dim LtrsRightLeftRight As String
        ' A root written without a coefficient, such as r6, counts as having coefficient 1.
        If I = 0 Then
            LtrsRightLeftLeft = "1"
            LtrsRightLeftRight = LtrsRightLeft.Substring(0)
        Else
            LtrsRightLeftLeft = LtrsRightLeft.Substring(0, I)
            LtrsRightLeftRight = LtrsRightLeft.Substring(I)
        End If

        Dim LCM As Integer
        LCM = MathMethodsBasic.LCM(LtrsLeftRight, LtrsRightRight)
        LtrsLeftLeft = CStr(CInt(LtrsLeftLeft) * LCM \ CInt(LtrsLeftRight))
        LtrsRightLeftLeft = CStr(CInt(LtrsRightLeftLeft) * LCM \ CInt(LtrsRightRight))

        If LtrsRightLeftLeft = "1" Then
            LtrsRightLeft = LtrsRightLeftRight
        Else
            LtrsRightLeft = LtrsRightLeftLeft & LtrsRightLeftRight
        End If
        Dim R1 As String
        If LCM = 1 Then
            R1 = LtrsStart & LtrsLeftLeft & "\" & LtrsRightLeft
        Else
            R1 = LtrsStart & "[" & LtrsLeftLeft & "\" & LtrsRightLeft & "]" & "/" & LCM
        End If
        Return R1
    End Function

    Private Function MustCombine(Fm As String) As Boolean
        '同じ文字をもつ項が２つ以上あれば True
        MathMethodsBasic.TakeApart(Fm)
        ' = and +0 are skipped in the pairing; if no pair shares a variable part, the function
        ' ends without Return and so gives False.
        Dim _Element As String() = MathMethodsBasic.Element
        Dim I As Integer = 0
        Dim J As Integer = 0
        For I = 0 To _Element.Length - 1
            For J = I + 1 To _Element.Length - 1
                If _Element(I) <> "=" And _Element(J) <> "=" And _Element(I) <> "+0" And _Element(J) <> "+0" Then
                    If MathMethodsBasic.VarTrim(_Element(I)) = MathMethodsBasic.VarTrim(_Element(J)) Then
                        Return True
                    End If
                End If
            Next
        Next
    End Function


    Private Function TypeInRootOf(N As String) As Integer
        'ルートの中身の種類を返す
        'Case 1 r4=r[2²]=2            根号が取れる
        'Case 2 r12=r[2²*3]=2r3       平方因数を外に出せる
        'Case 3 r3                     そのまま
        'Case 4～12 分数（分子の種類、分母の種類の組み合わせ）

        If N.Contains("/") = False Then
            'ルートの中が整数であるとき
            Dim IntN As Integer
            ' A perfect square is found through the rounded root, so 4 gives 1. Otherwise any i
            ' from 2 to √n whose square leaves a quotient above 1 gives type 2, as 12 = 2²·3 does;
            ' 3 finds no such i and is type 3.
            IntN = N
            If IntN = CInt(Math.Sqrt(IntN)) ^ 2 Then
                'ケース１
                Return 1
            Else
                'ケース２
                Dim ThisIntN As Integer = Math.Sqrt(IntN)
                For I1 As Integer = 2 To ThisIntN
                    Dim I2 As Integer = IntN \ (I1 * I1)
                    If I2 > 1 Then
                        If I1 * I1 * I2 = IntN Then
                            Return 2
                        End If
                    End If
                Next
                'ケース３
                Return 3
            End If
        Else
            ' A fraction combines the types of its numerator and denominator into 4-12, with the
            ' numerator type choosing the group of three; 15/4 is 3 over 1, giving 10.
            Dim I As Integer = N.IndexOf("/")
            Dim SB As String = N.Substring(0, I)
            Dim SA As String = N.Substring(I + 1)
            Dim i1 As Integer = TypeInRootOf(SB)
            Dim i2 As Integer = TypeInRootOf(SA)
            If i1 = 1 AndAlso i2 = 1 Then
                Return 4
            ElseIf i1 = 1 AndAlso i2 = 2 Then
                Return 5
            ElseIf i1 = 1 AndAlso i2 = 3 Then
                Return 6
            ElseIf i1 = 2 AndAlso i2 = 1 Then
                Return 7
            ElseIf i1 = 2 AndAlso i2 = 2 Then
                Return 8
            ElseIf i1 = 2 AndAlso i2 = 3 Then
                Return 9
            ElseIf i1 = 3 AndAlso i2 = 1 Then
                Return 10
            ElseIf i1 = 3 AndAlso i2 = 2 Then
                Return 11
            ElseIf i1 = 3 AndAlso i2 = 3 Then
                Return 12
            Else
                Return 99
            End If
        End If

    End Function
End Class
