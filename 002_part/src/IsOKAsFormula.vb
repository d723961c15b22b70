' Validates a formula string and collects every problem it finds, rather than stopping at the
' first one. The constructor runs Main once. Main sets IsCorrect to True, then runs a series of
' independent checks: allowed characters, number tokens, the count of =, bracket balance and
' nesting, the first and last character, forbidden neighbouring pairs, and bracket contents. Each
' failing check clears IsCorrect and appends a message. CountChar, IsOKBracketCount,
' IsOKBracketUsage and IsThereVars serve those checks. IsOKBracketCount also fills the Side field,
' which Main reads immediately afterwards to word its message.
Imports System.Text.RegularExpressions

Public Class IsOKAsFormula
    ''' <summary>
    ''' Messages accumulate in check order, so a formula with several faults yields several entries.
    ''' </summary>
    Private ErrorMessage As New List(Of String)
    Private IsCorrect As Boolean
    ''' <summary>
    ''' Set only by IsOKBracketCount when counts differ; Main clears it beforehand, so a formula
    ''' without = gets the generic message.
    ''' </summary>
    Private Side As String
    '============================================【構造】======================================================
    Public Sub New(ByVal Fm As String)
        Me.Main(Fm)
    End Sub
    Public Function ResultIsCorrect() As Boolean
        Return IsCorrect
    End Function
    Public Function ResultErrorMessage() As List(Of String)
        Return ErrorMessage
    End Function
    '======================================================================================================
    Private Sub Main(ByVal Fm As String)
        '＜全体方針＞
        ' 0. / ** 以降で使われる各種正規表現に適合しない文字が数式内に含まれていた時該当文字を追加する。
        ' 1. 変数として使われる文字を「,」で置換する。
        ' 2. ,,が存在している場合 ,に置換する。
        ' 3. 文字の始まりに使用にあたり不適切な文字を調べ、実例を追加する。
        ' 4. 文字の終わりに使用にあたり不適切な文字を調べ、実例を追加する。
        ' 5. 文字の組み合わせとして使用にあたり不適切なものを調べ、実例を追加する。
        ' 6. カッコの間に変数を含む場合と、数のみの場合と２種類に分けて調べる。　
        IsCorrect = True

        '/ * *================================= 
        Dim FilterCheck1 = New Regex("[^-+*÷=a-z0-9²³⁴⁵⁶⁷⁸⁹./()]")
        ' Only the first disallowed character is quoted, though the check fails for any number of
        ' them.
        If FilterCheck1.IsMatch(Fm) = True Then
            Dim FmFound As Match = FilterCheck1.Match(Fm)
            IsCorrect = False
            ErrorMessage.Add("数式に使われない文字が含まれています。例「" & FmFound.ToString & "」")
        End If

        ' The original text is kept because the number check rewrites Fm; it is restored before
        ' the remaining checks.
        Dim Fm1 = Fm
        Dim FilterVar = New Regex("[-+*÷=a-z()²³⁴⁵⁶⁷⁸⁹]")  '※⁰は数ではないので入れない。
        ' Operators, letters, brackets and superscripts become commas, while '.' and '/' survive
        ' so decimals and fractions stay whole. Example: 2x+05=3 becomes 2,,05,3, collapses to
        ' 2,05,3, and splits into 2, 05 and 3.
        Fm = FilterVar.Replace(Fm, ",")
        Do Until Fm.Contains(",,") = False
            Fm = Fm.Replace(",,", ",")
        Loop
        ' Trimming the end commas keeps Split from producing empty tokens at either end.
        If Fm.StartsWith(",") = True Then Fm = Fm.Substring(1)
        If Fm.EndsWith(",") = True Then Fm = Fm.Substring(0, Fm.Length - 1)
        Dim Numbers() = Fm.Split(",")
        Dim s As String = ""
        For Each str As String In Numbers 'この段階Fmの中には１文字の数字(*の次に２桁の場合も含む)と小数点と分数記録と・・・・が残っているはず。
            s = s & str
        Next

        ' The joined tokens are empty only when the formula has no digits, dots or slashes, and
        ' then the number check is skipped.
        If s <> "" Then
            ' Accepted token shapes are: a lone 0, an integer without a leading zero, a decimal
            ' whose last digit is non-zero (with a non-zero leading digit unless it is 0.), and a
            ' fraction with no leading zeros. In the example above, 05 is reported.
            Dim FilterNum As New Regex("^0$|^[^0]\d*$|^0\.\d*[^0]$|^[^0]\d*\.\d*[^0]$|^[^0]\d*/[^0]\d*$")
            For Each n In Numbers
                If FilterNum.IsMatch(n) = False Then
                    IsCorrect = False
                    ErrorMessage.Add("「" & n & "」 が数として不適切です。")
                End If
            Next
        End If

        Fm = Fm1

        '/ 1. = の個数が１でない時
        Dim EqualCount = Me.CountChar(Fm, "=")
        ' A single = or none passes here; a=b=c would report 2.
        If EqualCount > 1 Then
            IsCorrect = False
            ErrorMessage.Add("「=」が" & EqualCount & "個あります。")
        End If

        Side = ""

        'Case「カッコの数が左右で異なる」の時
        If Me.IsOKBracketCount(Fm) = False Then
            IsCorrect = False
            If Side = "" Then ErrorMessage.Add("「(」と「)」の数が一致していません。") Else ErrorMessage.Add(Side & "で「(」と「)」の数が一致していません。")
        End If

        Dim FilterTop = New Regex("[=)+*÷./²³⁴⁵⁶⁷⁸⁹]")
        Dim FmTop = Fm.Substring(0, 1)
        ' A leading - or ( is allowed, but a leading =, ), +, *, ÷, dot, slash or superscript is
        ' not.
        If FilterTop.IsMatch(FmTop) = True Then
            Dim FTopFound As Match = FilterTop.Match(FmTop)
            IsCorrect = False
            ErrorMessage.Add("「" & FTopFound.Value & "」が式の始めにあります。")
        End If

        Dim FilterLast = New Regex("[-+*÷=(./]")
        Dim FmLast = Fm.Substring(Fm.Length - 1, 1)
        If FilterLast.IsMatch(FmLast) = True Then
            Dim FLastFound As Match = FilterLast.Match(FmLast)
            IsCorrect = False
            ErrorMessage.Add("「" & FLastFound.Value & "」が式の終わりにあります。")
        End If

        ' Each pattern is a forbidden pair of neighbouring characters. All matches of one pattern
        ' go into one message, so 1+*2-/3 gives 「+*」「-/」が不適切です。
        Dim FilterBad(6) As Regex
        FilterBad(0) = New Regex("[a-z][0-9.]")                '例 「a2」「x2y.z3」
        FilterBad(1) = New Regex("[-+*÷][-+*÷)=./²³⁴⁵⁶⁷⁸⁹]")      '例 「*+」
        FilterBad(2) = New Regex("[(][)=./²³⁴⁵⁶⁷⁸⁹]")            '例 「()」「(.)」
        FilterBad(3) = New Regex("[)][0-9.]")                  '例 「)2」「).34」
        FilterBad(4) = New Regex("[=][=)./²³⁴⁵⁶⁷⁸⁹]")            '例 「==」「=)/、*」「=.」「=²」
        FilterBad(5) = New Regex("[./][-+*÷a-z()=./]")         '例 「./a()」「2.」「2.²」「2/b」「2/」「2//2」
        FilterBad(6) = New Regex("[²³⁴⁵⁶⁷⁸⁹][0-9(.²³⁴⁵⁶⁷⁸⁹]")    '例 「3²2xy」「3²(x+1)」「3²3.4」「3²²」
        For Each F In FilterBad
            If F.IsMatch(Fm) = True Then
                Dim FBadFound = F.Matches(Fm)
                IsCorrect = False
                Dim s1 As String = ""
                For Each m As Match In FBadFound
                    s1 = s1 & "「" & m.Value & "」"
                Next
                ErrorMessage.Add(s1 & "が不適切です。")
            End If
        Next


        '　1. 該当部分のカッコ内部に数字のみが含まれている場合
        '　　ア. 0 , .小数 ,/を含む分数以外の最大公約数（整数は含める。例 - 2 +4/-6/-810は最大公約数２。)が2以上となるもの
        '　　イ. 冗長なカッコ例 (15) , (+3) , (0.1) , (2.0) , (0. , .), (0/1)
        '　2. 該当部分のカッコ内部にアルファベットを含む場合 ,２次方程式の解き方の都合上 ,カッコ内部に２個変数が含まれている場合もエラーと認定する。冗長なカッコがあっても他で検知されるのでその必要が無い。
        If Me.IsOKBracketUsage(Fm) = False Then
            IsCorrect = False
            ErrorMessage.Add("「(」、「)」の使い方が不適切です。")
        End If

        ' This runs only when both bracket checks pass, so IndexOf(")", i) below always finds a
        ' closing bracket.
        If (Fm.Contains("(") = True OrElse Fm.Contains(")") = True) AndAlso Me.IsOKBracketCount(Fm) = True AndAlso Me.IsOKBracketUsage(Fm) = True Then
            Dim i As Integer = 0
            Do Until Fm.IndexOf("(", i) = -1
                i = Fm.IndexOf("(", i)
                ' The segment runs from this ( to the nearest ), so ((x+1)) is examined as ((x+1)
                ' and then (x+1).
                Dim ii = Fm.IndexOf(")", i) 'この時IIは必ずある。
                Dim BracketInside = Fm.Substring(i, ii - i + 1)
                If Me.IsThereVars(BracketInside) = True Then
                    ' With a letter inside, the accepted forms are: a leading minus, an unsigned
                    ' start followed later by + or -, a signed integer, or only digits 1-9,
                    ' letters and superscripts. So (x+1), (-x) and (x) pass, while (+x) fails.
                    Dim FilterRegulation = New Regex("^\(\-.+\)$|^\([^-+].*[-+].+\)$|^\([-+]\d+\)$|^\([1-9a-z²³⁴⁵⁶⁷⁸⁹]+\)$") 'OK|^\(-.+\)$  =|^\([^-+].*[-+].+\)$  +|^\([-+]\d+\)$  +|^\([1-9a-z²³⁴⁵⁶⁷⁸⁹]+\)$ '**後2つは整数BracketInsideは１０以上でも可
                    If FilterRegulation.IsMatch(BracketInside) = False Then
                        IsCorrect = False
                        ErrorMessage.Add("「" & BracketInside & "」が不適切です。")
                    End If
                Else
                    ' Without letters the test is inverted: a match means the brackets merely wrap
                    ' a plain non-negative number such as (15), (0.1) or (2/3), which is reported,
                    ' while (-3) passes.
                    Dim FilterRegulation = New Regex("^\(0\)$|^\([1-9]\d*\)$|^\(0\.\d*[1-9]\)$|^\([1-9]\d*\.\d*[1-9]\)$|^\([1-9]\d*/[1-9]\d*\)$")
                    If FilterRegulation.IsMatch(BracketInside) = True Then
                        IsCorrect = False
                        ErrorMessage.Add("「" & BracketInside & "」が不適切です。") '-1, - 2 / -3 , -0.1 , -0.1 - 2.0の♯++++++++++-はエラーにならない。整数 , 小数 , 即ち´¥s\d[¥d[¥d . ][¥d]]
                    End If
                End If
                ' Stepping past this ( lets the next IndexOf find the following one.
                i += 1
            Loop
        End If
    End Sub
    '/ カッコ以外の括弧または等号の個数をカウントする。
    Private Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        ' Removing every occurrence and comparing lengths gives the count.
        Return s.Length - s.Replace(c.ToString, "").Length
    End Function
    '/ カッコが正しく使われているか調べる。
    Private Function IsOKBracketUsage(ByVal Fm As String) As Boolean
        ' Non-bracket characters are deleted and adjacent () pairs are removed until none remain.
        ' The text empties only when the brackets nest properly: (x(1)) becomes (()), then (),
        ' then empty, while )( never shrinks.
        Dim r As New Regex("[^()]")
        ' Each side of the first = is checked separately, so a bracket opened on one side and
        ' closed on the other fails.
        If Fm.Contains("=") Then
            Dim i As Integer = Fm.IndexOf("=")
            Dim Le = Fm.Substring(0, i)
            Dim Ri = Fm.Substring(i + 1)
            Le = r.Replace(Le, "")
            Do Until Le.Contains("()") = False
                Le = Le.Replace("()", "")
            Loop
            Ri = r.Replace(Ri, "")
            Do Until Ri.Contains("()") = False
                Ri = Ri.Replace("()", "")
            Loop
            If Le = "" AndAlso Ri = "" Then Return True Else Return False
        Else
            Fm = r.Replace(Fm, "")
            Do Until Fm.Contains("()") = False
                Fm = Fm.Replace("()", "")
            Loop
            If Fm = "" Then Return True Else Return False
        End If
    End Function
    '/ カッコの数が左右で同じか調べる。
    Private Function IsOKBracketCount(ByVal Fm As String) As Boolean
        If Fm.Contains("=") Then
            Dim i As Integer = Fm.IndexOf("=")
            Dim Le = Fm.Substring(0, i)
            Dim Ri = Fm.Substring(i + 1)
            Dim LeC1 = Me.CountChar(Le, "(")
            Dim LeC2 = Me.CountChar(Le, ")")
            Dim RiC1 = Me.CountChar(Ri, "(")
            Dim RiC2 = Me.CountChar(Ri, ")")
            If LeC1 = LeC2 AndAlso RiC1 = RiC2 Then Return True
            If LeC1 <> LeC2 AndAlso RiC1 <> RiC2 Then
                Side = "左辺、右辺のそれぞれ"
            ElseIf LeC1 = LeC2 AndAlso RiC1 <> RiC2 Then
                Side = "右辺"
            ElseIf LeC1 <> LeC2 AndAlso RiC1 = RiC2 Then
                Side = "左辺"
            End If
        Else
            Dim C1 = Me.CountChar(Fm, "(")
            Dim C2 = Me.CountChar(Fm, ")")
            If C1 = C2 Then Return True
        End If
        ' Nothing converts to False, so every unbalanced case returns False.
        Return Nothing
    End Function
    '/ カッコの中身に変数が含まれているか調べる。
    Private Function IsThereVars(ByVal Fm As String) As Boolean
        Dim Str As String = "abcdefghijklmnopqrstuvwxyz"
        Dim List As New List(Of Char)
        For Each c In Str
            List.Add(c)
        Next
        ' Any lowercase Latin letter counts as a variable.
        Dim Index As Integer = Fm.IndexOfAny(List.ToArray)
        If Index = -1 Then Return False Else Return True
    End Function
End Class
