''' <summary>
''' Shows the strings in Fm as clickable labels in a small tool window placed to the right of
''' FormMain. The labels are laid out top to bottom; after the tenth one a second column starts, and
''' the window is sized to fit all of them. Clicking a label copies its text, with minus signs
''' turned back to half-width, into FormMain's TxtEq when that box is enabled.
''' </summary>
Public Class FormEqSheet
    Private Sub EqSheet_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Uses FormMain's position at load time; the window does not follow FormMain if it moves
        ' later.
        Me.Left = FormMain.Left + FormMain.Width
        Me.Top = FormMain.Top
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Text = "問題シート"
    End Sub

    ''' <summary>
    ''' Must be set before the form is shown, because the Shown handler reads its Count.
    ''' </summary>
    Public Fm As List(Of String)
    Private Sub lbl_Click(sender As Object, e As EventArgs)
        With FormMain
            .Select()
            If .TxtEq.Enabled Then
                Dim lbl As Label = DirectCast(sender, Label)                '  ラベルのテキストを
                Dim lblText As String = lbl.Text                            '  TxtEqにコピーする。
                lblText = lblText.Replace("－", "-")                        '  その時、マイナス符号が
                .TxtEq.Text = Trim(lblText)                                 '  全角になっているので、半角に書き換え。
                .Select()
                .TxtEq.SelectionStart = .TxtEq.Text.Length                  '  カーソルをテキストの最後に設定。
            End If
        End With
    End Sub

    Private Sub EqSheet_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '  事前に作っておいたリストを用いて、画面上にラベルにして配置するプログラム。
        '  全てのラベルに対してクリックイベントを持たせている。
        Dim lbl(Fm.Count - 1) As Label
        For j As Integer = 0 To lbl.Length - 1
            lbl(j) = New Label
            Me.Controls.Add(lbl(j))
            lbl(j).Font = New Font("メイリオ", Me.Font.Size)
            lbl(j).AutoSize = True
        Next

        Dim PositionX As Integer = 15
        Dim PositionY As Integer = 15
        Dim maxX As Integer = 0
        Dim maxY As Integer = 0
        Dim RememberX As Integer = PositionX
        Dim RememberY As Integer = PositionY
        Dim MaxWidth As Integer = 0
        For Each k In Fm
            ' IndexOf gives the first matching entry, which is the loop position as long as
            ' entries are distinct.
            Dim g As Integer = Fm.IndexOf(k)
            lbl(g).Text = k.Replace("-", "－")
            lbl(g).Location = New Point(RememberX, RememberY)
            If lbl(g).Width > MaxWidth Then MaxWidth = lbl(g).Width
            If lbl(g).Location.X + lbl(g).Width > maxX Then maxX = lbl(g).Location.X + lbl(g).Width
            If lbl(g).Location.Y + lbl(g).Height > maxY Then maxY = lbl(g).Location.Y + lbl(g).Height

            ' g = 9 is the tenth label. After it, the next labels go in a second column starting
            ' 70 pixels past the widest label so far.
            If g = 9 Then
                RememberY = PositionY
                RememberX = MaxWidth + 70
            Else
                RememberY = RememberY + 30
            End If
        Next
        ' Adds a 15-pixel margin on each side around the far edge of the furthest label.
        Me.ClientSize = New Size(PositionX * 2 + maxX, PositionY * 2 + maxY)
        ' Handlers are attached only after layout is done.
        For Each kn As Label In lbl
            AddHandler kn.Click, AddressOf lbl_Click
        Next
    End Sub
End Class
