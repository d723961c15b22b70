' Runs a step-by-step tutor for solving quadratic equations. In a fixed course BuildQuestion
' supplies a list of equations; in Challenge the learner types one. Main checks the equation with
' IsOKAsFormula and IsQuadratic, then takes three parallel lists from QuadraticEq: step messages,
' right answers and hints. BtnNext, BtnJudge, BtnThrough and the F1 shortcut move the shared index
' Odr through those lists and add text lines to Process. BuildPaintData turns those lines into
' cell strings, which the two Paint handlers draw shifted by the scroll offsets OY, OX and
' OYAdvice. Initialize must run before each new equation because it clears Process and those
' offsets and rearms the one-shot clear in PicProcess_Paint.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Public Class FormMain

    ''' <summary>
    ''' Asterisk repeats Quadrangle to hide a right answer. RP is the left and top padding for both
    ''' picture boxes and also the font size, so Scale in the paint handlers is always 1.
    ''' </summary>
    Private Const Quadrangle As String = "~" : Private Const RP As Single = 10
    ''' <summary>
    ''' A cell whose font field equals MyF is drawn with the private font; any other tag gets the
    ''' Meiryo font.
    ''' </summary>
    Private Const MyF As String = "MyF" : Private MyFont As Font
    ' MyFont, which TxtEq, TxtMyAns and LblDmy keep using, needs its collection for the form's life.
    Private Fpc As New System.Drawing.Text.PrivateFontCollection

    ''' <summary>
    ''' Msg, RightAns and Hint share the index Odr. A RightAns entry of "" marks a message-only
    ''' step, and "end" marks the index of the closing message. Permit must be True for
    ''' PicProcess_Paint to draw anything.
    ''' </summary>
    Private Permit As Boolean : Private Msg As List(Of String) : Private RightAns As List(Of String)
    ''' <summary>
    ''' HelpTimes is the number of skips QuadraticEq allows for this equation; Help counts the skips
    ''' used so far.
    ''' </summary>
    Private Hint As List(Of String) : Private Odr As Integer : Private HelpTimes As Integer
    Private Help As Integer : Private YL As Single
    ''' <summary>
    ''' OY, OX and OYAdvice are offsets of zero or less, applied as translations when painting. Each
    ''' Max field holds the most negative offset, which is the visible size minus the content size.
    ''' </summary>
    Private OY As Single : Private OYAdvice As Single : Private MaxOY As Single
    Private MaxOYAdvice As Single : Private MaxOX As Single
    ''' <summary>
    ''' LFU and LFH are line allowances added to the y of the last cell in GetWorldHeight;
    ''' EndHandling also adds LFU to place the answer underline.
    ''' </summary>
    Private Const LFU As Integer = 22 : Private Const LFH As Integer = 11
    ''' <summary>
    ''' Main sets this to False on every rejection path, so the F1 handler can tell whether solving
    ''' can go on.
    ''' </summary>
    Private CanSolve As Boolean = True
    ''' <summary>
    ''' IsPushedHat remembers a "^" keypress so that the next "2" is typed as "²".
    ''' </summary>
    Private MouseValue As Integer : Private IsPushedHat As Boolean
    ''' <summary>
    ''' Process holds the plain text lines of the worked solution, and ProcessData holds those lines
    ''' as positioned cells. The same pairing holds for Advice and AdviceData.
    ''' </summary>
    Private Process As New List(Of String)
    Private ProcessData As New List(Of String)
    Private Advice As New List(Of String)
    Private AdviceData As New List(Of String)
    ''' <summary>
    ''' EndHandling sets these two values from the final message's cells; PicProcess_Paint uses them
    ''' for the underline under the line that contains "答".
    ''' </summary>
    Private KotaeLineMeasure As Single : Private KotaeLineYL As Single
    ''' <summary>
    ''' EndHandling indents the final message by this many spaces.
    ''' </summary>
    Private KotaeStart As Integer = 5
    ''' <summary>
    ''' When True, the next PicProcess paint only clears the box and turns Permit off.
    ''' </summary>
    Private GraphicsClear As Boolean
    ''' <summary>
    ''' In Challenge this is the last digit of the checked RadioButtonN. The fixed courses map Sqrt,
    ''' Fact and Solfm to 2, 3 and 4, which are the buttons SetQuestion checks, so the number and
    ''' the checked button agree.
    ''' </summary>
    Public MyMethod As Integer : Private OX As Single

    ''' <summary>
    ''' The font file is loaded from the Parts folder under the startup path, once in Skin and again
    ''' in every paint.
    ''' </summary>
    Private Const BaseFontName As String = "MathAppli.ttf"
    ''' <summary>
    ''' These single-character codes in field 2 of a cell choose the brush in the paint handlers.
    ''' </summary>
    Private Const Blk = "ð" : Private Const Gry = "ñ" : Private Const Blu = "ò"
    Private Const Red = "ó" : Private Const Grn = "ô" : Private Const Yel = "õ"
    Private Const BRU = "¬" : Private Const BRM = "«" : Private Const BRL = "ª"
    ''' <summary>
    ''' TxtMyAns shows PlusMinus and Rt in place of the typed "\" and "r"; BtnJudge turns them back
    ''' before comparing.
    ''' </summary>
    Private Const BRB = "®" : Private Const PlusMinus = "±" : Private Const Rt = "¡"
    Private Const MBar = "¥"

    ''' <summary>
    ''' IsComplete decides whether typing "(" or "[" also inserts the closing bracket. CaretLoc is
    ''' the caret position from the previous KeyUp, used to tell whether the caret moved forward.
    ''' </summary>
    Private IsComplete As Boolean : Private CaretLoc As Integer
    Private Course As String
    Private Equation As New List(Of String)
    ''' <summary>
    ''' QNmbr is the index of the current question in Equation.
    ''' </summary>
    Private QNmbr As Integer
    Private Timer1 As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Shows Equation(QNmbr) read-only and locks the method buttons, so a fixed course cannot
    ''' change its method. It also writes the counter, e.g. "10問中3問目" for question 3 of 10. With a
    ''' two-digit total the counter is anchored again to PicProcess's right edge, using its current
    ''' width.
    ''' </summary>
    Private Sub SetQuestion()
        TxtEq.Text = Equation(QNmbr)
        TxtEq.ReadOnly = True : TxtEq.BackColor = SystemColors.Window
        BtnStart.Select() : BtnNextEquation.FlatStyle = FlatStyle.Standard
        BtnNextEquation.Enabled = False
        Select Case Course
            Case "Sqrt" : RadioButton2.Checked = True
            Case "Solfm" : RadioButton4.Checked = True
            Case "Fact" : RadioButton3.Checked = True
        End Select
        ' With AutoCheck off, clicking a button no longer changes which one is checked.
        For Each Rb As RadioButton In GBHowToSolve.Controls
            Rb.AutoCheck = False
        Next
        Dim T As Integer = Equation.Count
        LblQNumber.Text = T & "問中" & QNmbr + 1 & "問目"
        If T.ToString.Length = 2 Then _
        LblQNumber.Location = New Point(PicProcess.Location.X + PicProcess.Width - LblQNumber.Width, _
                                        PicProcess.Location.Y - LblQNumber.Height)
        もう一度AToolStripMenuItem.Enabled = False
        問題シートPToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Skin must run before Initialize because it loads MyFont and lays out the controls that
    ''' Initialize enables and clears. In Challenge Equation stays empty, so SetQuestion is not
    ''' called.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Course = FormChoice.Course : Skin() : Initialize()
        If Course <> "Challenge" Then
            Dim BQ As New BuildQuestion(Course)
            Equation = BQ.ResultEquation : SetQuestion()
        End If
        ' Challenge starts with an empty equation box, so a tooltip points to it. FormMain_Move
        ' hides it because it would not follow the window.
        If Course = "Challenge" Then ToolTip1.Show("ここに解きたい２次方程式を入力します。", LblEq, 0, 0)
    End Sub

    ''' <summary>
    ''' Loads the private font and lays the controls out from the top down, each one SP pixels below
    ''' the one before. The second column (advice, buttons, answer box) starts SP to the right of
    ''' PicProcess, and the client size is taken from the lowest and rightmost controls.
    ''' </summary>
    Private Sub Skin()
        Fpc.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(Fpc.Families(0), 13.0!)
        Dim SP As Integer = 12
        Dim TxtW As Integer = 260
        Dim TxtH As Integer = 25
        Dim PicProcessW As Integer = 400
        Dim PicProcessH As Integer = 300
        Dim PicAdviceW As Integer = 300
        Dim PicAdviceH As Integer = 160
        ' LblEq sits SP below the menu strip; the controls after it chain from its position.
        With LblEq : .Location = New Point(SP, MenuStrip1.Location.Y + MenuStrip1.Height + SP) : End With
        With TxtEq
            .Location = New Point(LblEq.Location.X, LblEq.Location.Y + LblEq.Height)
            .Size = New Size(TxtW, TxtH)
            .Font = MyFont
        End With
        With GBHowToSolve : .Location = New Point(TxtEq.Location.X, TxtEq.Location.Y + TxtEq.Height + SP) : End With
        With LblProcess : .Location = New Point(GBHowToSolve.Location.X, GBHowToSolve.Location.Y + GBHowToSolve.Height _
        + SP) : End With
        With PicProcess
            .Location = New Point(LblProcess.Location.X, LblProcess.Location.Y + LblProcess.Height)
            .Size = New Size(PicProcessW, PicProcessH)
        End With
        ' Right-aligns the question counter just above PicProcess.
        LblQNumber.Location = New Point(PicProcess.Location.X + PicProcess.Width - LblQNumber.Width, _
                                        PicProcess.Location.Y - LblQNumber.Height)
        ' Challenge has no question list, so the counter is hidden.
        If Course = "Challenge" Then LblQNumber.Visible = False
        With LblAdvice
            .Location = New Point(PicProcess.Location.X + PicProcess.Width + SP, LblProcess.Location.Y)
        End With
        With PicAdvice
            .Location = New Point(LblAdvice.Location.X, PicProcess.Location.Y)
            .Size = New Size(PicAdviceW, PicAdviceH)
        End With
        ' Parenting the bar to PicAdvice puts it inside the box at its right edge. It stays
        ' disabled until SetVSBAdvice finds a hint taller than the box.
        With VSBAdvice
            .Parent = PicAdvice
            .Location = New Point(PicAdvice.Width - VSBAdvice.Width, 0) : .Height = PicAdvice.Height : .Enabled = False
        End With
        With BtnStart : .Location = New Point(PicAdvice.Location.X, PicAdvice.Location.Y + PicAdvice.Height + SP) : End With
        With BtnNext : .Location = New Point(BtnStart.Location.X, BtnStart.Location.Y + BtnStart.Height + SP) : End With
        With LblMyAns : .Location = New Point(BtnNext.Location.X, BtnNext.Location.Y + BtnNext.Height + SP) : End With
        With LblRemain : .Location = New Point(LblMyAns.Location.X + LblMyAns.Width, LblMyAns.Location.Y) : End With
        With TxtMyAns
            .Location = New Point(LblMyAns.Location.X, LblMyAns.Location.Y + LblMyAns.Height)
            .Size = New Size(TxtW, TxtH)
            .Font = MyFont
        End With
        With LblDmy
            .Font = MyFont
            .Visible = False
        End With
        With BtnJudge : .Location = New Point(TxtMyAns.Location.X, TxtMyAns.Location.Y + TxtMyAns.Height + SP) : End With
        With BtnThrough
            .Location = New Point(BtnJudge.Location.X + BtnJudge.Width + SP, BtnJudge.Location.Y)
            .Size = New Size(80, 27)
        End With
        With GBInput
            .Location = New Point(PicProcess.Location.X + PicProcess.Width + SP, LblEq.Location.Y)
            ' GBInput gets a height that ends level with the bottom of GBHowToSolve, so it spans
            ' from LblEq down to the method group.
            .Size = New Size(PicAdviceW, GBHowToSolve.Location.Y + GBHowToSolve.Height - GBInput.Location.Y)
            .Text = "[入力につて]"
        End With
        ' Lists the key mappings that the KeyPress handlers apply: "\" for ±, "r" for √, "*" for
        ' ×, "^2" for ², and "m" for "or".
        With LblInput
            .Parent = GBInput : .Location = New Point(5, 20)
            .Text = "① ± → \ , √ → r , × → ＊ , ² → ^2 ," & vbCrLf _
            & "　 または → m" & vbCrLf _
            & "② 分子、分母内に演算記号が入るとき、" & vbCrLf _
            & "　 根号内に演算記号や分数の横棒「/」が" & vbCrLf _
            & "　 入るときは[  ]で囲む"
        End With
        ' Stretches PicProcess so its bottom lines up with BtnJudge; the scroll bars below are
        ' sized from this height.
        PicProcess.Height = BtnJudge.Location.Y + BtnJudge.Height - PicProcess.Location.Y
        With VSBProcess
            .Parent = PicProcess
            .Location = New Point(PicProcess.Width - VSBProcess.Width, 0)
            .Size = New Size(VSBProcess.Width, PicProcess.Height - LblCorner.Height)
            ' With LargeChange 1, Value can reach Maximum, so the scroll handlers can apply the
            ' full MaxOY offset.
            .LargeChange = 1
            .Enabled = False
        End With
        With HSBProcess
            .Parent = PicProcess
            .Location = New Point(0, PicProcess.Height - .Height)
            .Size = New Size(PicProcess.Width - VSBProcess.Width, .Height)
            .LargeChange = 1
            .Enabled = False
        End With
        ' LblCorner fills the square between the two scroll bars at the bottom-right corner.
        With LblCorner
            .AutoSize = False
            .Size = New Size(VSBProcess.Width, HSBProcess.Height)
            .Text = ""
            .Parent = PicProcess : .BringToFront()
            .Location = New Point(PicProcess.Width - LblCorner.Width, PicProcess.Height - LblCorner.Height)
            .BackColor = SystemColors.Control
        End With
        If Course <> "Challenge" Then
            With BtnNextEquation
                .Location = New Point(PicAdvice.Location.X + PicAdvice.Width - .Width, BtnThrough.Location.Y)
                .Size = BtnThrough.Size
                .ForeColor = Color.Blue
                .Enabled = False
            End With
        Else
            BtnNextEquation.Visible = False
        End If
        ' The window position is restored here and saved in FormMain_Closed.
        Left = My.Settings.Left : Top = My.Settings.Top
        ' The client area ends SP pixels past PicAdvice's right edge and SP pixels below
        ' PicProcess's bottom.
        ClientSize = New Size(PicAdvice.Location.X + PicAdvice.Width + SP, _
                              PicProcess.Location.Y + PicProcess.Height + SP)
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        ' With Permit off, PicProcess paints blank until Initialize or Main set it on.
        MaximizeBox = False : Permit = False
    End Sub

    ''' <summary>
    ''' Resets the form for a new or repeated equation: it clears both the text and the painted
    ''' data, disables the step buttons and zeroes every scroll offset and Odr. In Challenge the
    ''' method group is unlocked with RadioButton1 as default, but it stays disabled until
    ''' TxtEq_TextChanged enables it.
    ''' </summary>
    Private Sub Initialize()
        TxtEq.Text = "" : TxtEq.Enabled = True : TxtEq.ReadOnly = False : SetFocus(TxtEq.Handle)
        If Course = "Challenge" Then
            For Each Rb As RadioButton In GBHowToSolve.Controls : Rb.AutoCheck = True : Next
            GBHowToSolve.Enabled = False : RadioButton1.Checked = True
        End If
        BtnStart.Enabled = False : BtnNext.Enabled = False : LblRemain.Text = ""
        TxtMyAns.Text = "" : TxtMyAns.Enabled = False : LblMyAns.Enabled = False
        ' IsComplete starts True so the first bracket typed into an empty answer box auto-closes.
        IsComplete = True : BtnJudge.Enabled = False : BtnThrough.Text = "スルー"
        BtnThrough.Enabled = False : AdviceData.Clear() : PicAdvice.Invalidate()
        ' Together, GraphicsClear and Permit make the next paint clear the box once and then stop
        ' drawing until new data is built.
        Process.Clear() : GraphicsClear = True : Permit = True : PicProcess.Invalidate()
        VSBProcess.Enabled = False : HSBProcess.Enabled = False
        OY = 0.0 : MaxOY = 0.0 : OYAdvice = 0 : MaxOYAdvice = 0.0 : OX = 0.0 : MaxOX = 0.0 : Odr = 0
    End Sub

    ''' <summary>
    ''' Picks MyMethod, then runs three checks: formula syntax, whether the equation is quadratic,
    ''' and any warning. Each rejection shows a message, calls Initialize and sets CanSolve to
    ''' False. On success it starts Process with a heading and the equation, loads the step lists
    ''' from QuadraticEq and resets Odr and Help. A runtime error anywhere in the method jumps to
    ''' ErrMsg, which resets the form the same way.
    ''' </summary>
    Private Sub Main()
        On Error GoTo ErrMsg
        If Course = "Challenge" Then
            For Each Btn As RadioButton In GBHowToSolve.Controls
                ' The last character of the button name is converted to Integer on assignment, so
                ' RadioButton3 gives 3.
                If Btn.Checked Then MyMethod = Btn.Name.Substring(Btn.Name.Length - 1, 1)
            Next
        Else
            Select Case Course
                Case "Sqrt" : MyMethod = 2
                Case "Solfm" : MyMethod = 4
                Case "Fact" : MyMethod = 3
            End Select
        End If
        Dim EQ As String = TxtEq.Text

        Dim IsAsF As New IsOKAsFormula(EQ)
        If Not IsAsF.ResultIsCorrect Then
            BtnNext.Enabled = False
            Dim Msg As List(Of String) = IsAsF.ResultErrorMessage
            Dim MessageBody As String = ""
            For Each SingleLine As String In Msg
                MessageBody &= SingleLine & vbCrLf
            Next
            MessageBody &= "もう一度式を入れ直してください。"
            Dim Reply As DialogResult =
                MessageBox.Show(Me, MessageBody, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            ' The dialog offers only OK; on OK the form resets and Main returns before any step
            ' data is built.
            If Reply = DialogResult.OK Then Initialize() : CanSolve = False : Exit Sub
        End If

        Dim IsQe As New IsQuadratic(EQ, MyMethod)
        Dim IsOK As Boolean = IsQe.ResultIsQuadratic
        Dim SoryMsg As String = IsQe.ResultWarningMsg
        ' IsQuadratic may accept the equation but still attach a warning; that case is rejected as
        ' well.
        If IsOK AndAlso SoryMsg <> "" Then
            BtnNext.Enabled = False : SoryMsg &= vbCrLf & "もう一度式を入れ直してください。"
            Dim Reply As DialogResult = MessageBox.Show(Me, SoryMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If Reply = DialogResult.OK Then Initialize() : CanSolve = False : Exit Sub
        End If

        If IsOK Then
            Process.Add("２次方程式を解きます。")
            Process.Add(Space(3) & EQ)
            ' The whole Process list is converted again each time; ProcessData never grows line by
            ' line.
            Dim BuildProcess As New BuildPaintData(Process, PicProcess)
            ProcessData = BuildProcess.Result()
            Permit = True : PicProcess.Invalidate()
            Dim QeM As New QuadraticEq(MyMethod, EQ)
            ' These lists stay in parallel and are read by index Odr in every button handler.
            Msg = QeM.ResultMsg : RightAns = QeM.ResultRightAns : Hint = QeM.ResultHint : HelpTimes = QeM.ResultHelpTimes
            ' Shows how many skips remain, e.g. "スルー(2)".
            BtnThrough.Text = "スルー(" & HelpTimes & ")"
            Odr = 0 : Help = 0
        Else
            BtnNext.Enabled = False : SoryMsg &= vbCrLf & "もう一度式を入れ直してください。"
            Dim Reply As DialogResult = MessageBox.Show(Me, SoryMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            If Reply = DialogResult.OK Then Initialize() : CanSolve = False : Exit Sub
        End If
        Exit Sub
' BtnNext is disabled first so no step can be taken on lists that may be half-built.
ErrMsg:
        BtnNext.Enabled = False
        Dim ErrText As String = "申し訳ありません。エラーです。" & vbCrLf & "問題を替えてください。"
        Dim dialogResult1 As DialogResult = MessageBox.Show(Me, ErrText, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        If dialogResult1 = DialogResult.OK Then
            Initialize() : CanSolve = False
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' An empty TxtEq only gets focus back. Otherwise the equation is locked before Main runs.
    ''' Turning AutoCheck off keeps the Checked state, so Main can still read the chosen method in
    ''' Challenge.
    ''' </summary>
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        If TxtEq.Text = "" Then TxtEq.Enabled = True : TxtEq.Focus() : Exit Sub
        BtnStart.Enabled = False : TxtEq.ReadOnly = True : TxtEq.BackColor = SystemColors.Window
        If Course <> "Challenge" Then
            For Each Btn As RadioButton In GBHowToSolve.Controls
                Btn.AutoCheck = False
            Next
        End If
        BtnNext.Enabled = True : BtnNext.Select()
        If Course = "Challenge" Then
            For Each Btn As RadioButton In GBHowToSolve.Controls
                Btn.AutoCheck = False
            Next
        End If
        Main()
    End Sub

    ''' <summary>
    ''' Adds the next step message. A step with no right answer advances Odr at once. A step with an
    ''' answer adds a masked placeholder, enables judging and shows the hint in PicAdvice; Odr then
    ''' waits for BtnJudge or BtnThrough.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click
        Process.Add(Msg(Odr))
        If RightAns(Odr) = "" Then
            BtnNext.Enabled = True : BtnJudge.Enabled = False : BtnThrough.Enabled = False
            Odr += 1
        Else
            ' The placeholder has the answer's length: a 3-character answer shows three Quadrangle
            ' characters, and a 12-character one shows "~…12文字".
            Process.Add(Space(3) & Asterisk(RightAns(Odr)))
            BtnNext.Enabled = False : BtnJudge.Enabled = True : AcceptButton = BtnJudge
            ' BtnThrough is offered only while skips remain.
            If Help < HelpTimes Then
                BtnThrough.Enabled = True
            Else
                BtnThrough.Enabled = False
            End If
            TxtMyAns.Enabled = True : LblMyAns.Enabled = True : TxtMyAns.Focus()
            If Hint(Odr) <> "" Then
                Dim A As New List(Of String) From {Hint(Odr)}
                Dim BuildAdvice As New BuildPaintData(A, PicAdvice)
                AdviceData = BuildAdvice.Result()
                ' A new hint starts at the top, unless SetVSBAdvice finds it taller than the box
                ' and scrolls to its bottom.
                OYAdvice = 0 : PicAdvice.Invalidate() : SetVSBAdvice()
            End If
        End If
        Dim BuildProcess As New BuildPaintData(Process, PicProcess)
        ProcessData = BuildProcess.Result()
        Permit = True : PicProcess.Invalidate()
        SetVSBProcess() : SetHSBProcess()
    End Sub

    ''' <summary>
    ''' The displayed ± and √ are mapped back to "\" and "r", so the input is compared in the same
    ''' notation as RightAns. A correct answer replaces the masked line with the learner's text,
    ''' with "|" shown as " または ". Then Odr advances, and EndHandling runs when the next entry is
    ''' "end".
    ''' </summary>
    Private Sub BtnJudge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnJudge.Click
        Dim MyAns As String = TxtMyAns.Text
        MyAns = MyAns.Replace(Rt, "r")
        MyAns = MyAns.Replace(PlusMinus, "\")
        If IsCorrect(RightAns(Odr), MyAns) Then
            AdviceData.Clear() : OYAdvice = 0 : PicAdvice.Invalidate() : VSBAdvice.Enabled = False
            BtnNext.Enabled = True : BtnNext.Focus() : BtnJudge.Enabled = False
            BtnThrough.Enabled = False : TxtMyAns.Text = "" : TxtMyAns.Enabled = False
            ' Removes the masked placeholder that BtnNext added as the last line.
            LblMyAns.Enabled = False : Process.Remove(Process.Last)
            If MyAns.Contains("|") Then
                Process.Add(Space(3) & MyAns.Replace("|", " または "))
            Else
                Process.Add(Space(3) & MyAns)
            End If
            Dim BuildProcess As New BuildPaintData(Process, PicProcess)
            ProcessData = BuildProcess.Result()
            Permit = True : PicProcess.Invalidate()
            SetVSBProcess() : SetHSBProcess()
            Odr += 1
            If RightAns(Odr) = "end" Then EndHandling(Odr)
        Else
            ' On a wrong answer the text is selected so typing replaces it, and WrongAnswerShow
            ' explains below the box.
            TxtMyAns.SelectAll() : TxtMyAns.Focus() : WrongAnswerShow(MyAns)
        End If
    End Sub

    ''' <summary>
    ''' Uses one skip and shows the right answer in place of the mask, then advances like a correct
    ''' answer. The count goes up on every press, and the reveal happens only while Help stays
    ''' within HelpTimes.
    ''' </summary>
    Private Sub BtnThrough_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnThrough.Click
        Help += 1
        If Help <= HelpTimes Then
            AdviceData.Clear() : OYAdvice = 0 : PicAdvice.Invalidate() : VSBAdvice.Enabled = False
            BtnNext.Enabled = True : BtnNext.Focus() : BtnJudge.Enabled = False
            BtnThrough.Enabled = False : BtnThrough.Text = "スルー(" & (HelpTimes - Help).ToString & ")"
            TxtMyAns.Text = "" : TxtMyAns.Enabled = False : LblMyAns.Enabled = False : Process.Remove(Process.Last)
            If RightAns(Odr).Contains("|") Then
                Process.Add(Space(3) & RightAns(Odr).Replace("|", " または "))
            Else
                Process.Add(Space(3) & RightAns(Odr))
            End If
            Dim BuildProcess As New BuildPaintData(Process, PicProcess)
            ProcessData = BuildProcess.Result()
            Permit = True : PicProcess.Invalidate()
            SetVSBProcess() : SetHSBProcess()
            Odr += 1
            If RightAns(Odr) = "end" Then EndHandling(Odr)
        End If
        ' Hides any earlier "wrong" tooltip so it does not stay over the revealed answer.
        ToolTip2.Hide(TxtMyAns)
    End Sub

    ''' <summary>
    ''' Initialize must come before SetQuestion, since Initialize empties TxtEq and SetQuestion
    ''' fills it with the next equation.
    ''' </summary>
    Private Sub BtnNextEquation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNextEquation.Click
        Initialize() : QNmbr += 1 : SetQuestion()
    End Sub

    ''' <summary>
    ''' Adds a blank line and the closing message, then converts once only to measure that message.
    ''' Its widest x and lowest y set the underline size and position. It then swaps in an indented
    ''' copy and converts again. After the last question, FormTryOrNot decides whether to return to
    ''' FormChoice or to close it; otherwise BtnNextEquation is highlighted.
    ''' </summary>
    Private Sub EndHandling(ByVal LastMessageIndex As Integer)
        BtnNext.Enabled = False : Process.Add(" ") : Process.Add(Msg(LastMessageIndex))
        Dim BuildProcess As New BuildPaintData(Process, PicProcess)
        ProcessData = BuildProcess.Result()
        Dim PData As String() = ProcessData.Last.Split("#")
        Dim MaxX As Single = 0.0 : Dim MaxY As Single = 0.0
        For Each PData1 As String In PData
            Dim PD As String() = PData1.Split("@")
            ' Field 3 of a cell is its x and field 4 its y, as the paint handlers also read them.
            Dim PDX As Single = CSng(PD(3))
            If PDX > MaxX Then MaxX = PDX
            Dim PDY As Single = CSng(PD(4))
            If PDY > MaxY Then MaxY = PDY
        Next
        ' For example, a largest x of 120 and a largest y of 40 give an underline width of 134.3
        ' and an underline y of 62.
        KotaeLineMeasure = MaxX + 14.3!
        KotaeLineYL = MaxY + LFU
        ' Drops the unindented measuring copy so the indented one takes its place.
        Process.RemoveAt(Process.Count - 1)
        Process.Add(Space(KotaeStart) & Msg(LastMessageIndex))
        BuildProcess = New BuildPaintData(Process, PicProcess)
        ProcessData = BuildProcess.Result()
        Permit = True : PicProcess.Invalidate() : SetVSBProcess() : SetHSBProcess()
        If QNmbr = Equation.Count - 1 Then
            With FormTryOrNot
                .StartPosition = FormStartPosition.CenterParent : .ShowDialog(Me)
                If .DialogResult = Windows.Forms.DialogResult.Yes Then
                    Close() : FormChoice.Show()
                Else
                    FormChoice.Close()
                End If
            End With
            Close()
        Else
            BtnNextEquation.FlatStyle = FlatStyle.Flat : BtnNextEquation.Enabled = True : BtnNextEquation.Select()
        End If
    End Sub

    ''' <summary>
    ''' Shows how many characters are left to type. For example, an 8-character right answer with 3
    ''' characters typed shows 5. Each ± or √ in the box is one character, as its "\" or "r" is in
    ''' RightAns, so the lengths compare directly. The number goes negative once the input is
    ''' longer.
    ''' </summary>
    Private Sub RemainNmbr()
        Dim RemainCh As Integer = RightAns(Odr).Length - TxtMyAns.Text.Length
        Dim RemainText As String = "(残り " & RemainCh & " 文字)"
        LblRemain.ForeColor = Color.DarkGray : LblRemain.Text = RemainText
    End Sub

#Region "解答チェック"

    ''' <summary>
    ''' Returns True for an exact match. It also accepts three kinds of reordering: factors in the
    ''' other order in "(A)(B)=0", the two sides of a "|" swapped, and the two sides of a ","
    ''' swapped. The return value starts False, and each branch sets it from its own comparison.
    ''' </summary>
    Private Function IsCorrect(ByVal RightAns As String, ByVal MyAns As String) As Boolean
        Dim AnsCheck As String = RightAns
        If AnsCheck = MyAns Then
            IsCorrect = True
        Else
            ' For example, "(x-1)(x+2)=0": ")(" is at index 4 and the next ")" at 9. This gives A
            ' = "x-1" and B = "x+2", so AnsCheck becomes "(x+2)(x-1)=0".
            If AnsCheck.Substring(0, 1) = "(" AndAlso _
               AnsCheck.Contains(")(") AndAlso AnsCheck.Substring(AnsCheck.Length - 3) = ")=0" Then
                Dim PP As Integer = AnsCheck.IndexOf(")(")
                Dim PP1 As Integer = AnsCheck.IndexOf(")", PP + 1)
                Dim A As String = AnsCheck.Substring(1, PP - 1)
                Dim B As String = AnsCheck.Substring(PP + 2, PP1 - PP - 2)
                AnsCheck = AnsCheck.Replace(A, "")
                AnsCheck = AnsCheck.Replace(B, "")
                '正解が()()=0と言う形になったら
                If AnsCheck = "()()=0" Then
                    AnsCheck = "(" & B & ")(" & A & ")=0"
                    If AnsCheck = MyAns Then
                        IsCorrect = True
                    Else
                        IsCorrect = False
                    End If
                End If
            End If
            ' Splits at the first "|" and swaps the halves, e.g. "x=1|x=-2" becomes "x=-2|x=1".
            ' This works on AnsCheck, so it may already hold swapped factors.
            If AnsCheck.Contains("|") Then
                Dim PP As Integer = AnsCheck.IndexOf("|")
                Dim PT As String = AnsCheck.Substring(0, PP)
                Dim PT1 As String = AnsCheck.Substring(PP + 1)
                AnsCheck = PT1 & "|" & PT
                If AnsCheck = MyAns Then
                    IsCorrect = True
                Else
                    IsCorrect = False
                End If
            End If

            ' Runs only when no earlier check matched; like the "|" case it swaps around the first
            ' comma.
            If AnsCheck.Contains(",") AndAlso Not IsCorrect Then
                Dim PP As Integer = AnsCheck.IndexOf(",")
                Dim PT As String = AnsCheck.Substring(0, PP)
                Dim PT1 As String = AnsCheck.Substring(PP + 1)
                AnsCheck = PT1 & "," & PT
                If AnsCheck = MyAns Then
                    IsCorrect = True
                Else
                    IsCorrect = False
                End If
            End If

        End If
    End Function
#End Region

#Region "解答欄の入力チェック"

    ''' <summary>
    ''' Filters answer keys. "^" is swallowed and remembered so the next "2" becomes "²". Allowed
    ''' characters pass, "\", "r" and "m" become ±, √ and "|", and every other key is dropped. An
    ''' opening bracket, with IsComplete set, first inserts its closing partner and steps the caret
    ''' back; the bracket itself is then typed before it, leaving the caret inside the pair.
    ''' </summary>
    Private Sub TxtMyAns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TxtMyAns.KeyPress
        Select Case e.KeyChar
            Case "^" : e.Handled = True : e.KeyChar = Chr(0) : IsPushedHat = True : Exit Sub
        End Select
        Dim TxtInput As TextBox = CType(sender, TextBox)
        Dim Loc As Integer = TxtInput.SelectionStart
        ' With the caret at the end of the text, auto-closing is always on.
        If TxtInput.SelectionStart = TxtInput.TextLength Then IsComplete = True
        If IsPushedHat And e.KeyChar = "2" Then
            e.KeyChar = "²"
            IsPushedHat = False : Exit Sub
        End If
        Select Case e.KeyChar
            Case "x", "0" To "9", "²", "-", "+", "*", "=", ")", "]", "/", ","
                e.KeyChar = e.KeyChar
            Case "\"
                e.KeyChar = PlusMinus
            Case "r"
                e.KeyChar = Rt
            Case "m"
                e.KeyChar = "|"
            Case "[", "("
                If e.KeyChar = "[" AndAlso IsComplete Then TxtInput.SelectedText = "]" : TxtInput.SelectionStart -= 1
                If e.KeyChar = "(" AndAlso IsComplete Then TxtInput.SelectedText = ")" : TxtInput.SelectionStart -= 1
            Case Chr(Keys.Back)
                ' Both neighbours of the caret must exist, so the caret cannot be at the start or
                ' the end.
                If Loc > 0 AndAlso Loc < TxtInput.Text.Length Then
                    With TxtInput.Text
                        Dim LastCh As String = .Substring(Loc - 1, 1)
                        Dim NextCh As String = .Substring(Loc, 1)
                        ' Backspace inside an empty "[]" or "()" deletes both brackets and keeps
                        ' the caret where the pair was.
                        If LastCh = "[" And NextCh = "]" Then
                            TxtInput.Text = .Substring(0, Loc - 1) & .Substring(Loc + 1)
                            TxtInput.SelectionStart = Loc - 1 : e.Handled = True
                        ElseIf Loc < TxtInput.Text.Length Then
                            If LastCh = "(" And NextCh = ")" Then
                                TxtInput.Text = .Substring(0, Loc - 1) & .Substring(Loc + 1)
                                TxtInput.SelectionStart = Loc - 1 : e.Handled = True
                            End If
                        End If
                    End With
                End If
            Case Else : e.Handled = True
        End Select
    End Sub

    Private Sub TxtMyAns_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMyAns.GotFocus
        RemainNmbr()
    End Sub

#End Region

    ''' <summary>
    ''' Updates the remaining count after each key. Auto-closing stays on while the caret moves
    ''' right or stays put, and turns off once it moves left, e.g. with the arrow keys.
    ''' </summary>
    Private Sub TxtMyAns_Keyup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TxtMyAns.KeyUp
        RemainNmbr()
        Dim T As TextBox = CType(sender, TextBox)
        If T.SelectionStart >= CaretLoc Then _
        IsComplete = True Else IsComplete = False
        CaretLoc = T.SelectionStart
    End Sub

    ''' <summary>
    ''' Clears the overflow tooltip and the remaining-count label when the box loses focus.
    ''' </summary>
    Private Sub TxtMyAns_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TxtMyAns.LostFocus
        ToolTip1.RemoveAll() : ToolTip1.AutoPopDelay = 0 : LblRemain.Text = ""
    End Sub

    Private Sub TxtMyAns_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
    Handles TxtMyAns.PreviewKeyDown
        ' Ctrl+T goes through PerformClick, so a skip happens only while BtnThrough is enabled.
        If (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.T Then BtnThrough.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the full answer in a tooltip below the box once it is wider than the box. The text
    ''' shows × for "*" and a full-width minus for "-". LblDmy, which has the same font, serves as
    ''' the ruler.
    ''' </summary>
    Private Sub TxtMyAns_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TxtMyAns.TextChanged
        Dim TipMsg As String = TxtMyAns.Text
        If TipMsg = "" Then Exit Sub
        TipMsg = TipMsg.Replace(PlusMinus, "±")
        TipMsg = TipMsg.Replace("*", "×")
        TipMsg = TipMsg.Replace("-", "－")
        TipMsg = TipMsg.Replace(Rt, "√")
        LblDmy.Text = TipMsg
        Dim LwdTxt As Integer = LblDmy.Width
        If LwdTxt >= TxtMyAns.Width Then
            With ToolTip1
                .Show(TipMsg, TxtMyAns, 0, TxtMyAns.Height) : .ShowAlways = True
            End With
        Else
            ToolTip1.RemoveAll() : ToolTip1.AutoPopDelay = 0
        End If
        ToolTip2.Hide(TxtMyAns)
    End Sub

    Private Sub もう一度AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles もう一度AToolStripMenuItem.Click
        ' Starts the current equation over; SetQuestion disables this item in the fixed courses.
        Initialize()
    End Sub

    ''' <summary>
    ''' Builds the mask for a hidden answer. Up to 10 characters it repeats Quadrangle once per
    ''' character, so 4 gives "~~~~". Longer answers show one Quadrangle, "…" and the length, so 15
    ''' gives "~…15文字".
    ''' </summary>
    Public Function Asterisk(ByVal Ltrs As String) As String
        Dim L As Integer = Ltrs.Length : Dim S As String = ""
        If L > 10 Then
            S &= Quadrangle & "…" & L.ToString & "文字"
        Else
            For I As Integer = 1 To L
                S &= Quadrangle
            Next
        End If
        Asterisk = S
    End Function

    Private Sub 操作説明MToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles 操作説明MToolStripMenuItem.Click
        ' Opens the help page from the Parts folder with the system's default handler.
        Diagnostics.Process.Start(Application.StartupPath & "\Parts\index.html")
    End Sub

    Private Sub バージョン情報ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles バージョン情報ToolStripMenuItem.Click
        Dim SV As New AboutBox1 : SV.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Besides storing the window position, finds a process whose main window title is
    ''' "SoftwareKeyboard". It asks that window to close and kills the process if the request cannot
    ''' be sent. Then it brings FormChoice back and closes the question sheet if it is open.
    ''' </summary>
    Private Sub FormMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        My.Settings.Left = Me.Left : My.Settings.Top = Me.Top
        Dim Arr As Diagnostics.Process()
        Dim SoftwareKeyBoardPrcs As Diagnostics.Process = Nothing
        Arr = Diagnostics.Process.GetProcesses()
        For Each Prc As Diagnostics.Process In Arr
            If Prc.MainWindowTitle = "SoftwareKeyboard" Then
                SoftwareKeyBoardPrcs = Prc
                Exit For
            End If
        Next
        If SoftwareKeyBoardPrcs IsNot Nothing Then
            If Not SoftwareKeyBoardPrcs.CloseMainWindow Then SoftwareKeyBoardPrcs.Kill()
        End If
        With FormChoice
            If Not .Visible Then .Show()
        End With
        With FormEqSheet
            If .Visible Then .Close()
        End With
    End Sub

    Private Sub 閉じるCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles 閉じるCToolStripMenuItem.Click
        Close()
    End Sub

    ''' <summary>
    ''' Turns the typed notation back into symbols ("\" to ±, "*" to ×, "r" to √, "|" to " または ")
    ''' and shows a message below the answer box. An empty answer gets a prompt to enter one
    ''' instead.
    ''' </summary>
    Private Sub WrongAnswerShow(ByVal Message As String)
        Dim T As New Point(0, 0 + TxtMyAns.Height)
        Dim BelowMessage As String
        If Message = "" Then
            BelowMessage = "式を入れてください。"
        Else
            Message = Message.Replace("\", PlusMinus) : Message = Message.Replace("*", "×")
            Message = Message.Replace("r", "√") : Message = Message.Replace("|", " または ")
            BelowMessage = Message & "　は、まちがいです。"
        End If
        ToolTip2.OwnerDraw = True : ToolTip2.Show(BelowMessage, TxtMyAns, T)
    End Sub

    Private Sub ToolTip2_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) _
    Handles ToolTip2.Draw
        ' Draws the wrong-answer tooltip with an AliceBlue background and red text.
        e.DrawBackground() : ToolTip2.BackColor = Color.AliceBlue : ToolTip2.ForeColor = Color.Red : e.DrawText()
    End Sub

    Private Sub FormMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Hides the Challenge hint tooltip, which was shown at a fixed point and would not follow
        ' the window.
        ToolTip1.Hide(LblEq)
    End Sub

    ''' <summary>
    ''' F1 solves the typed equation in one go. Main runs first; if it sets CanSolve to False the
    ''' form is reset. Otherwise every step message and right answer is added unmasked until the
    ''' "end" entry, so the loop depends on RightAns containing "end". EndHandling then adds the
    ''' underlined closing message.
    ''' </summary>
    Private Sub TxtEq_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) _
    Handles TxtEq.PreviewKeyDown
        If TxtEq.Text <> "" AndAlso e.KeyCode = Keys.F1 Then
            CanSolve = True : Main()
            If Not CanSolve Then CanSolve = True : Initialize() : Exit Sub
            Dim Od As Integer = 0
            Do Until RightAns(Od) = "end"
                Process.Add(Msg(Od))
                Dim OneAns As String = RightAns(Od)
                If OneAns <> "" Then
                    If OneAns.Contains("|") Then OneAns = OneAns.Replace("|", " または ")
                    Process.Add(Space(3) & OneAns)
                End If
                Od += 1
            Loop
            EndHandling(Od) : BtnStart.Enabled = False
            For Each Btn As RadioButton In GBHowToSolve.Controls : Btn.AutoCheck = False : Next
        End If
    End Sub

    Private Sub TxtEq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEq.TextChanged
        ' Any edit turns on Start and the method group, and makes Enter press BtnStart.
        ToolTip1.Hide(LblEq) : GBHowToSolve.Enabled = True : BtnStart.Enabled = True : AcceptButton = BtnStart
    End Sub

    Private Sub TxtEq_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TxtEq.LostFocus
        ToolTip1.Hide(LblEq)
    End Sub

    ''' <summary>
    ''' Allows a narrower set of keys than the answer box: digits, x, ², the signs + - = and
    ''' parentheses, but no "*", "/", ",", or brackets. Here "(" always auto-closes, whatever
    ''' IsComplete is.
    ''' </summary>
    Private Sub TxtEq_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TxtEq.KeyPress
        ToolTip1.Hide(TxtEq)
        Select Case e.KeyChar
            Case "^" : e.Handled = True : IsPushedHat = True : Exit Sub
        End Select
        If IsPushedHat And e.KeyChar = "2" Then
            e.KeyChar = Convert.ToChar("²")
            IsPushedHat = False : Exit Sub
        End If
        Select Case e.KeyChar
            Case "x", "0" To "9", "²", "-", "+", "=", ")", Chr(Keys.Back)
                e.KeyChar = e.KeyChar
            Case "("
                TxtEq.SelectedText = ")" : TxtEq.SelectionStart -= 1
            Case Else : e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Reads the question sheet line by line, drops empty lines and passes the list to
    ''' FormEqSheet.Fm. A sheet with more than 20 questions, or a missing file, gets a message
    ''' instead.
    ''' </summary>
    Private Sub 問題シートPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles 問題シートPToolStripMenuItem.Click
        Dim Sheet As New List(Of String)
        Dim FilePath As String = Application.StartupPath & "\Parts\Eq2Sheet.txt"
        If System.IO.File.Exists(FilePath) Then
            Dim sr As New System.IO.StreamReader(Application.StartupPath & "\Parts\Eq2Sheet.txt")
            Do Until sr.EndOfStream
                Sheet.Add(sr.ReadLine)
            Loop
            sr.Close()
            Sheet.RemoveAll(Function(s) s = "")
            If Sheet.Count > 20 Then
                Dim Msg As String = "問題数が20問を超えています。"
                MessageBox.Show(Me, Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                With FormEqSheet : .Fm = Sheet : .Show() : End With
            End If
        Else
            Dim Msg As String = "問題シートが見つかりません。"
            MessageBox.Show(Me, Msg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
        Exit Sub
    End Sub

    Private Sub TxtMyAns_Click(sender As Object, e As System.EventArgs) Handles TxtMyAns.Click
        ' Clicking may put the caret inside the text, so auto-closing is turned off until KeyUp
        ' sees the caret at or past its earlier position.
        IsComplete = False
    End Sub

#Region "式の移動"

    ''' <summary>
    ''' Has three states: blank while Permit is off; a single clearing paint after Initialize;
    ''' otherwise the ProcessData cells shifted by OY and OX. Each cell is drawn at RP plus its
    ''' stored x and y, in the font and color its fields name. Every line containing "答" gets an
    ''' underline 50 pixels further right, widened by 5 at each end. For example, a width of 134.3
    ''' and y of 62 with Y = 10 give a line from x 55 to 199 at y 72.
    ''' </summary>
    Private Sub PicProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicProcess.Paint
        If Not Permit Then e.Graphics.Clear(SystemColors.Window) : Exit Sub
        ' Initialize empties Process but not ProcessData, so this one-shot clear, and Permit = False
        ' until new data is built, keep later paints from redrawing the previous solution.
        If GraphicsClear Then e.Graphics.Clear(SystemColors.Window) : GraphicsClear = False : Permit = False : Exit Sub
        If OY < 0 Then e.Graphics.TranslateTransform(0, OY)
        If OX < 0 Then e.Graphics.TranslateTransform(OX, 0)
        Dim X As Single = RP
        Dim Y As Single
        ' The first line starts 15 pixels down instead of RP when it contains BRM.
        If ProcessData(0).Contains(BRM) Then Y = 15.0! Else Y = RP
        Dim FontSize As Single = RP
        Dim Scale As Single = FontSize / RP
        Dim Fpc As New System.Drawing.Text.PrivateFontCollection
        Fpc.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(Fpc.Families(0), 12.5!)
        Dim MeiryoFont As New Font("メイリオ", FontSize)
        For Each IndividualList As String In ProcessData
            Dim Cells As String() = IndividualList.Split("#")
            For Each Cell As String In Cells
                Dim Data As String() = Cell.Split("@")
                Dim Ltrs As String = Data(0)
                Dim FontStyle As String = Data(1)
                Dim Ft As Font
                If FontStyle = MyF Then : Ft = MyFont : Else : Ft = MeiryoFont : End If
                Dim SCRNum As String = Data(2)
                ' An unknown color code is drawn in black here; PicAdvice_Paint uses yellow
                ' instead.
                Dim OneBrush As Brush = Brushes.Black
                Select Case SCRNum
                    Case Blk : OneBrush = Brushes.Black
                    Case Gry : OneBrush = Brushes.Gray
                    Case Blu : OneBrush = Brushes.Blue
                    Case Red : OneBrush = Brushes.Crimson
                    Case Grn : OneBrush = Brushes.LimeGreen
                    Case Yel : OneBrush = Brushes.Yellow
                End Select
                Dim EX As Single = X + CSng(Data(3)) * Scale
                Dim EY As Single = Y + CSng(Data(4)) * Scale
                e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                e.Graphics.DrawString(Ltrs, Ft, OneBrush, EX, EY)
            Next
            If IndividualList.Contains("答") Then
                Dim PointL As Point
                Dim PointR As Point
                Dim MrgnL As Integer = 5
                PointL = New Point(0 - MrgnL + CInt(X) + 50, CInt(KotaeLineYL + Y))
                PointR = New Point(CInt(X + KotaeLineMeasure) + 50 + MrgnL, CInt(KotaeLineYL + Y))
                e.Graphics.DrawLine(Pens.Black, PointL, PointR)
            End If
        Next
        Fpc.Dispose() : MyFont.Dispose() : MeiryoFont.Dispose()
    End Sub

    ''' <summary>
    ''' Draws AdviceData like PicProcess_Paint, with three differences: only a vertical offset
    ''' applies, there is no underline, and with no data it returns without drawing.
    ''' </summary>
    Private Sub PicAdvice_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicAdvice.Paint
        If AdviceData.Count = 0 Then Exit Sub
        e.Graphics.Clear(SystemColors.Window)
        If OYAdvice < 0 Then e.Graphics.TranslateTransform(0, OYAdvice)
        Dim X As Single = RP
        Dim Y As Single
        If AdviceData(0).Contains(BRM) Then Y = 15.0! Else Y = RP
        Dim FontSize As Single = RP
        Dim Scale As Single = FontSize / RP
        Dim Fpc As New System.Drawing.Text.PrivateFontCollection
        Fpc.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(Fpc.Families(0), 12.5!)
        Dim MeiryoFont As New Font("メイリオ", FontSize)
        For Each IndividualList As String In AdviceData
            Dim Cells As String() = IndividualList.Split("#")
            For Each Cell As String In Cells
                Dim Data As String() = Cell.Split("@")
                Dim Ltrs As String = Data(0)
                Dim FontStyle As String = Data(1)
                Dim Ft As Font
                If FontStyle = MyF Then : Ft = MyFont : Else : Ft = MeiryoFont : End If
                Dim SCRNum As String = Data(2)
                Dim OneBrush As Brush
                Select Case SCRNum
                    Case Blk : OneBrush = Brushes.Black
                    Case Gry : OneBrush = Brushes.Gray
                    Case Blu : OneBrush = Brushes.Blue
                    Case Red : OneBrush = Brushes.Crimson
                    Case Grn : OneBrush = Brushes.LimeGreen
                    Case Else : OneBrush = Brushes.Yellow
                End Select
                Dim EX As Single = X + CSng(Data(3)) * Scale
                Dim EY As Single = Y + CSng(Data(4)) * Scale
                e.Graphics.SmoothingMode = SmoothingMode.HighQuality
                e.Graphics.DrawString(Ltrs, Ft, OneBrush, EX, EY)
            Next
        Next
        Fpc.Dispose() : MyFont.Dispose() : MeiryoFont.Dispose()
    End Sub

#Region "縦スクロールバーの再表示"
    ''' <summary>
    ''' Takes the y of the last cell of the last line and adds LFH + LFU + RP, which is 43. So a
    ''' last y of 250 gives a content height of 293.
    ''' </summary>
    Private Function GetWorldHeight(ByVal Data As List(Of String)) As Single
        Dim LastData As String() = Data.Last.Split("#")
        Dim LastCells As String() = LastData.Last.Split("@")
        GetWorldHeight = CSng(LastCells(4)) + LFH + LFU + RP
    End Function

    ''' <summary>
    ''' Takes the largest cell x over all lines and adds 38.6, so a largest x of 300 gives a content
    ''' width of 338.6.
    ''' </summary>
    Private Function GetWorldWidth(ByVal data As List(Of String)) As Single
        Dim MaxX As Single = 0.0
        For Each ListR In data
            Dim CellsR As String() = ListR.Split("#")
            For Each CellR As String In CellsR
                Dim DataR As String() = CellR.Split("@")
                Dim X As Single = CSng(DataR(3))
                If X > MaxX Then MaxX = CSng(DataR(3))
            Next
        Next
        MaxX += 38.6!
        Return MaxX
    End Function

    Private Sub SetVSBProcess()
        ' When the content is taller than the visible area, this shows the bottom rows and sets
        ' the bar to Maximum. For example, 280 visible pixels and 350 of content give MaxOY = -70
        ' and OY = -70. Otherwise OY keeps its value from Initialize.
        MaxOY = PicProcess.Height - HSBProcess.Height - GetWorldHeight(ProcessData) 'どれだけ移動させるか最大値を求める
        If MaxOY < 0 Then
            OY = MaxOY : VSBProcess.Enabled = True : VSBProcess.Value = VSBProcess.Maximum
        End If
    End Sub

    Private Sub SetHSBProcess()
        ' Unlike the vertical case, OX is left alone and the bar starts at Minimum, so the left
        ' edge stays in view.
        MaxOX = PicProcess.Width - VSBProcess.Width - GetWorldWidth(ProcessData)
        If MaxOX < 0 Then HSBProcess.Enabled = True : HSBProcess.Value = HSBProcess.Minimum
    End Sub

    Private Sub SetVSBAdvice()
        MaxOYAdvice = PicAdvice.Height - GetWorldHeight(AdviceData)
        ' Moves a tall hint so its bottom part is in view, with VSBAdvice enabled to scroll back up.
        If MaxOYAdvice < 0 Then OYAdvice = MaxOYAdvice : VSBAdvice.Enabled = True : VSBAdvice.Value = VSBAdvice.Maximum
    End Sub

    Private Sub VSBProcess_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VSBProcess.Scroll
        ' Scales the bar position onto the offset range. With Maximum 100 and MaxOY -70, a Value
        ' of 50 gives OY = -35.
        OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum : PicProcess.Invalidate()
    End Sub

    Private Sub HSBProcess_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HSBProcess.Scroll
        OX = HSBProcess.Value * MaxOX / HSBProcess.Maximum : PicProcess.Invalidate()
    End Sub

    Private Sub VSBAdvice_Scroll(sender As Object, e As ScrollEventArgs) Handles VSBAdvice.Scroll
        OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum : PicAdvice.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Moves the vertical bar inside the scrolled picture box by 5 per wheel notch, clamped to its
    ''' range. For example, Value 98 scrolled down gives 103, which is clamped to Maximum. The
    ''' offset is then worked out as in the Scroll handlers.
    ''' </summary>
    Private Sub PictureBox_MouseWheel(sender As Object, ByVal e As MouseEventArgs) Handles PicProcess.MouseWheel, PicAdvice.MouseWheel
        Dim Pic As PictureBox = CType(sender, PictureBox)
        Dim Vsb As New VScrollBar
        For Each Ctrl As Control In Pic.Controls
            If TypeOf Ctrl Is VScrollBar Then Vsb = CType(Ctrl, VScrollBar)
        Next
        If Not Vsb.Enabled Then Exit Sub
        MouseValue = Vsb.Value
        If e.Delta > 0 Then
            MouseValue -= 5
        Else
            MouseValue += 5
        End If
        If MouseValue >= Vsb.Maximum Then MouseValue = Vsb.Maximum
        If MouseValue <= Vsb.Minimum Then MouseValue = Vsb.Minimum
        Vsb.Value = MouseValue
        If Vsb Is VSBProcess Then
            OY = VSBProcess.Value * MaxOY / VSBProcess.Maximum
        Else
            OYAdvice = VSBAdvice.Value * MaxOYAdvice / VSBAdvice.Maximum
        End If
        Pic.Invalidate()
    End Sub
#End Region

    ''' <summary>
    ''' Starts the keyboard program and polls until its main window exists and is visible.
    ''' Task.Delay(0) lets the UI thread keep running between checks. The window is then placed at
    ''' this form's right edge, level with its top; flag 1 keeps the window's size.
    ''' </summary>
    Private Async Sub ソフトウェアキーボードKToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ソフトウェアキーボードKToolStripMenuItem.Click
        Dim SKB As Diagnostics.Process = Diagnostics.Process.Start(Application.StartupPath & "\Parts\SoftwareKeyboard.exe")
        SKB.WaitForInputIdle()
        While SKB.MainWindowHandle = IntPtr.Zero OrElse Not IsWindowVisible(SKB.MainWindowHandle)
            Await Task.Delay(0)
        End While
        Dim X As Integer = Left + Width
        Dim Y As Integer = Top
        SetWindowPos(SKB.MainWindowHandle, 0, X, Y, 0, 0, 1)
    End Sub

    Private Declare Function MoveWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal x As Integer, _
    ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Boolean) As Integer

    ''' <summary>
    ''' Used by the polling loop that waits for the keyboard window to appear.
    ''' </summary>
    Private Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As IntPtr) As Boolean

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function SetWindowPos(ByVal hwnd As IntPtr, ByVal hwndInsertAfter As Int32, _
    ByVal x As Int32, ByVal y As Int32, ByVal cx As Int32, ByVal cy As Int32, ByVal uFlags As Int32) As Boolean
    End Function

    ''' <summary>
    ''' Initialize uses this to focus TxtEq by its window handle.
    ''' </summary>
    Public Declare Function SetFocus Lib "user32" (ByVal hWnd As IntPtr) As Integer

End Class
