Imports _２次方程式指南

Public Class KeyboardTests

    ''' <summary>
    ''' Starts the keyboard under mono as its own process, separate from the tutor.
    ''' </summary>
    Private Shared Function StartKeyboard() As Process
        Dim Exe As String = IO.Path.Combine(Application.StartupPath, "Parts", "SoftwareKeyboard.exe")
        Return Process.Start(New ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False})
    End Function

    ''' <summary>
    ''' Passes only if the keyboard is still running after five seconds. It is killed either way.
    ''' </summary>
    Private Shared Sub StaysUp(ByVal Keyboard As Process)
        Try
            Assert.False(Keyboard.WaitForExit(5000))
        Finally
            If Not Keyboard.HasExited Then Keyboard.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub KeyboardStaysUpWithOrWithoutTheTutorWindow()
        Try
            OpenCourse("RBChallenge")
            Application.DoEvents()
            StaysUp(StartKeyboard())
        Finally
            CloseForms()
        End Try
        Application.DoEvents()
        ' The keyboard runs again after the forms are closed, with no tutor window to type into.
        StaysUp(StartKeyboard())
        '窓が無いときに押したキーは捨てられる。
        Using Keyboard As New SoftwareKeyboard.Form1
            Keyboard.Show()
            ' The test only needs this click to return without throwing.
            CType(Keyboard.Controls("Btn1"), Button).PerformClick()
        End Using
    End Sub

End Class
