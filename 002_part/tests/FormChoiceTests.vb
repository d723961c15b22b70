Imports _２次方程式指南

Public Class FormChoiceTests

    <Fact>
    Public Sub OKSetsTheCheckedCourseAndHides()
        Try
            Dim Main As FormMain = OpenCourse("RBSqrt")
            Dim Choice As FormChoice = _２次方程式指南.My.MyProject.Forms.FormChoice
            ' Pressing OK stores the checked course's name, hides FormChoice and leaves FormMain
            ' shown.
            Assert.Equal("Sqrt", Choice.Course)
            Assert.False(Choice.Visible)
            Assert.True(Main.Visible)
        Finally
            CloseForms()
        End Try
    End Sub

End Class
