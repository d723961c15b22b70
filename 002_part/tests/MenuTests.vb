Imports _２次方程式指南

Public Class MenuTests

    <Fact>
    Public Sub VersionInfoShowsTheAssemblysVersion()
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Dim Shown As String = Nothing
            ' OnDialogs reads the version label of the about box that the menu opens, then presses
            ' its OK.
            OnDialogs(Sub() Main.バージョン情報ToolStripMenuItem.PerformClick(),
                      Sub(F)
                          Shown = CType(F, AboutBox1).LabelVersion.Text
                          CType(F, AboutBox1).OKButton.PerformClick()
                      End Sub)
            'My.Application.Info reads the program that runs, here the test runner.
            Assert.Equal("バージョン " & Reflection.Assembly.GetEntryAssembly.GetName.Version.ToString, Shown)
        Finally
            CloseForms()
        End Try
    End Sub

    <Fact>
    Public Sub QuestionSheetShowsEachEquationAndAClickCopiesIt()
        Dim Sheet As String() = IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "Parts", "Eq2Sheet.txt"))
        Try
            Dim Main As FormMain = OpenCourse("RBChallenge")
            Main.問題シートPToolStripMenuItem.PerformClick()
            Dim Labels As List(Of Label) = _２次方程式指南.My.MyProject.Forms.FormEqSheet.Controls.OfType(Of Label).ToList
            ' There is one label per sheet line, in file order, with each ASCII "-" shown as a
            ' full-width minus.
            Assert.Equal(Sheet.Select(Function(S) S.Replace("-", "－")), Labels.Select(Function(L) L.Text))
            ' The eleventh label lies to the right of the first, so the sheet spans more than one
            ' column.
            Assert.True(Labels(10).Left > Labels(0).Left)
            ' Label has no PerformClick, so OnClick is invoked through reflection. The click
            ' copies the sheet's text, with its ASCII minus, into TxtEq.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Labels(5), {EventArgs.Empty})
            Assert.Equal(Sheet(5), Main.TxtEq.Text)
        Finally
            CloseForms()
        End Try
        ' Every sheet equation solves to an answer line with method 1.
        For Each Fm As String In Sheet
            Assert.StartsWith("答　x=", New QuadraticEq(1, Fm).ResultMsg.Last)
        Next
    End Sub

End Class
