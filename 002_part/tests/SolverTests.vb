Imports _２次方程式指南

Public Class SolverTests

    ''' <summary>
    ''' Expected messages are joined by "|", in the order ResultErrorMessage lists them.
    ''' </summary>
    <Theory>
    <InlineData("x2=0", "「x2」が不適切です。")>
    <InlineData("x²+05=0", "「05」 が数として不適切です。")>
    <InlineData("(x+1=0", "左辺で「(」と「)」の数が一致していません。|「(」、「)」の使い方が不適切です。")>
    <InlineData("=x²", "「=」が式の始めにあります。")>
    <InlineData("x²+1=", "「=」が式の終わりにあります。")>
    <InlineData("x²-3X=0", "数式に使われない文字が含まれています。例「X」|「3X」 が数として不適切です。")>
    <InlineData("(3)x²=1", "「(3)」が不適切です。")>
    Public Sub IsOKAsFormulaNamesWhatIsWrong(ByVal Fm As String, ByVal Messages As String)
        Dim F As New IsOKAsFormula(Fm)
        Assert.False(F.ResultIsCorrect)
        Assert.Equal(Messages.Split("|"c), F.ResultErrorMessage)
    End Sub

    ''' <summary>
    ''' An equation can count as quadratic and still carry a warning for the chosen method. x²+x-1=0
    ''' does so for method 3 but not for method 4.
    ''' </summary>
    <Theory>
    <InlineData("x²+1", 1, False, "「=」がありません。")>
    <InlineData("2x+1=0", 1, False, "２次方程式ではありません。")>
    <InlineData("x²=0", 1, False, "２次方程式を解く問題としては不適切です。")>
    <InlineData("x²+x+1=0", 4, True, "この２次方程式は解を持ちません。")>
    <InlineData("x²+x-1=0", 3, True, "因数分解では解けません。")>
    <InlineData("x²+x-1=0", 4, True, "")>
    Public Sub IsQuadraticWarnsForTheMethod(ByVal Fm As String, ByVal Method As Integer, ByVal IsOK As Boolean, ByVal Warning As String)
        Dim Q As New IsQuadratic(Fm, Method)
        Assert.Equal(IsOK, Q.ResultIsQuadratic)
        Assert.Equal(Warning, Q.ResultWarningMsg)
    End Sub

    <Fact>
    Public Sub ClearEquationDividesByTheCommonFactor()
        Dim Fm As String = "+2xx+4x-6=+0"
        ' ClearEquation edits the string passed to it, dividing every coefficient by their common
        ' factor 2.
        MathMethodsBasic.ClearEquation(Fm)
        Assert.Equal("+1xx+2x-3=+0", Fm)
    End Sub

    ''' <summary>
    ''' Steps lists the expected right answers joined by ";". Blank entries and the closing "end"
    ''' are left out before comparing.
    ''' </summary>
    <Theory>
    <InlineData(1, "x²-5x+6=0", "答　x=3,x=2", "(x-3)(x-2)=0;x-3=0|x-2=0;x=3,x=2", 1)>
    <InlineData(1, "x²=12", "答　x=\2r3", "x=\r12;x=\2r3", 1)>
    <InlineData(2, "x²+8x+10=0", "答　x=-4\r6", "x²+8x=-10;x²+8x+4²=-10+4²;(x+4)²=6;x+4=\r6;x=-4\r6", 2)>
    <InlineData(2, "3x²=x²+8", "答　x=\2", "3x²-x²-8=0;2x²-8=0;x²-4=0;x²=4;x=\2", 2)>
    <InlineData(3, "(x+1)²=4", "答　x=1,x=-3", "x²+2x+1=4;x²+2x+1-4=0;x²+2x-3=0;(x-1)(x+3)=0;x-1=0|x+3=0;x=1,x=-3", 3)>
    <InlineData(4, "3x²+5x+1=0", "答　x=[-5\r13]/6", "x=[-5\r[5²-4*3*1]]/[2*3];x=[-5\r13]/6", 1)>
    Public Sub QuadraticEqSolvesByTheMethod(ByVal Method As Integer, ByVal Fm As String, ByVal Answer As String, ByVal Steps As String, ByVal HelpTimes As Integer)
        Dim Q As New QuadraticEq(Method, Fm)
        Assert.Equal(Answer, Q.ResultMsg.Last)
        Assert.Equal("end", Q.ResultRightAns.Last)
        Assert.Equal(Steps.Split(";"c), Q.ResultRightAns.Where(Function(A) A <> "" AndAlso A <> "end"))
        Assert.Equal(HelpTimes, Q.ResultHelpTimes)
        ' Each message has a matching hint.
        Assert.Equal(Q.ResultMsg.Count, Q.ResultHint.Count)
    End Sub

End Class
