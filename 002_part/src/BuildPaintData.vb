Imports System.Drawing.Text

''' <summary>
''' 途中式やヒントの行を、PictureBoxに描くためのデータに組み立てる。
''' 返すリストの１項目が描く１行で、セル「文字@フォント@色@x@y」を「#」でつないだもの。
''' フォントは MyF が数式用の MathAppli、それ以外(Txt)がメイリオ。y は絵全体の上端から測る。
''' </summary>
Public Class BuildPaintData

    ''' <summary>
    ''' Font tags written into each cell. Glyph picks MyF when the first character's code is below
    ''' &amp;H100 and TxtF for the rest.
    ''' </summary>
    Private Const MyF As String = "MyF" : Private Const TxtF As String = "Txt"
    Private Const BaseFontName As String = "MathAppli.ttf"
    ''' <summary>
    ''' LFU is added to Y between display lines. LFH is the vertical step between stacked bracket
    ''' pieces, and FracShift is derived from it.
    ''' </summary>
    Private Const LFU As Single = 22 : Private Const LFH As Single = 11
    '半角スペース１つの幅。FormMainは答の行の５文字の字下げを50として下線を引く。
    Private Const SpaceW As Single = 10
    '分数の分子、分母を横棒からずらす量と、根号の上の横棒の高さ
    Private Const FracShift As Single = LFH + 4 : Private Const RootBar As Single = 9
    ''' <summary>
    ''' Colour marks. Sequence makes any of these six the current colour instead of drawing it, and
    ''' each cell keeps the mark itself as its colour field.
    ''' </summary>
    Private Const Blk = "ð" : Private Const Gry = "ñ" : Private Const Blu = "ò"
    Private Const Red = "ó" : Private Const Grn = "ô" : Private Const Yel = "õ"
    ''' <summary>
    ''' Pieces of a tall bracket, placed by Paren. PlusMinus is drawn for "\", Rt is drawn for "r",
    ''' and Bar repeats MBar.
    ''' </summary>
    Private Const BRU = "¬" : Private Const BRM = "«" : Private Const BRL = "ª"
    Private Const BRB = "®" : Private Const PlusMinus = "±" : Private Const Rt = "¡"
    Private Const MBar = "¥"
    ''' <summary>
    ''' Checked only at the very start of a display line, "$" before "&amp;". See the constructor.
    ''' </summary>
    Private Const EqAlign As String = "$" : Private Const EqSp As String = "&"

    ''' <summary>
    ''' 組み立て中の部品。セルは部品の左端、行の上端からの位置を持つ。
    ''' Up、Down は行の上下にはみ出す量。IsTerm は分数の分子、分母になれる部品。
    ''' </summary>
    Private Class Box
        ''' <summary>
        ''' W is the width, and Up and Down are positive distances reaching above and below the
        ''' line. Cell Y offsets are negative going up. IsSlash marks a "/" that is still waiting to
        ''' become a fraction.
        ''' </summary>
        Public W As Single : Public Up As Single : Public Down As Single
        Public IsTerm As Boolean : Public IsSlash As Boolean
        Public Cells As New List(Of Cell)
        ''' <summary>
        ''' Copies B's cells shifted by (X, Y). W, Up and Down are left unchanged, so each caller
        ''' sets them itself.
        ''' </summary>
        Public Sub Add(ByVal B As Box, ByVal X As Single, ByVal Y As Single)
            For Each C As Cell In B.Cells
                Cells.Add(New Cell With {.Ltrs = C.Ltrs, .Ft = C.Ft, .Colour = C.Colour, .X = C.X + X, .Y = C.Y + Y})
            Next
        End Sub
    End Class

    Private Class Cell
        Public Ltrs As String : Public Ft As String : Public Colour As String
        Public X As Single : Public Y As Single
    End Class

    ''' <summary>
    ''' One string per display line, in order, handed out by Result.
    ''' </summary>
    Private PaintData As New List(Of String)
    Private G As Graphics : Private MyFont As Font : Private TxtFont As Font
    ''' <summary>
    ''' Parsing state shared by Sequence, Root, Glyph and Paren: the current colour mark, the line
    ''' text and the read position. Each reader advances Pos past what it consumes.
    ''' </summary>
    Private Colour As String
    Private Src As String : Private Pos As Integer

    ''' <summary>
    ''' All layout happens here in the constructor. Pic only supplies a Graphics used for measuring
    ''' text.
    ''' </summary>
    Public Sub New(ByVal Lines As List(Of String), ByVal Pic As PictureBox)
        Dim Fpc As New PrivateFontCollection
        Fpc.AddFontFile(Application.StartupPath & "\Parts\" & BaseFontName)
        MyFont = New Font(Fpc.Families(0), 12.5!) : TxtFont = New Font("メイリオ", 10.0!)
        G = Pic.CreateGraphics()
        Dim Y As Single = 0
        ' These persist across display lines and across entries of Lines, starting at 0. So "$"
        ' and "&" refer to the last line that set them.
        Dim LastStart As Single = 0 : Dim LastEqual As Single = 0
        For Each Line As String In Lines
            ' One entry may hold several display lines split on CR or CRLF, and each of them
            ' yields its own PaintData entry.
            For Each OneLine As String In Line.Replace(vbCrLf, vbCr).Split(CChar(vbCr))
                '「$」は上の行の式の始め、「&」は上の行の「=」にそろえる。色の印(ð～õ)は以後の文字の色を変え、行が変わると黒に戻る。
                Dim X As Single = 0
                If OneLine.StartsWith(EqAlign) Then X = LastStart : OneLine = OneLine.Substring(1)
                If OneLine.StartsWith(EqSp) Then X = LastEqual : OneLine = OneLine.Substring(1)
                Src = OneLine : Pos = 0 : Colour = Blk
                Dim B As Box = Sequence("")
                ' An empty line still gets one cell, so it yields a non-empty entry and takes up a
                ' line's height.
                If B.Cells.Count = 0 Then B.Cells.Add(New Cell With {.Ltrs = " ", .Ft = TxtF, .Colour = Colour})
                ' Y moves down by what rises above the line before placing it, and by LFU plus
                ' what hangs below it afterwards. For example, a fraction line with Up 15 and Down
                ' 15 starting at Y 0 is placed at 15, and the next line at 52.
                Y += B.Up
                Dim OneData As New List(Of String)
                Dim StartFound As Boolean = False : Dim EqualFound As Boolean = False
                For Each C As Cell In B.Cells
                    Dim CX As Single = X + C.X
                    ' LastStart takes the leftmost MyF cell rather than the first one, because a
                    ' fraction lists its numerator's cells before the bar at its left edge. Txt
                    ' cells, such as a leading label, never count.
                    If C.Ft = MyF AndAlso (Not StartFound OrElse CX < LastStart) Then LastStart = CX : StartFound = True
                    ' Only the first "=" of the line is kept.
                    If C.Ltrs = "=" AndAlso Not EqualFound Then LastEqual = CX : EqualFound = True
                    OneData.Add(C.Ltrs & "@" & C.Ft & "@" & C.Colour & "@" & CStr(Math.Round(CX, 1)) & "@" & CStr(Math.Round(Y + C.Y, 1)))
                Next
                PaintData.Add(String.Join("#", OneData))
                Y += LFU + B.Down
            Next
        Next
        ' The fonts and the Graphics are needed only for measuring, so they are released before
        ' Result is read.
        G.Dispose() : MyFont.Dispose() : TxtFont.Dispose() : Fpc.Dispose()
    End Sub

    Public Function Result() As List(Of String)
        Return PaintData
    End Function

    ''' <summary>
    ''' Src を Pos から Closer(「]」「)」、行全体なら "")まで読み、横に並べた部品にする。
    ''' 分数「/」は前後の項をまとめて分子、分母にする。
    ''' </summary>
    Private Function Sequence(ByVal Closer As String) As Box
        Dim Parts As New List(Of Box)
        Do While Pos < Src.Length
            Dim Ch As String = Src.Substring(Pos, 1) : Pos += 1
            ' Closer "" never equals a one-character string, so the whole line is read. An
            ' unclosed "[" or "(" also reads to the end of the line.
            If Ch = Closer Then Exit Do
            Dim P As Box = Nothing
            Select Case Ch
                ' Colour is a field and is not restored when a group closes, so a mark inside
                ' "[...]" stays in effect after it.
                Case Blk, Gry, Blu, Red, Grn, Yel : Colour = Ch
                ' Square brackets only group and are never drawn. The group can then serve as a
                ' whole numerator or denominator.
                Case "[" : P = Sequence("]") : P.IsTerm = True
                Case "(" : P = Paren(Sequence(")"))
                Case "r" : P = Root()
                Case "/" : P = Glyph("/") : P.IsSlash = True
                Case "\" : P = Glyph(PlusMinus)
                Case "*" : P = Glyph("×")
                Case "|"
                    Dim M As Box = Glyph("または")
                    ' "|" is drawn as a TxtF word with SpaceW of space on each side.
                    P = New Box With {.W = M.W + SpaceW * 2} : P.Add(M, SpaceW, 0)
                ' A space is an empty box of width SpaceW with no cell.
                Case " " : P = New Box With {.W = SpaceW}
                Case Else
                    P = Glyph(Ch)
                    ' Only digits, lower-case letters, "." and "²" can join a fraction. Signs such
                    ' as "+", "=" or "×" split it, so in "x+1/2" only 1 becomes the numerator.
                    P.IsTerm = Ch Like "[0-9a-z.²]"
            End Select
            If P IsNot Nothing Then Parts.Add(P)
        Loop
        '分数：「/」の前後に続く項を分子、分母にする。
        Dim I As Integer = 0
        Do While I < Parts.Count
            If Parts(I).IsSlash Then
                Dim S As Integer = I : Dim E As Integer = I
                ' S and E widen over the runs of terms just before and after the slash. For
                ' "3x/2", S covers 3 and x, and E covers 2.
                Do While S > 0 AndAlso Parts(S - 1).IsTerm : S -= 1 : Loop
                Do While E < Parts.Count - 1 AndAlso Parts(E + 1).IsTerm : E += 1 : Loop
                ' With no term on one side, the slash stays a drawn "/".
                If S < I AndAlso E > I Then
                    Dim F As Box = Fraction(Row(Parts.GetRange(S, I - S)), Row(Parts.GetRange(I + 1, E - I)))
                    ' The fraction replaces its parts and is itself a term. In "a/b/c" the next
                    ' slash takes it as numerator, giving (a/b)/c.
                    Parts.RemoveRange(S, E - S + 1) : Parts.Insert(S, F) : I = S
                End If
            End If
            I += 1
        Loop
        Return Row(Parts)
    End Function

    Private Function Row(ByVal Parts As List(Of Box)) As Box
        ' Every Row is a term, so a "[...]" group or a finished fraction can become a numerator.
        Dim B As New Box With {.IsTerm = True}
        For Each P As Box In Parts
            ' Each part starts where the previous one ended, aligned at Y 0. Up and Down keep the
            ' largest values seen.
            B.Add(P, B.W, 0)
            B.W += P.W : B.Up = Math.Max(B.Up, P.Up) : B.Down = Math.Max(B.Down, P.Down)
        Next
        Return B
    End Function

    Private Function Glyph(ByVal Ltrs As String) As Box
        'Latin-1までの文字は数式用フォント、かなや漢字、全角文字はメイリオで描く。
        Dim Ft As String = If(AscW(Ltrs) < &H100, MyF, TxtF)
        Dim B As New Box With {.W = Measure(Ltrs, Ft)}
        B.Cells.Add(New Cell With {.Ltrs = Ltrs, .Ft = Ft, .Colour = Colour})
        Return B
    End Function

    Private Function Measure(ByVal Ltrs As String, ByVal Ft As String) As Single
        ' GenericTypographic measures without extra padding, so the widths of neighbouring glyphs
        ' add up end to end.
        Return G.MeasureString(Ltrs, If(Ft = MyF, MyFont, TxtFont), New PointF(0, 0), StringFormat.GenericTypographic).Width
    End Function

    ''' <summary>
    ''' 横棒 MBar を Width いっぱいに並べる。
    ''' </summary>
    Private Function Bar(ByVal Width As Single, ByVal Y As Single) As Box
        Dim B As New Box With {.W = Width}
        Dim BW As Single = Measure(MBar, MyF)
        ' N copies cover Width, and the last one is pulled back to end at Width. For Width 25 and
        ' BW 10, N is 3, placed at X 0, 10 and 15. At least one copy is always drawn.
        Dim N As Integer = CInt(Math.Max(1, Math.Ceiling(Width / BW)))
        For K As Integer = 0 To N - 1
            B.Cells.Add(New Cell With {.Ltrs = MBar, .Ft = MyF, .Colour = Colour, .X = Math.Min(K * BW, Width - BW), .Y = Y})
        Next
        Return B
    End Function

    Private Function Fraction(ByVal Nm As Box, ByVal Dn As Box) As Box
        Dim F As New Box With {.IsTerm = True}
        ' Both parts are centred over a bar 4 wider than the wider part. For widths 20 and 10, the
        ' bar is 24, the numerator sits at X 2 and the denominator at X 7.
        F.W = Math.Max(Nm.W, Dn.W) + 4
        ' The numerator's lowest point sits FracShift (15) above the bar, and the denominator's
        ' top sits FracShift below it.
        F.Add(Nm, (F.W - Nm.W) / 2, -FracShift - Nm.Down)
        F.Add(Bar(F.W, 0), 0, 0)
        F.Add(Dn, (F.W - Dn.W) / 2, FracShift + Dn.Up)
        ' Heights add up, so nested fractions keep growing and push neighbouring lines apart in
        ' the constructor.
        F.Up = FracShift + Nm.Down + Nm.Up : F.Down = FracShift + Dn.Up + Dn.Down
        Return F
    End Function

    ''' <summary>
    ''' 「r」の後の数または[ ]を根号に入れ、上に横棒を引く。
    ''' </summary>
    Private Function Root() As Box
        Dim Radicand As Box
        ' The radicand is either a "[...]" group or the run of digits and dots right after "r". So
        ' "r12" takes 12, while "r2x" takes only 2.
        If Pos < Src.Length AndAlso Src.Substring(Pos, 1) = "[" Then
            Pos += 1 : Radicand = Sequence("]")
        Else
            Dim Num As New List(Of Box)
            Do While Pos < Src.Length AndAlso Src.Substring(Pos, 1) Like "[0-9.]"
                Num.Add(Glyph(Src.Substring(Pos, 1))) : Pos += 1
            Loop
            Radicand = Row(Num)
        End If
        Dim R As Box = Glyph(Rt)
        R.IsTerm = True
        Dim X As Single = R.W
        ' The bar spans only the radicand, starting right after the sign and sitting RootBar above
        ' the radicand's top.
        R.Add(Bar(Radicand.W, 0), X, -Radicand.Up - RootBar)
        R.Add(Radicand, X, 0)
        R.W += Radicand.W : R.Up = Radicand.Up + RootBar : R.Down = Radicand.Down
        Return R
    End Function

    ''' <summary>
    ''' ( ) で囲む。中に分数があって高いときは、括弧を BRU(上) BRB(つなぎ) BRM(中) BRL(下) で縦に組む。
    ''' </summary>
    Private Function Paren(ByVal Inner As Box) As Box
        Dim P As New Box With {.IsTerm = True, .Up = Inner.Up, .Down = Inner.Down}
        ' A flat inner part gets ordinary parenthesis glyphs. Only an inner part with height gets
        ' stacked pieces.
        If Inner.Up = 0 AndAlso Inner.Down = 0 Then
            Dim L As Box = Glyph("(") : Dim R As Box = Glyph(")")
            P.Add(L, 0, 0) : P.Add(Inner, L.W, 0) : P.Add(R, L.W + Inner.W, 0)
            P.W = L.W + Inner.W + R.W
            Return P
        End If
        Dim BW As Single = Measure(BRM, MyF)
        ' The same column is built at the left edge and to the right of the inner part. It runs
        ' BRU at the top, BRB every LFH down to BRM at 0, then BRB again down to BRL at the
        ' bottom.
        For Each X As Single In {0, BW + Inner.W}
            P.Add(Glyph(BRU), X, -Inner.Up)
            ' For a plain fraction with Up and Down of 15, neither loop runs, so each side is just
            ' BRU, BRM and BRL.
            For Y As Single = -Inner.Up + LFH To -LFH Step LFH
                P.Add(Glyph(BRB), X, Y)
            Next
            P.Add(Glyph(BRM), X, 0)
            For Y As Single = LFH To Inner.Down - LFH Step LFH
                P.Add(Glyph(BRB), X, Y)
            Next
            P.Add(Glyph(BRL), X, Inner.Down)
        Next
        P.Add(Inner, BW, 0)
        P.W = BW * 2 + Inner.W
        Return P
    End Function

End Class
