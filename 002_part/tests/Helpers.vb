Imports System.Reflection
Imports _２次方程式指南

''' <summary>
''' Opens the tutor's forms as the program joins them and reads FormMain's private state.
''' </summary>
Module Helpers

    Public Function Field(Of T)(ByVal Owner As Object, ByVal Name As String) As T
        Return CType(Owner.GetType.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Owner), T)
    End Function

    ''' <summary>
    ''' Checks the named course's button on FormChoice and presses OK, which shows FormMain.
    ''' </summary>
    Public Function OpenCourse(ByVal Button As String) As FormMain
        Dim Choice As FormChoice = _２次方程式指南.My.MyProject.Forms.FormChoice
        Choice.Show()
        CType(Choice.Controls(Button), RadioButton).Checked = True
        Choice.BtnOK.PerformClick()
        Return _２次方程式指南.My.MyProject.Forms.FormMain
    End Function

    ''' <summary>
    ''' Goes through the steps of the started equation, typing each answer in turn and judging it.
    ''' </summary>
    Public Sub AnswerSteps(ByVal Main As FormMain, ByVal ParamArray Answers As String())
        For Each Answer As String In Answers
            Do While Main.BtnNext.Enabled : Main.BtnNext.PerformClick() : Loop
            Main.TxtMyAns.Text = Answer
            Main.BtnJudge.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Closes FormMain, which shows FormChoice again, then FormChoice.
    ''' </summary>
    Public Sub CloseForms()
        _２次方程式指南.My.MyProject.Forms.FormMain.Close()
        _２次方程式指南.My.MyProject.Forms.FormChoice.Close()
    End Sub

    ''' <summary>
    ''' Runs Action and hands each dialog that it opens to Answer, which reads and closes it.
    ''' </summary>
    Public Sub OnDialogs(ByVal Action As Action, ByVal Answer As Action(Of Form))
        Dim Before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick,
                Sub()
                    For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                        If F.Visible AndAlso F.Modal AndAlso Not Before.Contains(F) Then Answer(F)
                    Next
                End Sub
            T.Start() : Action() : T.Stop()
        End Using
    End Sub

    ''' <summary>
    ''' Runs Action, answering OK to each message box it shows, and returns their texts.
    ''' </summary>
    Public Function AnswerMessages(ByVal Action As Action) As List(Of String)
        Dim Texts As New List(Of String)
        OnDialogs(Action, Sub(F)
                              Texts.Add(Field(Of String)(F, "msgbox_text"))
                              F.DialogResult = DialogResult.OK
                          End Sub)
        Return Texts
    End Function

    ''' <summary>
    ''' The cells of one paint line: text, font, colour, x, y.
    ''' </summary>
    Public Function Cells(ByVal Line As String) As List(Of String())
        Return Line.Split("#"c).Select(Function(C) C.Split("@"c)).ToList
    End Function

End Module
