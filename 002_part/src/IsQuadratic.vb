' Decides whether an equation string is a quadratic in x fit to pose as a problem, and attaches a
' warning about how it can be solved. The constructor runs Main once. Main rejects text without =
' and the bare form kx²=0. It then rewrites Fm through RemovePower and a fixed sequence of
' MathMethodsBasic calls and tests the result against a standard form. Finally it reads a, b and c
' via GetCoefficientsOfQuadraticEq to judge the discriminant. IsOK and WarningMsg are read through
' the two getters.
Imports System.Text.RegularExpressions

Public Class IsQuadratic
    Private IsOK As Boolean
    Private WarningMsg As String = ""
    '============================================【構造】======================================================
    Public Sub New(ByVal Fm As String, Optional ByVal MyMethod As Integer = 1)
        '1. もし ,複数の変数が含まれて居れば ,２次方程式ではない。
        '2. もし ,=を含まないとき ,２次方程式ではない。
        '3. もし ,x²=0ならば２次方程式ではない。
        '4. =が左辺の時 ,移項する。
        '5. 同類項をまとめる。
        '6. aまたはa+bまたはa+ax+bxやa+bxという形になって居ない時 ,２次方程式ではない。 .
        '7. (平方完成で解ける場合)()|²|±2|.解を持たない時 ,警告表示。
        Me.Main(Fm, MyMethod)
    End Sub
    Public Function ResultIsQuadratic() As Boolean
        Return Me.IsOK
    End Function
    Public Function ResultWarningMsg() As String
        Return Me.WarningMsg
    End Function

    Private Sub Main(ByRef Fm As String, ByVal MyMethod As Integer)
        Dim UsingVars() As Char = Me.GetUsingVars(Fm)
        If UsingVars.Length = 1 Then Me.IsOK = True '※１文字のみの場合、２次方程式ではないとはならない。
        If Fm.Contains("=") = False Then
            Me.IsOK = False
            Me.WarningMsg = "「=」がありません。"
            Exit Sub
        End If
        ' Matches x²=0, -x²=0 or 3x²=0, whose only root is 0.
        Dim r As New Regex("^-?\d*x²=0$")
        If r.IsMatch(Fm) = True Then
            Me.IsOK = False
            Me.WarningMsg = "２次方程式を解く問題としては不適切です。"
            Exit Sub
        End If
        Me.GetStandardEquation(Fm)
        ' The standard form needs x² written as xx, an explicit sign on each term, optional x and
        ' constant terms, and =+0 on the right. Example: +2xx-3x+1=+0 gives a=2, b=-3, c=1.
        r = New Regex("^[-+]\d+xx([-+]\d+x)?([-+]\d+)?=\+0$")
        If r.IsMatch(Fm) Then
            Me.IsOK = True
            Dim Coefficients() As Integer = Me.GetCoefficientsOfQuadraticEq(Fm)
            Dim a = Coefficients(0)
            Dim b = Coefficients(1)
            Dim c = Coefficients(2)
            ' b ^ 2 is a Double converted back to Integer; in the example D = 9 - 8 = 1.
            Dim D As Integer = b ^ 2 - 4 * a * c
            Select Case MyMethod
                Case 1 '推奨
                Case 2 '平方根の考え
                Case 3 '因数分解
                    If D >= 0 Then
                        ' Integer conversion rounds the square root, so squaring it back equals D
                        ' only for perfect squares. D=8 gives 3 and then 9, which sets the
                        ' factoring warning.
                        Dim A1 As Integer = Math.Sqrt(D)
                        Dim A2 As Integer = A1 ^ 2
                        If D <> A2 Then Me.WarningMsg = "因数分解では解けません。"
                    End If
            End Select
            ' Checked last, so a negative discriminant replaces any method-specific warning.
            If D < 0 Then Me.WarningMsg = "この２次方程式は解を持ちません。"

        Else
            Me.IsOK = False
            Me.WarningMsg = "２次方程式ではありません。"
        End If

    End Sub

    Private Function GetUsingVars(ByVal Fm As String) As Char()
        Dim r As New Regex("[^a-z]")
        Fm = r.Replace(Fm, "")
        Dim Vars() As Char = Fm.ToCharArray
        ' Distinct letters are returned sorted; Main uses only the count.
        Vars = (From Var As Char In Vars Distinct).ToArray
        Array.Sort(Vars)
        Return Vars
    End Function
    Private Sub GetStandardEquation(ByRef Fm As String)
        '未展開(Case 再度呼ばれる)でもOK
        Me.RemovePower(Fm) ''squareの時は以下安心だが例えはじめは,２乗が累乗に書き直され,以下のカッコ展開の段階ではたまたま展開されなくても以降の展開の段階でまた累乗の状態になることも考えられ|,再度２乗が除かれカッコが展開されることがあるから

        'すでに行われていて不都合は無い処理。要素の区分け等ったく無い状態で行うこと。×をはずすには単項式でなければならない。
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.Bracket(Fm)
        '①（③）
        '④ 移項
        MathMethodsBasic.Transpose(Fm, 0)
        '②（③）
        MathMethodsBasic.CombineLikeTerms(Fm, 0)
        '* * 左辺を降べきに整頓
        MathMethodsBasic.AlignTerms(Fm)
        MathMethodsBasic.ClearEquation(Fm)

    End Sub
    Private Sub RemovePower(ByRef Fm As String)
        MathMethodsBasic.Restore(Fm)

        Do Until Fm.Contains(")²") = False
            Dim PowerI = Fm.IndexOf(")²")
            ' The nearest ( before )² opens the squared group, so (x+1)²=4 becomes (x+1)(x+1)=4;
            ' Replace rewrites every identical occurrence at once.
            Dim BracketI = Fm.LastIndexOf("(", PowerI)
            Dim BracketFm = Fm.Substring(BracketI, PowerI - BracketI + 2)
            Dim BracketNotPower = BracketFm.Substring(0, BracketFm.Length - 1)
            Fm = Fm.Replace(BracketFm, BracketNotPower & BracketNotPower)
        Loop
        Do Until Fm.Contains("²") = False
            Dim BasePowerI = Fm.IndexOf("²")
            ' A one-character base is doubled, so 3x² becomes 3xx.
            Dim BasePowerFm = Fm.Substring(BasePowerI - 1, 2)
            Dim BaseFm = BasePowerFm.Substring(0, 1)
            Fm = Fm.Replace(BasePowerFm, BaseFm & BaseFm)
        Loop
    End Sub
    Private Function GetCoefficientsOfQuadraticEq(ByVal Fm As String) As Integer()
        'Me.Main()の最後に使う
        's(Restore(Fm)は済んでいることを前提とする)
        Dim Index As Integer = Fm.IndexOf("=")
        Fm = Fm.Substring(0, Index)
        MathMethodsBasic.Restore(Fm)
        MathMethodsBasic.TakeApart(Fm)
        ' TakeApart leaves its pieces in the shared MathMethodsBasic.Element array, read right
        ' after the call.
        Dim Element() = MathMethodsBasic.Element
        Dim a As Integer = 0
        Dim b As Integer = 0
        Dim c As Integer = 0
        ' With one term only a is set. With two, the second term is b if it contains x, otherwise
        ' c. Three terms fill a, b and c in order.
        If Element.Length = 1 Then a = MathMethodsBasic.CoTrim(Element(0))
        If Element.Length = 2 Then
            a = MathMethodsBasic.CoTrim(Element(0))
            If Element(1).Contains("x") Then b = MathMethodsBasic.CoTrim(Element(1)) Else b = 0 : c = MathMethodsBasic.CoTrim(Element(1))
        End If
        If Element.Length = 3 Then
            a = MathMethodsBasic.CoTrim(Element(0))
            b = MathMethodsBasic.CoTrim(Element(1))
            c = MathMethodsBasic.CoTrim(Element(2))
        End If
        Return {a, b, c}
    End Function

End Class
