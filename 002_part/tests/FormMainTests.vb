Imports _２次方程式指南

Public Class FormMainTests

    <Fact>
    Public Sub ChallengeAnswersEveryStepUpToTheAnswerLine()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "x²-5x+6=0"
            Main.BtnStart.PerformClick()
            '因数の順序、「または」の前後、「,」の前後を入れ替えた答えも正解になる。
            AnswerSteps(Main, "(x-2)(x-3)=0", "x-2=0|x-3=0", "x=2,x=3")
            Dim Process As List(Of String) = Field(Of List(Of String))(Main, "Process")
            ' The answer line is stored with five leading spaces, in the solver's own order rather
            ' than the order typed.
            Assert.Equal("     答　x=3,x=2", Process.Last)
            ' The answer gets a paint line too, and Next turns off once the solution ends.
            Assert.Contains("答", Field(Of List(Of String))(Main, "ProcessData").Last)
            Assert.False(Main.BtnNext.Enabled)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub RefusedEquationShowsTheMessageAndNoSteps()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "x²==1"
            ' The start is refused with one message box listing every problem, which
            ' AnswerMessages answers with OK.
            Dim Messages As List(Of String) = AnswerMessages(Sub() Main.BtnStart.PerformClick())
            Assert.Equal({"「=」が2個あります。" & vbCrLf & "「==」が不適切です。" & vbCrLf & "もう一度式を入れ直してください。"}, Messages)
            ' No steps are made, and the equation box is emptied and left editable for a new try.
            Assert.Empty(Field(Of List(Of String))(Main, "Process"))
            Assert.False(Main.BtnNext.Enabled)
            Assert.Equal("", Main.TxtEq.Text)
            Assert.False(Main.TxtEq.ReadOnly)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub ThroughStopsAtTheCountShown()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "x²-5x+6=0"
            Main.BtnStart.PerformClick()
            ' The button text shows how many throughs are left, which is one at the start here.
            Assert.Equal("スルー(1)", Main.BtnThrough.Text)
            Do While Main.BtnNext.Enabled : Main.BtnNext.PerformClick() : Loop
            Main.BtnThrough.PerformClick()
            Assert.Equal("スルー(0)", Main.BtnThrough.Text)
            ' Through writes the expected step into Process with three leading spaces, instead of
            ' waiting for an answer.
            Assert.Equal("   (x-3)(x-2)=0", Field(Of List(Of String))(Main, "Process").Last)
            Do While Main.BtnNext.Enabled : Main.BtnNext.PerformClick() : Loop
            ' With no throughs left, Through is disabled while Judge waits for the next answer.
            Assert.True(Main.BtnJudge.Enabled)
            Assert.False(Main.BtnThrough.Enabled)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub AgainClearsTheSolutionAndTakesANewEquation()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "x²-5x+6=0"
            Main.RadioButton4.Checked = True
            Main.BtnStart.PerformClick()
            Main.もう一度AToolStripMenuItem.PerformClick()
            Assert.Empty(Field(Of List(Of String))(Main, "Process"))
            '消した後に何度描き直しても、前の解き方は出てこない。
            Using Picture As New Drawing.Bitmap(Main.PicProcess.Width, Main.PicProcess.Height), G As Drawing.Graphics = Drawing.Graphics.FromImage(Picture)
                Dim OnPaint = GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                For Each Paint As Integer In {1, 2}
                    G.Clear(Drawing.Color.Red)
                    OnPaint.Invoke(Main.PicProcess, {New PaintEventArgs(G, Main.PicProcess.ClientRectangle)})
                    Assert.Equal(Drawing.SystemColors.Window.ToArgb, Picture.GetPixel(60, 40).ToArgb)
                Next
            End Using
            Assert.False(Main.TxtEq.ReadOnly)
            ' Again also resets the method to the first button, and the other buttons can still be
            ' clicked.
            Assert.True(Main.RadioButton1.Checked)
            Assert.False(Main.RadioButton4.Checked)
            Main.RadioButton3.PerformClick()
            Assert.True(Main.RadioButton3.Checked)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub AHintTallerThanItsBoxCanBeScrolledUp()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "4(x+2)²=7"
            Main.BtnStart.PerformClick()
            AnswerSteps(Main, "(x+2)²=7/4", "x+2=\r[7/4]")
            ' The hint scroll bar stays off while the hint fits in its box.
            Assert.False(Main.VSBAdvice.Enabled)
            '５行のヒントは欄に収まらない。
            Main.BtnNext.PerformClick()
            Assert.True(Main.VSBAdvice.Enabled)
            ' Once the hint no longer fits, the bar is enabled and set to its Maximum.
            Assert.Equal(Main.VSBAdvice.Maximum, Main.VSBAdvice.Value)
        Finally
            CloseForms()
        End Try
    End Sub

    ''' <summary>
    ''' IsCorrect is private, so it is called through reflection. Swapped factors, swapped sides of
    ''' "|" and swapped roots around "," count as right, but a changed sign does not.
    ''' </summary>
    <Theory>
    <InlineData("(x-3)(x-2)=0", "(x-3)(x-2)=0", True)>
    <InlineData("(x-3)(x-2)=0", "(x-2)(x-3)=0", True)>
    <InlineData("x-3=0|x-2=0", "x-2=0|x-3=0", True)>
    <InlineData("x=3,x=2", "x=2,x=3", True)>
    <InlineData("x=3,x=2", "x=3,x=-2", False)>
    Public Sub IsCorrectAcceptsTheOtherOrder(ByVal RightAns As String, ByVal MyAns As String, ByVal Expected As Boolean)
        Dim Main As New FormMain
        Dim IsCorrect = GetType(FormMain).GetMethod("IsCorrect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.Equal(Expected, IsCorrect.Invoke(Main, {RightAns, MyAns}))
        Main.Dispose()
    End Sub

End Class
