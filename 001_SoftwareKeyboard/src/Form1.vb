''' <summary>
''' Acts as an on-screen keyboard for the window titled "２次方程式指南", and the form stays on top without
''' taking activation when clicked. Load routes each button's Click to one handler. That handler
''' activates the target window, turns the button's caption into a SendKeys string and sends it
''' there. If the target window is missing, start-up goes on without it and a click is dropped.
''' </summary>
Public Class Form1

    Private Const WS_EX_NOACTIVATE As Integer = &H8000000

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' WS_EX_NOACTIVATE keeps a click on this form from taking activation, so focus stays
            ' with the target; the designer gets the form without the flag.
            Dim cp As CreateParams = MyBase.CreateParams
            If Not DesignMode Then
                cp.ExStyle = (cp.ExStyle Or    ' WS_EX_NOACTIVATE を常に付与する
                        WS_EX_NOACTIVATE)
            End If
            Return cp
        End Get
    End Property

    Private Sub SoftwareKey_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim btn As Button
        For Each btn In Me.Controls
            AddHandler btn.Click, AddressOf Btn_Click
        Next

        '常に前面に表示させるためTopMostにする
        Me.TopMost = True

    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '一応、初期化で一回フォーカスセットして裏へ回すようにする
        Dim titleName As String = "２次方程式指南"
        ' Without the tutor's window the keyboard stays up, and a later click finds it.
        Try
            Call AppActivate(titleName)
        Catch ex As ArgumentException
        End Try
        Me.Select()
    End Sub

    Private Sub Btn_Click(sender As Object, e As EventArgs)

        Dim titleName As String = "２次方程式指南"
        ' SendKeys types into the active window, so the target is activated first; with no window
        ' of this title there is nowhere to type, and the click is dropped.
        Try
            Call AppActivate(titleName)
        Catch ex As ArgumentException
            Exit Sub
        End Try

        Dim btn As Button = DirectCast(sender, Button)

        Dim oValue As String = btn.Text

        Select Case oValue
            ' Digits and these symbols have no SendKeys meaning and go through unchanged; "0" To
            ' "9" compares strings, so "5" falls in.
            Case "0" To "9", "x", "=", "/", ","
            Case "(", ")", "[", "]"
                ' Parentheses and brackets are SendKeys special characters, so braces make them
                ' literal, e.g. "(" becomes "{(}".
                oValue = "{" & oValue & "}"
            Case "²"
            Case "√"
                oValue = "r"
            Case "±"
                oValue = "\"
            Case "または"
                oValue = "m"
            Case "－"
                oValue = "-"
            Case "＋"
                ' A bare "+" would mean Shift to SendKeys.
                oValue = "{+}"
            Case "×"
                oValue = "*"
            Case "Del"
                oValue = "{DEL}"
            Case "BS"
                oValue = "{BACKSPACE}"
            Case "→"
                oValue = "{RIGHT}"
            Case "←"
                oValue = "{LEFT}"
            Case "End"
                oValue = "{END}"
            Case "⏎"
                oValue = "{ENTER}"
            Case "スルー"
                ' "^" stands for Ctrl, so this sends Ctrl+T.
                oValue = "^(T)"
        End Select
        SendKeys.Send(oValue)
    End Sub

End Class
