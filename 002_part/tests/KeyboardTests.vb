Imports _２次方程式指南

Public Class KeyboardTests

    Private Shared Function StartKeyboard() As Process
        Dim Exe As String = IO.Path.Combine(Application.StartupPath, "Parts", "SoftwareKeyboard.exe")
        Return Process.Start(New ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False, .RedirectStandardError = True})
    End Function

    <Fact>
    Public Sub KeyboardStaysUpWhileTheTutorIsOpenAndStopsWithoutIt()
        Dim Keyboard As Process = Nothing
        Try
            OpenCourse("RBChallenge")
            Application.DoEvents()
            Keyboard = StartKeyboard()
            Assert.False(Keyboard.WaitForExit(5000))
        Finally
            If Keyboard IsNot Nothing AndAlso Not Keyboard.HasExited Then Keyboard.Kill()
            CloseForms()
        End Try
        Application.DoEvents()
        Keyboard = StartKeyboard()
        Assert.True(Keyboard.WaitForExit(15000))
        Assert.Contains("ArgumentException: Process '２次方程式指南' was not found.", Keyboard.StandardError.ReadToEnd)
    End Sub

End Class
