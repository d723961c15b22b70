Imports _２次方程式指南

Public Class CourseTests

    ''' <summary>
    ''' The equations of one section of the question bank, between its header and "#".
    ''' </summary>
    Private Shared Function Section(ByVal Header As String) As List(Of String)
        ' The question bank resource is split on CRLF. A section runs from the line after Header
        ' up to the next "#".
        Dim Lines As List(Of String) = _２次方程式指南.My.Resources.quadratic.Split({vbCrLf}, StringSplitOptions.None).ToList
        Dim Start As Integer = Lines.IndexOf(Header) + 1
        Return Lines.GetRange(Start, Lines.IndexOf("#", Start) - Start)
    End Function

    ''' <summary>
    ''' Counts say how many of the ten questions come from each section, in the order listed. Each
    ''' row sums to ten.
    ''' </summary>
    <Theory>
    <InlineData("RBSqrt", "Sqrt1 Sqrt2 Sqrt3", "3 3 4")>
    <InlineData("RBSolfm", "Solfm1 Solfm2 Solfm3 Solfm4 Solfm5", "2 2 2 2 2")>
    <InlineData("RBFact", "Fact1 Fact2 Fact3 Fact4", "2 2 2 4")>
    Public Sub CourseGivesTenDifferentEquationsFromItsSections(ByVal Button As String, ByVal Headers As String, ByVal Counts As String)
        Try
            Dim Main As FormMain = OpenCourse(Button)
            Dim Equation As List(Of String) = Field(Of List(Of String))(Main, "Equation")
            Assert.Equal("10問中1問目", Main.LblQNumber.Text)
            Assert.Equal(Equation(0), Main.TxtEq.Text)
            ' All ten drawn equations are different.
            Assert.Equal(10, Equation.Distinct.Count)
            Dim Drawn As Integer = 0
            For I As Integer = 0 To Headers.Split(" "c).Length - 1
                Dim Count As Integer = CInt(Counts.Split(" "c)(I))
                ' Each slice of the drawn list must lie within its own section's equations.
                Assert.Subset(New HashSet(Of String)(Section(Headers.Split(" "c)(I))), New HashSet(Of String)(Equation.Skip(Drawn).Take(Count)))
                Drawn += Count
            Next
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>
    ''' Method is the solving-method number that IsQuadratic and QuadraticEq take for these
    ''' sections.
    ''' </summary>
    <Theory>
    <InlineData("Sqrt1 Sqrt2 Sqrt3", 2)>
    <InlineData("Solfm1 Solfm2 Solfm3 Solfm4 Solfm5", 4)>
    <InlineData("Fact1 Fact2 Fact3 Fact4", 3)>
    Public Sub EveryBankEquationIsSolvedByItsCoursesMethod(ByVal Headers As String, ByVal Method As Integer)
        For Each Header As String In Headers.Split(" "c)
            Dim Equations As List(Of String) = Section(Header)
            Assert.Equal(Equations.Count, Equations.Distinct.Count)
            For Each Fm As String In Equations
                ' Each bank equation passes the formula check, counts as quadratic with no warning
                ' for the method, and solves to an answer line.
                Assert.True(New IsOKAsFormula(Fm).ResultIsCorrect, Fm)
                Dim Q As New IsQuadratic(Fm, Method)
                Assert.True(Q.ResultIsQuadratic AndAlso Q.ResultWarningMsg = "", Fm)
                Assert.StartsWith("答　x=", New QuadraticEq(Method, Fm).ResultMsg.Last)
            Next
        Next
    End Sub

End Class
