''' <summary>
''' Fixed-size confirmation dialog without a control box. BtnYes and BtnNo carry DialogResult Yes
''' and No and close the form, so a ShowDialog caller receives the choice.
''' </summary>
Public Class FormTryOrNot

    Private Sub FormTryOrNot_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        FormBorderStyle = FormBorderStyle.FixedSingle
        ControlBox = False
        Text = "確認"
        Size = New Size(195, 120)

        BtnYes.DialogResult = DialogResult.Yes
        BtnNo.DialogResult = DialogResult.No

    End Sub

    Private Sub BtnYes_Click(sender As Object, e As EventArgs) Handles BtnYes.Click
        Close()
    End Sub

    Private Sub BtnNo_Click(sender As Object, e As EventArgs) Handles BtnNo.Click
        Close()
    End Sub
End Class
