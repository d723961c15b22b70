''' <summary>
''' Builds a list of question strings for one course from the quadratic text resource. That resource
''' holds named groups, each opened by a header line such as "Sqrt1" and closed by a line that is
''' exactly "#". The constructor runs PackInABox, which cuts each group of the chosen course out of
''' the resource lines and draws a set number of different lines from it at random. The drawn lines
''' are added to Equation in group order, giving ten strings for Sqrt, Solfm or Fact and none for
''' any other course; ResultEquation returns that same list. Cascade cuts out the same groups but
''' adds every line of each group, without the header and without random choice. Both methods add to
''' Equation and replace the group fields, so each call adds to what is already there.
''' </summary>
Public Class BuildQuestion
    ''' <summary>
    ''' Each group field holds the lines of one group after the last method that filled it;
    ''' PackInABox also removes the lines it draws.
    ''' </summary>
    Dim Sqrt1 As New List(Of String)
    Dim Sqrt2 As New List(Of String)
    Dim Sqrt3 As New List(Of String)
    Dim Solfm1 As New List(Of String)
    Dim Solfm2 As New List(Of String)
    Dim Solfm3 As New List(Of String)
    Dim Solfm4 As New List(Of String)
    Dim Solfm5 As New List(Of String)
    Dim Fact1 As New List(Of String)
    Dim Fact2 As New List(Of String)
    Dim Fact3 As New List(Of String)
    Dim Fact4 As New List(Of String)

    ''' <summary>
    ''' Collects the chosen lines in the order they are added; callers receive this instance, not a
    ''' copy.
    ''' </summary>
    Dim Equation As New List(Of String)
    ''' <summary>
    ''' The list is filled once, here, so ResultEquation is ready as soon as the object exists.
    ''' </summary>
    Sub New(ByVal Course As String)
        PackInABox(Course)
    End Sub

    Public Function ResultEquation() As List(Of String)
        Return Equation
    End Function

    ''' <summary>
    ''' Draws 3, 3 and 4 lines for Sqrt; 2 from each of five groups for Solfm; and 2, 2, 2 and 4 for
    ''' Fact. Each draw removes its line from the working group, so no line is picked twice within
    ''' one group.
    ''' </summary>
    Private Sub PackInABox(ByVal Course As String)
        Dim s As String = My.Resources.quadratic
        ' Each CRLF becomes "@" and the text is then split on "@", giving one list item per line.
        ' Any "@" already in the text also splits a line, and lines ending in a bare LF stay
        ' joined.
        s = s.Replace(vbCrLf, "@")
        Dim l As List(Of String) = s.Split("@").ToList
        Dim PositionOfBeginning As Integer = 0
        Dim PositionOfEnd As Integer = 0
        ' The seed is the current second (0 to 59), so objects built within the same second draw
        ' the same sequence.
        Dim rnd As New Random(DateTime.Now.Second.ToString)

        Select Case Course
            Case "Sqrt"
                PositionOfBeginning = l.IndexOf("Sqrt1")
                ' The search for "#" starts at the header, so it finds the closing line of this
                ' group. A missing header makes IndexOf return -1, and the second search then
                ' throws.
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                ' The range keeps the header at index 0 and stops before "#". For example, a
                ' header at 10 and "#" at 16 give indices 10 to 15, so the count is 6.
                Sqrt1 = l.GetRange(PositionOfBeginning, (PositionOfEnd - PositionOfBeginning))
                For i As Integer = 1 To 3
                    ' The lower bound 1 skips the header at index 0. With a count of 6, j falls
                    ' between 1 and 5. Each group needs at least one more line than the number of
                    ' draws; otherwise Next(1, 1) returns 1 and the indexer throws.
                    Dim j As Integer = rnd.Next(1, Sqrt1.Count)
                    Equation.Add(Sqrt1(j))
                    ' Removing the drawn line shrinks Count, so the next draw picks only from the
                    ' lines still left.
                    Sqrt1.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Sqrt2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Sqrt2 = l.GetRange(PositionOfBeginning, (PositionOfEnd - PositionOfBeginning))
                For i As Integer = 1 To 3
                    Dim j As Integer = rnd.Next(1, Sqrt2.Count)
                    Equation.Add(Sqrt2(j))
                    Sqrt2.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Sqrt3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Sqrt3 = l.GetRange(PositionOfBeginning, (PositionOfEnd - PositionOfBeginning))
                ' Four draws here make the Sqrt total 3 + 3 + 4 = 10.
                For i As Integer = 1 To 4
                    Dim j As Integer = rnd.Next(1, Sqrt3.Count)
                    Equation.Add(Sqrt3(j))
                    Sqrt3.RemoveAt(j)
                Next

            ' Five groups with two draws each give ten lines.
            Case "Solfm"
                PositionOfBeginning = l.IndexOf("Solfm1")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm1 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Solfm1.Count)
                    Equation.Add(Solfm1(j))
                    Solfm1.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Solfm2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm2 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Solfm2.Count)
                    Equation.Add(Solfm2(j))
                    Solfm2.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Solfm3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm3 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Solfm3.Count)
                    Equation.Add(Solfm3(j))
                    Solfm3.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Solfm4")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm4 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Solfm4.Count)
                    Equation.Add(Solfm4(j))
                    Solfm4.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Solfm5")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm5 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Solfm5.Count)
                    Equation.Add(Solfm5(j))
                    Solfm5.RemoveAt(j)
                Next

            Case "Fact"
                PositionOfBeginning = l.IndexOf("Fact1")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact1 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Fact1.Count)
                    Equation.Add(Fact1(j))
                    Fact1.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Fact2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact2 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Fact2.Count)
                    Equation.Add(Fact2(j))
                    Fact2.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Fact3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact3 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                For i As Integer = 1 To 2
                    Dim j As Integer = rnd.Next(1, Fact3.Count)
                    Equation.Add(Fact3(j))
                    Fact3.RemoveAt(j)
                Next

                PositionOfBeginning = l.IndexOf("Fact4")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact4 = l.GetRange(PositionOfBeginning, PositionOfEnd - PositionOfBeginning)
                ' Four draws here make the Fact total 2 + 2 + 2 + 4 = 10.
                For i As Integer = 1 To 4
                    Dim j As Integer = rnd.Next(1, Fact4.Count)
                    Equation.Add(Fact4(j))
                    Fact4.RemoveAt(j)
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Reads the resource again, then adds each group of the course in full, in group order.
    ''' </summary>
    Private Sub Cascade(ByVal Course As String)
        Dim s As String = My.Resources.quadratic
        s = s.Replace(vbCrLf, "@")
        Dim l As List(Of String) = s.Split("@").ToList
        Dim PositionOfBeginning As Integer = 0
        Dim PositionOfEnd As Integer = 0

        Select Case Course
            Case "Sqrt"
                PositionOfBeginning = l.IndexOf("Sqrt1")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                ' Start + 1 skips the header, and the count is shortened by one to match. A header
                ' at 10 and "#" at 16 give indices 11 to 15.
                Sqrt1 = l.GetRange(PositionOfBeginning + 1, (PositionOfEnd - PositionOfBeginning) - 1)
                ' AddRange adds to whatever Equation already holds, including lines added by
                ' PackInABox in the constructor.
                Equation.AddRange(Sqrt1)

                PositionOfBeginning = l.IndexOf("Sqrt2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Sqrt2 = l.GetRange(PositionOfBeginning + 1, (PositionOfEnd - PositionOfBeginning) - 1)
                Equation.AddRange(Sqrt2)

                PositionOfBeginning = l.IndexOf("Sqrt3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Sqrt3 = l.GetRange(PositionOfBeginning + 1, (PositionOfEnd - PositionOfBeginning) - 1)
                Equation.AddRange(Sqrt3)

            Case "Solfm"
                PositionOfBeginning = l.IndexOf("Solfm1")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm1 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Solfm1)

                PositionOfBeginning = l.IndexOf("Solfm2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm2 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Solfm2)

                PositionOfBeginning = l.IndexOf("Solfm3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm3 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Solfm3)

                PositionOfBeginning = l.IndexOf("Solfm4")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm4 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Solfm4)

                PositionOfBeginning = l.IndexOf("Solfm5")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Solfm5 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Solfm5)

            Case "Fact"
                PositionOfBeginning = l.IndexOf("Fact1")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact1 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Fact1)

                PositionOfBeginning = l.IndexOf("Fact2")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact2 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Fact2)

                PositionOfBeginning = l.IndexOf("Fact3")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact3 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Fact3)

                PositionOfBeginning = l.IndexOf("Fact4")
                PositionOfEnd = l.IndexOf("#", PositionOfBeginning)
                Fact4 = l.GetRange(PositionOfBeginning + 1, PositionOfEnd - PositionOfBeginning - 1)
                Equation.AddRange(Fact4)

        End Select
    End Sub
End Class
