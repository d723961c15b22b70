' Lets the user pick a course and then passes control to the main form. On load it fixes the
' layout, fonts and texts of the controls in code, and attaches one shared pair of hover handlers
' to the four radio buttons. The OK button stores the checked button's name, minus "RB", in the
' public Course field, then hides this form and shows FormMain.
Option Strict On
Option Explicit On

Public Class FormChoice

    ''' <summary>
    ''' Only BtnOK_Click sets this; RBSqrt being checked yields "Sqrt", and if no radio button is
    ''' checked it keeps its previous value.
    ''' </summary>
    Public Course As String

    Private Sub FormChoice_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = "２次方程式指南"


        'ロード時に各オブジェクト以外の場所をクリックするなどして、これらのフォーカスが外れた時に左寄り表示が解除してしまうのです。
        'ですので、Form再表示時にデザイナーで指定した改良座標を再度代入してやります。
        With RBChallenge
            .Location = New Point(12, 71)
            .Font = New Font("メイリオ", 12.0F)
            .Text = "チャレンジコース"
        End With

        With LblChaComment
            .Location = New Point(32, 102)
            .Text = "教科書や問題集などに出ている問題を入力して" & vbNewLine & "２次方程式を解く。"

        End With


        With LblOmakase
            .Location = New Point(12, 143)
            .Font = New Font("メイリオ", 12.0F)
            .Text = "おまかせコース"

        End With

        With LblOmaComment
            .Location = New Point(36, 167)
            .Text = "このアプリが作成した２次方程式を解く。"

        End With

        ' These assignments replace the locations set in the With blocks above, so they are the
        ' positions that take effect.
        LblPrompt.Location = New Point(12, 9)

        RBChallenge.Location = New Point(12, 81)

        LblChaComment.Location = New Point(32, 112)

        LblOmakase.Location = New Point(12, 153)

        LblOmaComment.Location = New Point(36, 177)

        RBSqrt.Location = New Point(40, 205)

        Label1.Location = New Point(56, 232)

        RBSolfm.Location = New Point(40, 258)

        Label2.Location = New Point(56, 285)

        RBFact.Location = New Point(40, 311)

        Label3.Location = New Point(56, 338)

        BtnOK.Location = New Point(277, 362)


        'イベントハンドラーをコレクションに追加
        AddHandler Me.RBChallenge.MouseEnter, AddressOf Me.RB_MouseEnter
        ' The handlers restyle whichever button raised the event, taken from sender, so one pair
        ' serves all four buttons.
        AddHandler Me.RBChallenge.MouseLeave, AddressOf Me.RB_MouseLeave
        AddHandler Me.RBSqrt.MouseEnter, AddressOf Me.RB_MouseEnter
        AddHandler Me.RBSqrt.MouseLeave, AddressOf Me.RB_MouseLeave
        AddHandler Me.RBSolfm.MouseEnter, AddressOf Me.RB_MouseEnter
        AddHandler Me.RBSolfm.MouseLeave, AddressOf Me.RB_MouseLeave
        AddHandler Me.RBFact.MouseEnter, AddressOf Me.RB_MouseEnter
        AddHandler Me.RBFact.MouseLeave, AddressOf Me.RB_MouseLeave

        ' Pressing Enter anywhere on the form runs BtnOK_Click.
        Me.AcceptButton = Me.BtnOK


    End Sub

    Private Sub RB_MouseEnter(sender As Object, e As EventArgs)
        With CType(sender, RadioButton)
            .Cursor = Cursors.Hand
            .ForeColor = Color.Blue
            ' Builds a bold copy of the current font, and frees the one it replaces; leaving the
            ' button restores Regular the same way.
            Dim Old As Font = .Font
            .Font = New Font(.Font, FontStyle.Bold)
            Old.Dispose()
        End With
    End Sub

    Private Sub RB_MouseLeave(sender As Object, e As EventArgs)
        With CType(sender, RadioButton)
            ' Only the colour and font are put back; the hand cursor stays set on the button.
            .ForeColor = SystemColors.ControlText
            Dim Old As Font = .Font
            .Font = New Font(.Font, FontStyle.Regular)
            Old.Dispose()
        End With
    End Sub

    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles BtnOK.Click

        Dim c As Control
        ' Only the form's direct children are scanned, so a radio button inside a panel or group
        ' box would never set Course.
        For Each c In Me.Controls
            If TypeOf (c) Is RadioButton Then
                Dim rb As RadioButton
                rb = CType(c, RadioButton)
                If rb.Checked Then
                    Course = rb.Name.Replace("RB", "")
                End If
            End If
        Next

        ' Hiding rather than closing keeps this instance alive, so Course can still be read
        ' afterwards.
        Me.Hide()
        FormMain.Show()

    End Sub

End Class
