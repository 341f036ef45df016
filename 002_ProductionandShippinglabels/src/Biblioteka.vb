Imports System.Drawing.Drawing2D

''' <summary>
''' Barcode drawing for the label designer: Code 128 (automatic code sets, or set A, B or C alone)
''' and Code 39, drawn as a picture with the human-readable text under the bars.
''' </summary>
Namespace Biblioteka

    Public Enum bc_Tip
        CODE128
        CODE128A
        CODE128B
        CODE128C
        CODE39
    End Enum

    Public Enum AlignmentPositions
        bcBOTTOM
    End Enum

    Public Class Barcode
        Public Property UPC_ As String = ""
        Public Property Alignment As AlignmentPositions = AlignmentPositions.bcBOTTOM
        Public Property HumanReadable As Boolean = True
        ''' <summary>Text printed under the bars in place of the encoded text.</summary>
        Public Property ZamijenaZaText As String
        ''' <summary>Turn and mirror applied to the finished picture.</summary>
        Public Property FlipirajSve As RotateFlipType = RotateFlipType.RotateNoneFlipNone

        ' Bar and space widths in modules of the Code 128 symbols 0 to 105 and the stop.
        Private Shared ReadOnly Code128Widths() As String = Split(
            "212222 222122 222221 121223 121322 131222 122213 122312 132212 221213 221312 231212 112232 122132 122231 113222 " &
            "123122 123221 223211 221132 221231 213212 223112 312131 311222 321122 321221 312212 322112 322211 212123 212321 " &
            "232121 111323 131123 131321 112313 132113 132311 211313 231113 231311 112133 112331 132131 113123 113321 133121 " &
            "313121 211331 231131 213113 213311 213131 311123 311321 331121 312113 312311 332111 314111 221411 431111 111224 " &
            "111422 121124 121421 141122 141221 112214 112412 122114 122411 142112 142211 241211 221114 413111 241112 134111 " &
            "111242 121142 121241 114212 124112 124211 411212 421112 421211 212141 214121 412121 111143 111341 131141 114113 " &
            "114311 411113 411311 113141 114131 311141 411131 211412 211214 211232 2331112", " ")

        ' Code 39: the characters and, for each, which of its nine bars and spaces are wide.
        Private Const Code39Chars As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ-. $/+%*"
        Private Shared ReadOnly Code39Wide() As String = Split(
            "000110100 100100001 001100001 101100000 000110001 100110000 001110000 000100101 100100100 001100100 " &
            "100001001 001001001 101001000 000011001 100011000 001011000 000001101 100001100 001001100 000011100 " &
            "100000011 001000011 101000010 000010011 100010010 001010010 000000111 100000110 001000110 000010110 " &
            "110000001 011000001 111000000 010010001 110010000 011010000 010000101 110000100 011000100 010101000 " &
            "010100010 010001010 000101010 010010100", " ")

        ' The quiet zones on both sides of a symbol, ten modules each.
        Private Const QuietModules As Integer = 20
        Private Const StartA As Integer = 103, StartB As Integer = 104, StartC As Integer = 105, StopSymbol As Integer = 106
        Private Const CodeA As Integer = 101, CodeB As Integer = 100, CodeC As Integer = 99

        Public Function Encode(ByVal type As bc_Tip, ByVal text As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal width As Integer, ByVal height As Integer) As Image
            Dim widths As String
            If type = bc_Tip.CODE39 Then
                widths = Code39Pattern(text, "3"c)
                ' The standard allows wide elements of 2 to 3 narrow ones: 2 where 3 do not fit.
                If ModuleCount(widths) + QuietModules > width Then widths = Code39Pattern(text, "2"c)
            Else
                widths = Code128Pattern(Code128Symbols(type, text))
            End If
            Dim modules As Integer = ModuleCount(widths)
            If modules + QuietModules > width Then Throw New ArgumentException("The barcode does not fit in " & width & " pixels: make it wider or the text shorter.")

            Dim img As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(img), bars As New SolidBrush(foreColor)
                g.Clear(backColor)
                g.SmoothingMode = SmoothingMode.AntiAlias
                Dim caption As String = If(ZamijenaZaText, text)
                Dim barHeight As Single = height
                If HumanReadable Then
                    Using f As New Font(FontFamily.GenericSansSerif, Math.Max(6.0F, height / 6.0F), FontStyle.Regular, GraphicsUnit.Pixel)
                        barHeight = height - f.GetHeight(g)
                        Dim under As New StringFormat With {.Alignment = StringAlignment.Center}
                        g.DrawString(caption, f, bars, New RectangleF(0, barHeight, width, height - barHeight), under)
                    End Using
                End If
                ' Whole-pixel modules keep every bar and space sharp; the symbol is centred with a
                ' quiet zone of at least ten modules on each side, as the standards ask of a reader.
                Dim moduleWidth As Integer = Math.Max(1, width \ (modules + QuietModules))
                Dim position As Integer = (width - modules * moduleWidth) \ 2
                For i As Integer = 0 To widths.Length - 1
                    Dim w As Integer = Val(widths(i)) * moduleWidth
                    If i Mod 2 = 0 Then g.FillRectangle(bars, position, 0, w, barHeight)
                    position += w
                Next
            End Using
            ' Turned on a copy: libgdiplus leaves a bitmap that a Graphics has drawn on unchanged by
            ' a mirror without a turn.
            Dim turned As Image = img.Clone()
            turned.RotateFlip(FlipirajSve)
            Return turned
        End Function

        ''' <summary>
        ''' Code 39: start and stop * around the text, a narrow space between characters and wide
        ''' elements the given number of modules wide.
        ''' </summary>
        Private Function Code39Pattern(ByVal text As String, ByVal wideWidth As Char) As String
            For Each ch As Char In text
                If ch = "*"c OrElse Code39Chars.IndexOf(ch) < 0 Then Throw New ArgumentException("Code 39 cannot encode '" & ch & "'.")
            Next
            Dim widths As New Text.StringBuilder
            For Each ch As Char In "*" & text & "*"
                For Each wide As Char In Code39Wide(Code39Chars.IndexOf(ch))
                    widths.Append(If(wide = "1"c, wideWidth, "1"))
                Next
                widths.Append("1")
            Next
            Return widths.ToString(0, widths.Length - 1)
        End Function

        Private Shared Function ModuleCount(ByVal widths As String) As Integer
            Dim modules As Integer = 0
            For Each w As Char In widths
                modules += Val(w)
            Next
            Return modules
        End Function

        Private Function Code128Pattern(ByVal symbols As List(Of Integer)) As String
            Dim check As Integer = symbols(0)
            For i As Integer = 1 To symbols.Count - 1
                check += i * symbols(i)
            Next
            symbols.Add(check Mod 103)
            symbols.Add(StopSymbol)
            Return String.Concat(symbols.Select(Function(s) Code128Widths(s)))
        End Function

        Private Shared Function InSetA(ByVal ch As Char) As Boolean
            Return AscW(ch) < 96
        End Function

        Private Shared Function InSetB(ByVal ch As Char) As Boolean
            Return AscW(ch) >= 32 AndAlso AscW(ch) < 128
        End Function

        Private Shared Function DigitRun(ByVal text As String, ByVal start As Integer) As Integer
            Dim n As Integer = 0
            While start + n < text.Length AndAlso Char.IsDigit(text(start + n)) AndAlso AscW(text(start + n)) < 128
                n += 1
            End While
            Return n
        End Function

        ''' <summary>
        ''' The symbol values from the start symbol to the last character. CODE128 uses set C for
        ''' runs of four or more digits (the whole text, when it is an even run of digits) and
        ''' otherwise set B, or A for control characters; CODE128A, B and C use their set alone.
        ''' </summary>
        Private Function Code128Symbols(ByVal type As bc_Tip, ByVal text As String) As List(Of Integer)
            If text = "" Then Throw New ArgumentException("Nothing to encode.")
            Dim symbols As New List(Of Integer)
            Dim current As Char
            Select Case type
                Case bc_Tip.CODE128A : current = "A"c
                Case bc_Tip.CODE128B : current = "B"c
                Case bc_Tip.CODE128C : current = "C"c
                Case Else
                    Dim run As Integer = DigitRun(text, 0)
                    If run >= 4 OrElse (run = text.Length AndAlso run Mod 2 = 0) Then
                        current = "C"c
                    ElseIf InSetA(text(0)) AndAlso Not InSetB(text(0)) Then
                        current = "A"c
                    Else
                        current = "B"c
                    End If
            End Select
            symbols.Add(If(current = "A"c, StartA, If(current = "B"c, StartB, StartC)))

            Dim i As Integer = 0
            While i < text.Length
                If type = bc_Tip.CODE128 Then
                    Dim run As Integer = DigitRun(text, i)
                    If current <> "C"c AndAlso run >= 4 AndAlso run Mod 2 = 0 Then
                        symbols.Add(CodeC) : current = "C"c
                    ElseIf current = "C"c AndAlso run < 2 Then
                        Dim toA As Boolean = InSetA(text(i)) AndAlso Not InSetB(text(i))
                        symbols.Add(If(toA, CodeA, CodeB)) : current = If(toA, "A"c, "B"c)
                    ElseIf current = "A"c AndAlso Not InSetA(text(i)) AndAlso InSetB(text(i)) Then
                        symbols.Add(CodeB) : current = "B"c
                    ElseIf current = "B"c AndAlso Not InSetB(text(i)) AndAlso InSetA(text(i)) Then
                        symbols.Add(CodeA) : current = "A"c
                    End If
                End If
                Dim ch As Char = text(i)
                Select Case current
                    Case "C"c
                        If DigitRun(text, i) < 2 Then Throw New ArgumentException("Code 128 set C encodes pairs of digits only.")
                        symbols.Add(CInt(text.Substring(i, 2)))
                        i += 2
                        Continue While
                    Case "A"c
                        If Not InSetA(ch) Then Throw New ArgumentException("Code 128 set A cannot encode '" & ch & "'.")
                        symbols.Add(If(AscW(ch) < 32, AscW(ch) + 64, AscW(ch) - 32))
                    Case Else
                        If Not InSetB(ch) Then Throw New ArgumentException("Code 128 set B cannot encode '" & ch & "'.")
                        symbols.Add(AscW(ch) - 32)
                End Select
                i += 1
            End While
            Return symbols
        End Function
    End Class
End Namespace
