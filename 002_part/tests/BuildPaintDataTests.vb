Imports _２次方程式指南

Public Class BuildPaintDataTests

    ''' <summary>
    ''' The PictureBox only supplies a Graphics for measuring. Each paint line comes back split into
    ''' text, font, colour, x and y.
    ''' </summary>
    Private Shared Function Build(ByVal ParamArray Lines As String()) As List(Of List(Of String()))
        Using Pic As New PictureBox
            Return New BuildPaintData(Lines.ToList, Pic).Result.Select(Function(L) Cells(L)).ToList
        End Using
    End Function

    ''' <summary>
    ''' Both helpers read the first listed cell with exactly that text, so a repeated character
    ''' gives its first occurrence.
    ''' </summary>
    Private Shared Function Y(ByVal Line As List(Of String()), ByVal Text As String) As Single
        Return CSng(Line.First(Function(C) C(0) = Text)(4))
    End Function

    Private Shared Function X(ByVal Line As List(Of String()), ByVal Text As String) As Single
        Return CSng(Line.First(Function(C) C(0) = Text)(3))
    End Function

    <Fact>
    Public Sub SolvedStepsGoDownAndStackTheFraction()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.TxtEq.Text = "3x²+5x+1=0"
            Main.RadioButton4.Checked = True
            Main.BtnStart.PerformClick()
            AnswerSteps(Main, "x=[-5\r[5²-4*3*1]]/[2*3]", "x=[-5\r13]/6")
            ' The form keeps one paint line per step in Process, read here as cells.
            Dim Lines As List(Of List(Of String())) = Field(Of List(Of String))(Main, "ProcessData").Select(Function(L) Cells(L)).ToList
            Assert.Equal(Field(Of List(Of String))(Main, "Process").Count, Lines.Count)
            For I As Integer = 1 To Lines.Count - 1
                ' The first cell of each line lies lower than the first cell of the line before.
                Assert.True(CSng(Lines(I)(0)(4)) > CSng(Lines(I - 1)(0)(4)))
            Next
            Dim Answer As List(Of String()) = Lines.Last
            Assert.Equal("答", Answer(0)(0))
            ' The root's bar lies above the numerator, so the lowest bar cells on the answer line
            ' belong to the fraction bar.
            Dim FractionBar As Single = Answer.Where(Function(C) C(0) = "¥").Max(Function(C) CSng(C(4)))
            Assert.True(Y(Answer, "5") < FractionBar)
            Assert.True(FractionBar < Y(Answer, "6"))
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub DollarAndAmpersandAlignWithTheLineAbove()
        Dim Lines = Build("例　x²=12" & vbCr & "$x=\r12", "例　r12=r[2²*3]" & vbCr & "&=2r3")
        Assert.Equal(X(Lines(0), "x"), X(Lines(1), "x"))
        Assert.True(X(Lines(1), "x") > 0)
        Assert.Equal(X(Lines(2), "="), X(Lines(3), "="))
        ' After "&", the "=" of "=2r3" sits under the "=" of the line above, to the right of that
        ' line's root sign.
        Assert.True(X(Lines(3), "=") > X(Lines(2), "¡"))
    End Sub

    <Fact>
    Public Sub ColourMarksColourWhatFollowsUntilTheLineEnds()
        ' CRLF and CR both split lines. The third line, "x", has no mark and comes out black.
        Dim Lines = Build("例　r12=r[ó2²ð*3]" & vbCrLf & "&=ó2ðr3" & vbCr & "x")
        ' Skip(1) drops the black "2" of "r12". After that, the marked 2 and ² carry ó, while ×
        ' and 3 carry ð.
        Assert.Equal({"ó", "ó", "ð", "ð"}, Lines(0).Where(Function(C) "2²×3".Contains(C(0)) AndAlso C(1) = "MyF").Skip(1).Select(Function(C) C(2)))
        Assert.Equal("ó", Lines(1).First(Function(C) C(0) = "2")(2))
        Assert.Equal("ð", Lines(1).First(Function(C) C(0) = "3")(2))
        Assert.Equal("ð", Lines(2)(0)(2))
    End Sub

    <Fact>
    Public Sub RootCoversItsWholeGroup()
        Dim Line = Build("r[3/2]")(0)
        Dim Bars = Line.Where(Function(C) C(0) = "¥").ToList
        Dim RootBar As Single = Bars.Min(Function(C) CSng(C(4)))
        Assert.Equal("¡", Line(0)(0))
        Assert.True(RootBar < Y(Line, "3"))
        Assert.True(Y(Line, "3") < Y(Line, "2"))
        Assert.Equal(2, Bars.Select(Function(C) C(4)).Distinct.Count)
        Assert.Equal("3", Line.First(Function(C) C(0) <> "¡" AndAlso C(0) <> "¥")(0))
    End Sub

    <Fact>
    Public Sub FullWidthTextStaysAsTyped()
        ' Full-width "／", "ｒ" and "￥" are not markup, so no fraction or root is built and other
        ' characters are drawn as typed. "*" still becomes "×".
        Dim Line = Build("x=óýð-(-2)￥ｒòýð(-2)²-4*1*(-5)òÿóÿð／ôýð2*1ôÿ")(0)
        Assert.Equal("x=ý-(-2)￥ｒý(-2)²-4×1×(-5)ÿÿ／ý2×1ÿ", String.Concat(Line.Select(Function(C) C(0))))
        ' Nothing is stacked, so all cells share one y.
        Assert.Single(Line.Select(Function(C) C(4)).Distinct)
        Assert.Equal("Txt", Line.First(Function(C) C(0) = "ｒ")(1))
    End Sub

End Class
