Imports _２次方程式指南

Public Class Form2Tests

    <Fact>
    Public Sub Button1FillsARowForEachCsvLine()
        Using F As New Form2
            F.Show()
            F.Button1.PerformClick()
            Dim Rows = F.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).
                Select(Function(R) String.Join(",", R.Cells.Cast(Of DataGridViewCell).Select(Function(C) Convert.ToString(C.Value)))).ToList
            ' There is one row per CSV line, less one. Empty cell values appear as empty fields in
            ' the joined rows.
            Assert.Equal(IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "２次方程式指南一括検証.csv")).Length - 1, Rows.Count)
            Assert.Contains("x²-5x+6=0,○,○,x=3 & x=2,x=3 & x=2,○", Rows)
            Assert.Contains("2x²+5x-3=0,○,○,x=-3 & x=1/2,x=1/2 & x=-3,○", Rows)
            Assert.Contains("x²+x+1=0,○,この２次方程式は解を持ちません。,,解なし,", Rows)
            Assert.Contains("x²==1,✕,,,x=\1,", Rows)
            ' Checking the third method and running again puts the cannot-be-factored message in
            ' the seventh row.
            F.RadioButton3.Checked = True
            F.Button1.PerformClick()
            Assert.Equal("因数分解では解けません。", F.DataGridView1.Rows(6).Cells(2).Value)
        End Using
    End Sub

End Class
