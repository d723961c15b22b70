' Batch-checks quadratic equations read from a CSV file next to the executable and shows the
' results in DataGridView1, one row per data line. Each equation is first checked as a formula,
' then as a quadratic for the selected solving method, and only then solved. The computed answer
' is compared with the expected one, and each step is marked ○ or ✕. The method number comes from
' whichever radio button in GroupBox1 is checked, and Form2_Load checks RadioButton1 before any
' click.
Imports System.IO
Imports System.Text

Public Class Form2

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim MyMethod As Integer

        '同階層のファイルを取得
        Dim StrReader As New StreamReader(Application.StartupPath &
        "\２次方程式指南一括検証.csv", Encoding.UTF8)
        Dim OElements As New List(Of String)() '上記ファイルを全行読み込み→リスト格納
        While Not StrReader.EndOfStream
            OElements.Add(StrReader.ReadLine())
        End While
        StrReader.Close()
        ' The first line is treated as a header and dropped, so an empty file makes RemoveAt
        ' throw.
        Call OElements.RemoveAt(0)

        '２次方程式が入ったリストと正しい解の対応付け
        Dim EquationList As New List(Of String)()
        Dim RightAnsList As New List(Of String)()
        ' 1行ずつ列に分解してリストへ
        For Each SLine As String In OElements
            ' Column 0 is the equation and column 1 the expected answer. A line with fewer than
            ' two fields makes Items(1) throw, and a comma inside an equation would shift the
            ' columns.
            Dim Items As String() = SLine.Split(","c)
            EquationList.Add(Items(0))
            RightAnsList.Add(Items(1))
        Next

        '  初期表示--------------------------------------------------
        DataGridView1.ReadOnly = True
        Dim TBL As New DataTable : Dim ROW As DataRow

        '出力するデータテーブルの列を追加する
        Call TBL.Columns.Add("２次方程式")
        Call TBL.Columns.Add("数式判定")
        Call TBL.Columns.Add("エラー無し")
        Call TBL.Columns.Add("計算した解")
        Call TBL.Columns.Add("正しい解")
        Call TBL.Columns.Add("正誤")

        '解法選択
        For Each RBtn As RadioButton In GroupBox1.Controls
            If RBtn.Checked = True Then
                ' The solving method is the last character of the checked button's name, so
                ' RadioButton1 to RadioButton4 give 1 to 4; renaming a button changes this. If no
                ' button is checked, MyMethod stays 0.
                MyMethod = CInt(RBtn.Name.Substring(RBtn.Name.Length - 1, 1))
            End If
        Next

        ' IdxA keeps each equation paired with its expected answer at the same index in
        ' RightAnsList.
        Dim IdxA As Integer = 0
        For Each OutputLine As String In EquationList
            ROW = TBL.NewRow '行を追加

            ROW(0) = OutputLine '２次方程式出力

            Dim OKAsFormula As New IsOKAsFormula(OutputLine)
            Dim IsFormula As Boolean
            IsFormula = OKAsFormula.ResultIsCorrect()

            If IsFormula = True Then
                '数式判定
                ROW(1) = "○"
                '２次式判定
                Try
                    Dim OKAsQuadratic As New IsQuadratic(OutputLine, MyMethod)
                    Dim OKAsQuadraticMsg As String
                    OKAsQuadraticMsg = OKAsQuadratic.ResultWarningMsg()

                    ' A non-empty message means the equation is not solved, and the message is
                    ' shown in place of ○ in the error column.
                    If OKAsQuadraticMsg <> "" Then
                        'エラー有りの場合
                        ROW(2) = OKAsQuadraticMsg
                        ROW(4) = RightAnsList(IdxA)

                        'エラー無し！解が計算できる場合------------------------
                    Else

                        Dim QuadraticEq As New QuadraticEq(MyMethod, OutputLine)
                        ROW(2) = "○"

                        '２次方程式の解を算出
                        Dim QuadraticSolution As String() = QuadraticEq.ResultMsg().ToArray()
                        '２次方程式の解(最終要素)
                        Dim QuadraticSolutionAsStr As String =
                            QuadraticSolution(QuadraticSolution.Length - 1)

                        '不要文字を取り除く
                        QuadraticSolutionAsStr =
                        QuadraticSolutionAsStr.Replace("答", "")
                        ' The last ResultMsg entry, with 答 removed and trimmed, is taken as the
                        ' answer, for example "1,2".
                        QuadraticSolutionAsStr = QuadraticSolutionAsStr.Trim()

                        ' "," の場合 → " & "へ置換
                        If QuadraticSolutionAsStr.Contains(",") Then
                            ' Two roots such as "1,2" become "1 & 2" to match the CSV answer
                            ' format, and anything after the second part is dropped.
                            Dim StrArray As String() = QuadraticSolutionAsStr.Split(","c)
                            ROW(3) = StrArray(0) & " & " & StrArray(1)

                            'それ以外の時
                        Else
                            ROW(3) = QuadraticSolutionAsStr
                        End If

                        '一括検証用
                        ROW(4) = RightAnsList(IdxA)

                        If ROW(3).Equals(RightAnsList(IdxA)) Then
                            ROW(5) = "○"
                        Else

                            '正しい解を配列に
                            Dim RightAnsArray As String() =
                                RightAnsList(IdxA).Split("&"c)
                            ' On a mismatch the expected roots are tried in reverse order, so "1 &
                            ' 2" becomes "2 & 1" and a computed "2 & 1" still earns ○. A single
                            ' root is only trimmed. RightAnsList is overwritten, but ROW(4)
                            ' already holds the original text.
                            Dim RightAns1 As String = RightAnsArray(0).Trim()
                            If RightAnsArray.Length = 2 Then
                                Dim RightAns2 As String = RightAnsArray(1).Trim()
                                RightAnsList(IdxA) = RightAns2 & " & " & RightAns1
                            Else
                                RightAnsList(IdxA) = RightAns1
                            End If

                            If ROW(3).ToString = RightAnsList(IdxA) Then
                                ROW(5) = "○"
                            Else
                                ROW(5) = "✕"
                            End If

                        End If

                    End If

                Catch ex As Exception
                    ' Any exception while checking or solving marks the row ✕ with an empty
                    ' answer, and the remaining lines are still processed.
                    ROW(2) = "✕"
                    ROW(3) = ""
                    ROW(4) = RightAnsList(IdxA)
                End Try

            Else
                '数式判定しない場合
                ROW(1) = "✕"
                ROW(4) = RightAnsList(IdxA)
            End If

            Call TBL.Rows.Add(ROW)

            IdxA += 1
        Next

        DataGridView1.DataSource = TBL

        '行の見出しを１から開始
        For Idx As Integer =
        0 To DataGridView1.Rows.Count - 1
            ' Row headers show 1-based numbers in CSV data-line order.
            DataGridView1.Rows.Item(Idx).HeaderCell.Value =
            (Idx + 1).ToString()
        Next

        DataGridView1.AutoResizeRowHeadersWidth(
        DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)

    End Sub

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A checked button here makes MyMethod 1 rather than 0 on the first click.
        RadioButton1.Checked = True
    End Sub
End Class
