''' <summary>
''' Solves and rearranges linear and quadratic equations in x and y that are held as plain strings,
''' rewriting them in place through ByRef parameters. Restore first gives every term an explicit
''' sign and coefficient. TakeApart then splits the string into terms and leaves them in the shared
''' Element array. Add and Mlt do the term arithmetic: they turn coefficients into reduced fractions
''' through CFract and GCD, and they join the letter parts as strings, so x times x becomes "xx".
''' The higher steps (bracket expansion, moving terms across "=", combining, ordering, clearing
''' denominators) are built from these pieces, and Make turns a normalized string into display form.
''' </summary>
Module MathMethodsBasic

    ''' <summary>
    ''' Holds the terms from the latest TakeApart call. Each call replaces it, so callers copy it
    ''' into a local before calling TakeApart again.
    ''' </summary>
    Public Element As String()


    ''' <summary>
    ''' Replaces every decimal coefficient with a reduced fraction; for example "+0.5x=+1" becomes
    ''' "+1/2x=+1" and "-0.25y" becomes "-1/4y".
    ''' </summary>
    Sub ToFractionFromDecimal(ByRef Fm As String)
        Restore(Fm)
        While Fm.Contains(".")
            Dim at As Integer = Fm.IndexOf(".")
            ' Searches backward from the point for the term's sign, so the sign stays in first and
            ' only the unsigned digits are converted.
            Dim lst As Integer = Fm.LastIndexOfAny("-+".ToCharArray, at)
            Dim nt As Integer = Fm.IndexOfAny("-+xy=()".ToCharArray, at)
            If nt = -1 Then nt = Fm.Length
            Dim first As String = Fm.Substring(0, lst + 1)
            Dim target As String = Fm.Substring(lst + 1, nt - lst - 1)
            Dim last As String = Fm.Substring(nt)
            target = CFract(target)
            ' CFract always returns a leading sign, and the term's own sign is already in first,
            ' so that sign is dropped here.
            target = target.Substring(1)
            Fm = first + target + last
        End While
    End Sub


    ''' <summary>
    ''' Makes every coefficient and sign explicit; for example "x-2y=3" becomes "1x-2y=3" after the
    ''' first pass and "+1x-2y=+3" after the second.
    ''' </summary>
    Sub Restore(ByRef Fm As String)
        Dim sc As Integer = 0
        While sc < Fm.Length
            Dim item = Fm.Substring(sc, 1)
            If System.Text.RegularExpressions.Regex.IsMatch(item, "[a-z(]") Then
                If sc = 0 Then
                    Fm = "1" + Fm
                    ' One character was inserted before the current one, so adding 2 moves past
                    ' both.
                    sc = sc + 2
                Else
                    If System.Text.RegularExpressions.Regex.IsMatch(Fm.Substring(sc - 1, 1), "[-+(=]") Then
                        Dim first = Fm.Substring(0, sc)
                        Dim last = Fm.Substring(sc)
                        Fm = first + "1" + last
                        sc = sc + 2
                    Else
                        sc = sc + 1
                    End If
                End If
            Else
                sc = sc + 1
            End If
        End While
        ' The second pass adds "+" before any digit that starts the string or follows "(" or "=",
        ' because TakeApart needs every term to begin with a sign.
        sc = 0
        While sc < Fm.Length
            Dim s = Fm.Substring(sc, 1)
            If System.Text.RegularExpressions.Regex.IsMatch(s, "[0-9]") Then
                If sc = 0 Then
                    Fm = "+" + Fm
                    sc = sc + 2
                Else
                    If System.Text.RegularExpressions.Regex.IsMatch(Fm.Substring(sc - 1, 1), "[(=]") Then
                        Dim first = Fm.Substring(0, sc)
                        Dim last = Fm.Substring(sc)
                        Fm = first + "+" + last
                        sc = sc + 2
                    Else
                        sc = sc + 1
                    End If
                End If
            Else
                sc = sc + 1
            End If
        End While
    End Sub


    ''' <summary>
    ''' Puts a comma before each of - + = ( ) and splits on it; for example "+1x-2y=+3" gives
    ''' ["+1x","-2y","=","+3"]. "=", "(" and ")" become elements of their own.
    ''' </summary>
    Sub TakeApart(Fm As String)
        Dim s As String = "-+=()"
        For Each item In s
            Fm = Fm.Replace(item, "," + item)
        Next
        ' Removes the comma added before the leading sign, so Fm must start with one of the split
        ' characters, which Restore ensures.
        Fm = Fm.Substring(1)
        Element = Fm.Split(New Char() {","c})
    End Sub

    ''' <summary>
    ''' Expands brackets: first it multiplies adjacent groups ")(" together, then it multiplies each
    ''' remaining group by the signed coefficient written in front of it.
    ''' </summary>
    Sub Bracket(ByRef Fm As String)

        Restore(Fm)

        Dim i, f, l As Integer
        Dim first, last, target, other As String
        Dim Ln, Ln1 As String()
        Dim NwL As List(Of String)
        Dim scm As String
        While Fm.Contains(")(")
            'break
            i = Fm.IndexOf(")(")
            ' f is the "(" that opens the left group and l is the ")" that closes the right group,
            ' so first and last keep the text outside both groups.
            f = Fm.LastIndexOf("(", i)
            l = Fm.IndexOf(")", i + 1)
            first = Fm.Substring(0, f)
            last = Fm.Substring(l + 1)
            target = Fm.Substring(f + 1, i - f - 1)
            other = Fm.Substring(i + 2, l - i - 2)

            'Take apart
            TakeApart(target)
            ' Copied here because the next TakeApart call overwrites Element.
            Ln = Element
            TakeApart(other)
            Ln1 = Element

            'mult
            NwL = New List(Of String)
            ' Multiplies every term with every term without combining; for example (+1x+2)(+1x-3)
            ' gives "+1xx-3x+2x-6".
            For Each it In Ln
                For Each item In Ln1
                    NwL.Add(Mlt(it, item))
                Next
            Next

            scm = ""
            For Each item In NwL
                scm = scm + item
            Next
            Fm = first + "(" + scm + ")" + last
        End While

        While Fm.Contains("(")
            Dim i0 As Integer = Fm.IndexOf("(")
            Dim l1 As Integer = Fm.IndexOf(")", i0)
            ' Restore leaves a signed coefficient such as "-2" just before "(", so x0 is that
            ' coefficient. For example, with "+1x-2(+3x+1)" x0 is "-2" and the result is
            ' "+1x-6x-2".
            Dim f1 As Integer = Fm.LastIndexOfAny("-+".ToCharArray, i0)
            Dim x0 As String = Fm.Substring(f1, i0 - f1)
            Dim x1 As String = Fm.Substring(i0 + 1, l1 - i0 - 1)
            Dim x2 As String = MltFm(x1, x0)

            Dim b, e As String
            If f1 = 0 Then
                b = ""
            Else
                b = Fm.Substring(0, f1)
            End If
            e = Fm.Substring(l1 + 1)
            Fm = b + x2 + e
        End While
    End Sub


    ''' <summary>
    ''' Type 0 moves every term to the left and leaves "=+0" on the right. Type 1 keeps terms with
    ''' letters on the left and constants on the right, negating each term that crosses "=".
    ''' </summary>
    Sub Transpose(ByRef Fm As String, Optional Type As Integer = 0)
        Restore(Fm)
        If Type = 0 AndAlso Fm.EndsWith("=+0") Then Exit Sub

        If Type = 1 AndAlso Fm.EndsWith("=+0") Then
            ' Cuts the "+0" so the right side is empty and only the "=" element is left.
            Fm = Fm.Substring(0, Fm.Length - 2)
        End If

        TakeApart(Fm)
        Dim Ln As String() = Element

        Dim i0 As Integer = System.Array.IndexOf(Of String)(Ln, "=")
        ' For example, "+2x=+3y-1" becomes "+2x-3y+1=+0".
        If Type = 0 Then
            Fm = ""
            For i = 0 To Ln.Length - 1
                If i < i0 Then
                    Fm += Ln(i)
                ElseIf i > i0 Then
                    Fm += SignChange(Ln(i))
                End If
            Next
            Fm += "=+0"
        Else
            ' For example, "+2x+5=+3y-1" gives a left side of "+2x-3y" and a right side of "-1-5".
            Dim itemL As String = ""
            For i = 0 To Ln.Length - 1
                Dim item = Ln(i)
                If i < i0 AndAlso VarTrim(item) <> "" Then itemL += item
                If i > i0 AndAlso VarTrim(item) <> "" Then itemL += SignChange(item)
            Next


            Dim itemR As String = ""
            For i = i0 + 1 To Ln.Length - 1
                Dim item = Ln(i)
                If VarTrim(item) = "" Then itemR += item
            Next
            For i = 0 To i0 - 1
                Dim item = Ln(i)
                If VarTrim(item) = "" Then itemR += SignChange(item)
            Next

            ' When no constant exists, the right side is "+0" so the equation keeps both sides.
            If itemR = "" Then
                Fm = itemL + "=+0"
            Else
                Fm = itemL + "=" + itemR
            End If
        End If
    End Sub


    ''' <summary>
    ''' Merges terms whose letter parts match, while each bracket group is hidden behind one
    ''' uppercase placeholder so its inside is left untouched.
    ''' </summary>
    Sub CombineLikeTerms(ByRef Fm As String, Optional Type As Integer = 0)
        'Break brackets
        Dim bL As New Dictionary(Of String, String)
        If Fm.Contains("(") Then
            Dim sc As Integer = 0
            Dim f, l As Integer
            While Fm.Contains("(")
                f = Fm.IndexOf("(", f)
                l = Fm.IndexOf(")", f)
                Dim target As String = Fm.Substring(f, l - f + 1)
                ' Groups get "A", "B" and so on. Restore checks only for lowercase letters, so it
                ' leaves them alone, while VarTrim keeps them as the letter part.
                Dim rp As String = ChrW(AscW("A"c) + sc)
                bL.Add(rp, target)

                Dim first As String = Fm.Substring(0, f)
                Dim last As String = Fm.Substring(l + 1)
                Fm = first + rp + last
                sc = sc + 1
                ' The group has shrunk to one character at f, so the next search starts just after
                ' it.
                f = f + 1
            End While
        End If


        Restore(Fm)
        TakeApart(Fm)
        Dim Ln As String() = Element
        ' "@" marks a slot that has been used up. For example, in "+2x+3y-2x=+1" the terms +2x and
        ' -2x add to "+0", both slots become "@", and the result is "+3y=+1".
        For p = 0 To Ln.Length - 1
            For q = p + 1 To Ln.Length - 1
                Dim st1 As String = Ln(p)
                Dim st2 As String = Ln(q)
                ' Skips slots already used and the "=" element, which have no coefficient to add.
                Dim r As New System.Text.RegularExpressions.Regex("[@=]")
                If Not r.IsMatch(st1) AndAlso Not r.IsMatch(st2) Then
                    If VarTrim(st1) = VarTrim(st2) Then
                        If Add(st1, st2) = "+0" Then
                            Ln(p) = "@"
                        Else
                            Ln(p) = Add(st1, st2)
                        End If
                        Ln(q) = "@"
                    End If
                End If
            Next
        Next

        Fm = ""
        For Each item In Ln
            If item <> "@" Then
                Fm += item
            End If
        Next

        Dim i1 As Integer
        ' Puts "+0" on any side that became empty after terms cancelled.
        If Fm = "=" Then
            Fm = "+0=+0"
        Else
            i1 = Fm.IndexOf("=")
            If i1 = 0 Then
                Fm = "+0" + Fm
            ElseIf i1 = Fm.Length - 1 Then
                Fm = Fm + "+0"
            End If
        End If

        'restore brackets
        For Each item As KeyValuePair(Of String, String) In bL
            Dim k As String = item.Key
            Dim v As String = item.Value
            ' Puts the original bracket text back in place of each placeholder letter.
            Fm = Fm.Replace(k, v)
        Next

    End Sub

    ''' <summary>
    ''' Drops the right side, so the whole equation is taken to equal zero. Terms are then ordered
    ''' as squared x, other x terms, y terms, then constants; for example "+3y+1+2x-1xx" becomes
    ''' "-1xx+2x+3y+1=+0".
    ''' </summary>
    Sub AlignTerms(ByRef Fm As String)
        Dim i As Integer = Fm.IndexOf("=")
        Fm = Fm.Substring(0, i)

        Restore(Fm)
        TakeApart(Fm)
        Dim Ln As String() = Element

        Fm = ""
        For i2 = 0 To Ln.Length - 1
            ' A slot is set to "" once it is used, so no term appears twice.
            If Ln(i2).Contains("xx") OrElse Ln(i2).Contains("x²") Then
                Fm += Ln(i2)
                Ln(i2) = ""
            End If
        Next
        For i = 0 To Ln.Length - 1
            If Ln(i).Contains("x") Then
                Fm += Ln(i)
                Ln(i) = ""
            End If
        Next
        For i = 0 To Ln.Length - 1
            If Ln(i).Contains("y") Then
                Fm += Ln(i)
                Ln(i) = ""
            End If
        Next
        For i = 0 To Ln.Length - 1
            If Ln(i) <> "" Then Fm += Ln(i)
        Next
        Fm += "=+0"
    End Sub


    ''' <summary>
    ''' With fractions present, it multiplies everything by the LCM of the denominators; for example
    ''' "+1/2x-1/3=+0" with denominators 2 and 3 gives factor 6 and "+3x-2=+0".
    ''' </summary>
    Sub ClearEquation(ByRef Fm As String)
        '将Fm的分母的最小公倍数乘在整个式子两边
        If Fm.Contains("/") Then
            Dim LT As New List(Of Integer)
            Dim i As Integer = 0
            While Fm.IndexOf("/", i) <> -1
                i = Fm.IndexOf("/", i)
                ' A denominator ends at the next sign, letter, "=" or bracket.
                Dim i2 As Integer = Fm.IndexOfAny("-+xy=()".ToCharArray, i)
                If i2 = -1 Then i2 = Fm.Length
                Dim fctr As String = Fm.Substring(i + 1, i2 - i - 1)
                LT.Add(CInt(fctr))
                i = i2
            End While

            ' LCM(1, d) is d, so the loop starts from the first denominator.
            Dim lm As Integer = LCM(1, LT(0))
            For Each item In LT
                lm = LCM(lm, item)
            Next
            Fm = MltFm(Fm, lm.ToString)
        Else
            ' Without fractions, it divides all coefficients by their common GCD; for example
            ' "+4x-6y=+2" becomes "+2x-3y=+1".
            TakeApart(Fm)
            Dim cL As String() = Element
            Dim gd As Integer = 0
            For Each item In cL
                If item <> "=" Then
                    ' gd starts at 0, and GCD(0, n) is |n|, so the first coefficient seeds it.
                    gd = GCD(gd, CInt(CoTrim(item)))
                End If
            Next
            If gd > 1 Then
                Fm = ""
                For Each item In cL
                    If item <> "=" Then
                        ' Integer division is exact here because gd divides every coefficient.
                        Fm += SignAdd((CInt(CoTrim(item)) \ gd).ToString) + VarTrim(item)
                    Else
                        Fm += item
                    End If
                Next
            Else
                Exit Sub
            End If

        End If

    End Sub


    ''' <summary>
    ''' Formats for display: it drops coefficients of 1 and unneeded plus signs; for example
    ''' "+1x-1y=+3" becomes "x-y=3".
    ''' </summary>
    Function Make(Fm As String) As String
        Dim L As String() = {"x", "y"}
        Make = ""
        For Each item In L
            Fm = Fm.Replace("+1" + item, "+" + item)
            Fm = Fm.Replace("-1" + item, "-" + item)
        Next
        Fm = Fm.Replace("-1(", "-(")
        Fm = Fm.Replace("+1(", "+(")
        If Fm.StartsWith("+") Then Fm = Fm.Substring(1)
        Fm = Fm.Replace("=+", "=")
        Fm = Fm.Replace("(+", "(")
        For Each item In L
            If Fm.StartsWith("1" + item) Then Fm = Fm.Substring(1)
        Next
        For Each item In L
            Fm = Fm.Replace("(1" + item, "(" + item)
        Next
        ' Mlt joins letters, so x·x arrives here as "xx".
        Fm = Fm.Replace("xx", "x²")
        Make = Fm
        Return Make
    End Function


    ''' <summary>
    ''' Keeps only the letters and "²" in their original order, so "+3xy" gives "xy". Letter parts
    ''' are compared as whole strings.
    ''' </summary>
    Function VarTrim(Term As String) As String
        VarTrim = ""
        For Each item In Term
            If System.Text.RegularExpressions.Regex.IsMatch(item, "[A-Za-z²]") Then VarTrim = VarTrim + item
        Next
        Return VarTrim
    End Function


    ''' <summary>
    ''' Strips letters and makes sure of a sign; "-2x" gives "-2". A term with no digits gives only
    ''' a sign, so it needs Restore's explicit "1" first.
    ''' </summary>
    Function CoTrim(Term As String) As String
        If System.Text.RegularExpressions.Regex.IsMatch(Term.Substring(0, 1), "[^-+]") Then Term = "+" + Term
        Dim r As New System.Text.RegularExpressions.Regex("[A-Za-z²]")
        Term = r.Replace(Term, "")
        Return Term
    End Function

    ''' <summary>
    ''' Adds two like terms and keeps T1's letter part; for example "+1/2x" and "+1/3x" give 3/6
    ''' plus 2/6, which is 5/6, so the result is "+5/6x".
    ''' </summary>
    Function Add(T1 As String, T2 As String) As String
        '全部化成分数 通分相加 最后整理符号
        Dim CoT1 As String = CoTrim(T1)
        CoT1 = CFract(CoT1)
        Dim i1 As Integer = CoT1.IndexOf("/")
        Dim u1 As Integer = CInt(CoT1.Substring(0, i1))
        Dim d1 As Integer = CInt(CoT1.Substring(i1 + 1))
        Dim CoT2 As String = CoTrim(T2)
        CoT2 = CFract(CoT2)
        Dim i2 As Integer = CoT2.IndexOf("/")
        Dim u2 As Integer = CInt(CoT2.Substring(0, i2))
        Dim d2 As Integer = CInt(CoT2.Substring(i2 + 1))
        '分数运算
        Dim u3 As Integer = u1 * d2 + u2 * d1
        Dim d3 As Integer = d1 * d2
        ' Reduces the result; when the sum is 0, GCD(0, d3) is d3, so the fraction becomes 0/1.
        Dim g As Integer = GCD(u3, d3)
        u3 = u3 \ g
        d3 = d3 \ g
        Dim CoR As String
        If d3 = 1 Then
            CoR = u3.ToString
        Else
            CoR = u3.ToString + "/" + d3.ToString
        End If

        Dim VarT1 As String = VarTrim(T1)
        ' A zero sum gives "+0" with no letters, which callers test for.
        If CoR = "0" Then
            Add = "+0"
        Else
            Add = SignAdd(CoR) + VarT1
        End If
        Return Add
    End Function


    ''' <summary>
    ''' Multiplies coefficients as fractions and joins the letter parts; for example "+2/3x" times
    ''' "-3x" gives "-2xx".
    ''' </summary>
    Function Mlt(T1 As String, T2 As String) As String
        Dim CoT1 As String = CoTrim(T1)
        Dim CoT2 As String = CoTrim(T2)
        CoT1 = CFract(CoT1)
        Dim i As Integer = CoT1.IndexOf("/")
        Dim u As Integer = CInt(CoT1.Substring(0, i))
        Dim d As Integer = CInt(CoT1.Substring(i + 1))
        CoT2 = CFract(CoT2)
        i = CoT2.IndexOf("/")
        Dim u0 As Integer = CInt(CoT2.Substring(0, i))
        Dim d0 As Integer = CInt(CoT2.Substring(i + 1))

        '分数运算
        Dim u1 As Integer = u * u0
        Dim d1 As Integer = d * d0

        Dim g As Integer = GCD(u1, d1)
        u1 = u1 \ g
        d1 = d1 \ g

        Dim CoR As String
        If d1 = 1 Then
            CoR = u1.ToString
        Else
            CoR = u1.ToString + "/" + d1.ToString
        End If

        Dim VarT1 As String = VarTrim(T1)
        Dim VarT2 As String = VarTrim(T2)
        Dim VarR As String = VarT1 + VarT2
        If CoR = "0" Then
            Mlt = "+0"
        Else
            Mlt = SignAdd(CoR) + VarR
        End If
        Return Mlt
    End Function


    ''' <summary>
    ''' Returns a signed fraction. A fraction is kept as it is, an integer gets "/1", and a decimal
    ''' is reduced; for example "-0.25" gives -25/100 and then "-1/4".
    ''' </summary>
    Function CFract(N As String) As String
        Dim T As String
        If N.Contains("/") Then
            T = N
        Else
            If N.Contains(".") Then
                Dim d As Integer = DecimalDepth(N)
                ' Removing the point scales the number by 10 to the power of the decimal places;
                ' "1.25" gives 125 over 100.
                Dim u As Integer = CInt(N.Replace(".", ""))
                Dim dn As Integer = CInt(10 ^ d)
                Dim g As Integer = GCD(u, dn)
                u = u \ g
                dn = dn \ g
                T = u.ToString + "/" + dn.ToString
            Else
                T = N + "/1"
            End If
        End If
        CFract = SignAdd(T)
        Return CFract
    End Function


    ''' <summary>
    ''' Counts the digits after the point; "3.125" gives 3.
    ''' </summary>
    Function DecimalDepth(N As String) As Integer
        Dim i As Integer = N.IndexOf(".")
        If i = -1 Then
            DecimalDepth = 0
        Else
            DecimalDepth = N.Length - i - 1
        End If
        Return DecimalDepth
    End Function


    ''' <summary>
    ''' Adds "+" when N does not already start with a sign.
    ''' </summary>
    Function SignAdd(N As String) As String
        If System.Text.RegularExpressions.Regex.IsMatch(N.Substring(0, 1), "[^-+]") Then
            SignAdd = "+" + N
        Else
            SignAdd = N
        End If
        Return SignAdd
    End Function


    ''' <summary>
    ''' With PlusOnly only a leading "+" is removed; otherwise either sign is removed.
    ''' </summary>
    Function SignDel(N As String, Optional PlusOnly As Boolean = True) As String
        If PlusOnly Then
            If N.Substring(0, 1) = "+" Then
                N = N.Substring(1)
            Else
                N = N
            End If
        Else
            If System.Text.RegularExpressions.Regex.IsMatch(N.Substring(0, 1), "[-+]") Then N = N.Substring(1)
        End If
        Return N
    End Function


    ''' <summary>
    ''' Flips the leading sign; an unsigned term gets "-".
    ''' </summary>
    Function SignChange(T As String) As String
        Dim Type = T.Substring(0, 1)
        Select Case Type
            Case "-"
                SignChange = "+" + T.Substring(1)
            Case "+"
                SignChange = "-" + T.Substring(1)
            Case Else
                SignChange = "-" + T
        End Select
        Return SignChange
    End Function


    ''' <summary>
    ''' Tries every i from 1 to the larger absolute value and keeps the last common divisor, so
    ''' GCD(12, 18) is 6. The work grows with the size of the numbers, and GCD(0, 0) is 0 because
    ''' the loop never runs.
    ''' </summary>
    Function GCD(N1 As Integer, N2 As Integer) As Integer
        Dim TN As Integer
        N1 = Math.Abs(N1)
        N2 = Math.Abs(N2)
        Dim l As Integer = Math.Max(N1, N2)
        For i = 1 To l
            If N1 Mod i = 0 AndAlso N2 Mod i = 0 Then TN = i
        Next
        Return TN
    End Function

    Function LCM(N1 As Integer, N2 As Integer) As Integer
        ' For example, LCM(4, 6) is 24 divided by 2, which is 12.
        Dim L As Integer = Math.Abs(N1 * N2 \ GCD(N1, N2))
        Return L
    End Function

    ''' <summary>
    ''' Multiplies every term of Fm by M. Bracket groups are hidden behind placeholder letters, so
    ''' only the coefficient in front of a group is scaled; for example "+2(+1x+1)" times 3 gives
    ''' "+6(+1x+1)".
    ''' </summary>
    Function MltFm(Fm As String, M As String) As String
        '括弧
        Dim bL As New Dictionary(Of String, String)
        If Fm.Contains("(") Then
            Dim sc As Integer = 0
            Dim f, l As Integer
            While Fm.Contains("(")
                f = Fm.IndexOf("(", f)
                l = Fm.IndexOf(")", f)
                Dim target As String = Fm.Substring(f, l - f + 1)
                ' The same placeholder scheme as CombineLikeTerms, so the group counts as the
                ' term's letter part in Mlt.
                Dim rp As String = ChrW(AscW("A"c) + sc)
                bL.Add(rp, target)

                Dim first As String = Fm.Substring(0, f)
                Dim last As String = Fm.Substring(l + 1)
                Fm = first + rp + last
                sc = sc + 1
                f = f + 1
            End While
        End If


        Restore(Fm)
        TakeApart(Fm)
        Dim Ln As String() = Element
        Dim Nw As String() = New String(Ln.Length - 1) {}
        Dim sc2 As Integer = 0
        For Each item In Ln
            ' Separators are copied unchanged so the equation keeps its structure.
            If item = "(" Or item = ")" Or item = "=" Then
                Nw(sc2) = item
            Else
                Nw(sc2) = Mlt(item, M)
            End If
            sc2 += 1
        Next
        Fm = ""
        For Each item In Nw
            Fm = Fm + item
        Next
        For Each item As KeyValuePair(Of String, String) In bL
            Dim k As String = item.Key
            Dim v As String = item.Value
            Fm = Fm.Replace(k, v)
        Next
        Return Fm
    End Function

End Module
