''' <summary>
''' Turns text into a Code 128 style string of 1s and 0s and draws it as bars. GenerateBINARY maps
''' each printable ASCII character to an 11-digit pattern and adds up a position-weighted checksum.
''' It lets GenerateCheckSum leave that checksum's pattern in the module field BINVAL, then wraps
''' data and checksum between fixed leading and trailing digit strings. Both drawing routines take
''' that string, one painting onto a PictureBox and one onto a PdfSharp XGraphics, and turn every
''' digit into a vertical line Spessore wide, black for "1" and white otherwise. GenerateCheckSum
''' must run before BINVAL is read, because that field is its only way of returning a result.
''' </summary>
Module BarCode128
    ''' <summary>
    ''' Checksum of the latest GenerateBINARY call, always 0 to 102 because it is taken Mod 103; it
    ''' is kept at module level, though only GenerateBINARY uses it in this module.
    ''' </summary>
    Dim CheckSumVal As Integer
    ''' <summary>
    ''' Carries the checksum pattern from GenerateCheckSum back to GenerateBINARY. It holds whatever
    ''' the most recent GenerateCheckSum call set, and every caller of the module shares it.
    ''' </summary>
    Dim BINVAL As String = ""
    Dim BINARYLength As Integer

    ''' <summary>
    ''' Builds the digit string for Input: one 11-digit pattern per accepted character in input
    ''' order, then the checksum pattern, between a 14-digit prefix and a 16-digit suffix. For "AB"
    ''' the result has 14 + 2*11 + 11 + 16 = 63 digits. The function's own name is the accumulator
    ''' and starts as Nothing, which &amp; treats as an empty string, so an empty Input still yields
    ''' prefix, checksum pattern and suffix.
    ''' </summary>
    Public Function GenerateBINARY(ByVal Input As String) As String
        Dim strChar As String = ""
        Dim intTypeChar As Integer = 0
        Dim intMultiChar As Integer = 0
        Dim intPosition As Integer = 0
        Dim intCheckSum As Integer = 0
        ' Each Char of Input is turned into a one-character String for the case tests. Each case
        ' appends the character's pattern and sets intTypeChar to its symbol value, which is its
        ' character code minus 32: space gives 0, "A" (65) gives 33 and "~" (126) gives 94.
        For Each strChar In Input
            Select Case strChar
                Case " "
                    GenerateBINARY &= "11011001100"
                    intTypeChar = 0
                Case "!"
                    GenerateBINARY &= "11001101100"
                    intTypeChar = 1
                Case """"
                    GenerateBINARY &= "11001100110"
                    intTypeChar = 2
                Case "#"
                    GenerateBINARY &= "10010011000"
                    intTypeChar = 3
                Case "$"
                    GenerateBINARY &= "10010001100"
                    intTypeChar = 4
                Case "%"
                    GenerateBINARY &= "10001001100"
                    intTypeChar = 5
                Case "&"
                    GenerateBINARY &= "10011001000"
                    intTypeChar = 6
                Case "'"
                    GenerateBINARY &= "10011000100"
                    intTypeChar = 7
                Case "("
                    GenerateBINARY &= "10001100100"
                    intTypeChar = 8
                Case ")"
                    GenerateBINARY &= "11001001000"
                    intTypeChar = 9
                Case "*"
                    GenerateBINARY &= "11001000100"
                    intTypeChar = 10
                Case "+"
                    GenerateBINARY &= "11000100100"
                    intTypeChar = 11
                Case ","
                    GenerateBINARY &= "10110011100"
                    intTypeChar = 12
                Case "-"
                    GenerateBINARY &= "10011011100"
                    intTypeChar = 13
                Case "."
                    GenerateBINARY &= "10011001110"
                    intTypeChar = 14
                Case "/"
                    GenerateBINARY &= "10111001100"
                    intTypeChar = 15
                Case "0"
                    GenerateBINARY &= "10011101100"
                    intTypeChar = 16
                Case "1"
                    GenerateBINARY &= "10011100110"
                    intTypeChar = 17
                Case "2"
                    GenerateBINARY &= "11001110010"
                    intTypeChar = 18
                Case "3"
                    GenerateBINARY &= "11001011100"
                    intTypeChar = 19
                Case "4"
                    GenerateBINARY &= "11001001110"
                    intTypeChar = 20
                Case "5"
                    GenerateBINARY &= "11011100100"
                    intTypeChar = 21
                Case "6"
                    GenerateBINARY &= "11001110100"
                    intTypeChar = 22
                Case "7"
                    GenerateBINARY &= "11101101110"
                    intTypeChar = 23
                Case "8"
                    GenerateBINARY &= "11101001100"
                    intTypeChar = 24
                Case "9"
                    GenerateBINARY &= "11100101100"
                    intTypeChar = 25
                Case ":"
                    GenerateBINARY &= "11100100110"
                    intTypeChar = 26
                Case ";"
                    GenerateBINARY &= "11101100100"
                    intTypeChar = 27
                Case "<"
                    GenerateBINARY &= "11100110100"
                    intTypeChar = 28
                Case "="
                    GenerateBINARY &= "11100110010"
                    intTypeChar = 29
                Case ">"
                    GenerateBINARY &= "11011011000"
                    intTypeChar = 30
                Case "?"
                    GenerateBINARY &= "11011000110"
                    intTypeChar = 31
                Case "@"
                    GenerateBINARY &= "11000110110"
                    intTypeChar = 32
                Case "A"
                    GenerateBINARY &= "10100011000"
                    intTypeChar = 33
                Case "B"
                    GenerateBINARY &= "10001011000"
                    intTypeChar = 34
                Case "C"
                    GenerateBINARY &= "10001000110"
                    intTypeChar = 35
                Case "D"
                    GenerateBINARY &= "10110001000"
                    intTypeChar = 36
                Case "E"
                    GenerateBINARY &= "10001101000"
                    intTypeChar = 37
                Case "F"
                    GenerateBINARY &= "10001100010"
                    intTypeChar = 38
                Case "G"
                    GenerateBINARY &= "11010001000"
                    intTypeChar = 39
                Case "H"
                    GenerateBINARY &= "11000101000"
                    intTypeChar = 40
                Case "I"
                    GenerateBINARY &= "11000100010"
                    intTypeChar = 41
                Case "J"
                    GenerateBINARY &= "10110111000"
                    intTypeChar = 42
                Case "K"
                    GenerateBINARY &= "10110001110"
                    intTypeChar = 43
                Case "L"
                    GenerateBINARY &= "10001101110"
                    intTypeChar = 44
                Case "M"
                    GenerateBINARY &= "10111011000"
                    intTypeChar = 45
                Case "N"
                    GenerateBINARY &= "10111000110"
                    intTypeChar = 46
                Case "O"
                    GenerateBINARY &= "10001110110"
                    intTypeChar = 47
                Case "P"
                    GenerateBINARY &= "11101110110"
                    intTypeChar = 48
                Case "Q"
                    GenerateBINARY &= "11010001110"
                    intTypeChar = 49
                Case "R"
                    GenerateBINARY &= "11000101110"
                    intTypeChar = 50
                Case "S"
                    GenerateBINARY &= "11011101000"
                    intTypeChar = 51
                Case "T"
                    GenerateBINARY &= "11011100010"
                    intTypeChar = 52
                Case "U"
                    GenerateBINARY &= "11011101110"
                    intTypeChar = 53
                Case "V"
                    GenerateBINARY &= "11101011000"
                    intTypeChar = 54
                Case "W"
                    GenerateBINARY &= "11101000110"
                    intTypeChar = 55
                Case "X"
                    GenerateBINARY &= "11100010110"
                    intTypeChar = 56
                Case "Y"
                    GenerateBINARY &= "11101101000"
                    intTypeChar = 57
                Case "Z"
                    GenerateBINARY &= "11101100010"
                    intTypeChar = 58
                Case "["
                    GenerateBINARY &= "11100011010"
                    intTypeChar = 59
                Case "\"
                    GenerateBINARY &= "11101111010"
                    intTypeChar = 60
                Case "]"
                    GenerateBINARY &= "11001000010"
                    intTypeChar = 61
                Case "^"
                    GenerateBINARY &= "11110001010"
                    intTypeChar = 62
                Case "_"
                    GenerateBINARY &= "10100110000"
                    intTypeChar = 63
                Case "`"
                    GenerateBINARY &= "10100001100"
                    intTypeChar = 64
                Case "a"
                    GenerateBINARY &= "10010110000"
                    intTypeChar = 65
                Case "b"
                    GenerateBINARY &= "10010000110"
                    intTypeChar = 66
                Case "c"
                    GenerateBINARY &= "10000101100"
                    intTypeChar = 67
                Case "d"
                    GenerateBINARY &= "10000100110"
                    intTypeChar = 68
                Case "e"
                    GenerateBINARY &= "10110010000"
                    intTypeChar = 69
                Case "f"
                    GenerateBINARY &= "10110000100"
                    intTypeChar = 70
                Case "g"
                    GenerateBINARY &= "10011010000"
                    intTypeChar = 71
                Case "h"
                    GenerateBINARY &= "10011000010"
                    intTypeChar = 72
                Case "i"
                    GenerateBINARY &= "10000110100"
                    intTypeChar = 73
                Case "j"
                    GenerateBINARY &= "10000110010"
                    intTypeChar = 74
                Case "k"
                    GenerateBINARY &= "11000010010"
                    intTypeChar = 75
                Case "l"
                    GenerateBINARY &= "11001010000"
                    intTypeChar = 76
                Case "m"
                    GenerateBINARY &= "11110111010"
                    intTypeChar = 77
                Case "n"
                    GenerateBINARY &= "11000010100"
                    intTypeChar = 78
                Case "o"
                    GenerateBINARY &= "10001111010"
                    intTypeChar = 79
                Case "p"
                    GenerateBINARY &= "10100111100"
                    intTypeChar = 80
                Case "q"
                    GenerateBINARY &= "10010111100"
                    intTypeChar = 81
                Case "r"
                    GenerateBINARY &= "10010011110"
                    intTypeChar = 82
                Case "s"
                    GenerateBINARY &= "10111100100"
                    intTypeChar = 83
                Case "t"
                    GenerateBINARY &= "10011110100"
                    intTypeChar = 84
                Case "u"
                    GenerateBINARY &= "10011110010"
                    intTypeChar = 85
                Case "v"
                    GenerateBINARY &= "11110100100"
                    intTypeChar = 86
                Case "w"
                    GenerateBINARY &= "11110010100"
                    intTypeChar = 87
                Case "x"
                    GenerateBINARY &= "11110010010"
                    intTypeChar = 88
                Case "y"
                    GenerateBINARY &= "11011011110"
                    intTypeChar = 89
                Case "z"
                    GenerateBINARY &= "11011110110"
                    intTypeChar = 90
                Case "{"
                    GenerateBINARY &= "11110110110"
                    intTypeChar = 91
                Case "|"
                    GenerateBINARY &= "10101111000"
                    intTypeChar = 92
                Case "}"
                    GenerateBINARY &= "10100011110"
                    intTypeChar = 93
                Case "~"
                    GenerateBINARY &= "10001011110"
                    intTypeChar = 94
                Case Else
                    ' No pattern: the character is left out of the bars and of the checksum.
                    Continue For
            End Select
            ' Positions count only accepted characters, starting at 1, so a skipped character does
            ' not shift the weights of the characters after it.
            intPosition += 1
            ' Each value is weighted by its position: for "AB" this adds 33*1 and then 34*2,
            ' giving 101.
            intMultiChar = intTypeChar * intPosition
            ' The sum is an Integer, so with overflow checking on it exceeds Integer.MaxValue and
            ' throws OverflowException after roughly 6,760 "~" characters.
            intCheckSum += intMultiChar
        Next
        intCheckSum += 104          'add the STARTB value = 104
        ' Mod 103 keeps the checksum between 0 and 102, which GenerateCheckSum covers. For "AB",
        ' (101 + 104) Mod 103 = 102; for an input with no accepted characters, 104 Mod 103 = 1.
        CheckSumVal = intCheckSum Mod 103
        ' Under implicit conversion BINVAL becomes "0" here. GenerateCheckSum replaces it for
        ' every value from 0 to 102, so this value never reaches the output from this method.
        BINVAL = 0
        ' This call must come before the concatenation below, which reads the pattern it leaves in
        ' BINVAL.
        GenerateCheckSum(CheckSumVal)
        ' The 14-digit prefix goes in front, so the first data pattern starts at digit 15. The
        ' checksum pattern and the 16-digit suffix follow the data on the next line.
        GenerateBINARY = "00011010010000" & GenerateBINARY
        GenerateBINARY = GenerateBINARY & BINVAL & "1100011101011000"
        BINARYLength = 0
        For Each strChar In GenerateBINARY
            strChar = strChar
            intPosition += 1
        Next
        Return GenerateBINARY

    End Function
    ''' <summary>
    ''' Sets BINVAL to the 11-digit pattern for a symbol value from 0 to 103. Values 0 to 94 get the
    ''' same patterns GenerateBINARY appends for space to "~", so checksum 33 gives the pattern of
    ''' "A". The labels are strings, which are converted to numbers for comparison with the Integer
    ''' Dig, so Case "10" matches 10. A value outside 0 to 103 matches no case and leaves BINVAL as
    ''' it was.
    ''' </summary>
    Public Sub GenerateCheckSum(ByVal Dig As Integer)
        Select Case Dig
            Case "0"
                BINVAL = "11011001100"
            Case "1"
                BINVAL = "11001101100"
            Case "2"
                BINVAL = "11001100110"
            Case "3"
                BINVAL = "10010011000"
            Case "4"
                BINVAL = "10010001100"
            Case "5"
                BINVAL = "10001001100"
            Case "6"
                BINVAL = "10011001000"
            Case "7"
                BINVAL = "10011000100"
            Case "8"
                BINVAL = "10001100100"
            Case "9"
                BINVAL = "11001001000"
            Case "10"
                BINVAL = "11001000100"
            Case "11"
                BINVAL = "11000100100"
            Case "12"
                BINVAL = "10110011100"
            Case "13"
                BINVAL = "10011011100"
            Case "14"
                BINVAL = "10011001110"
            Case "15"
                BINVAL = "10111001100"
            Case "16"
                BINVAL = "10011101100"
            Case "17"
                BINVAL = "10011100110"
            Case "18"
                BINVAL = "11001110010"
            Case "19"
                BINVAL = "11001011100"
            Case "20"
                BINVAL = "11001001110"
            Case "21"
                BINVAL = "11011100100"
            Case "22"
                BINVAL = "11001110100"
            Case "23"
                BINVAL = "11101101110"
            Case "24"
                BINVAL = "11101001100"
            Case "25"
                BINVAL = "11100101100"
            Case "26"
                BINVAL = "11100100110"
            Case "27"
                BINVAL = "11101100100"
            Case "28"
                BINVAL = "11100110100"
            Case "29"
                BINVAL = "11100110010"
            Case "30"
                BINVAL = "11011011000"
            Case "31"
                BINVAL = "11011000110"
            Case "32"
                BINVAL = "11000110110"
            Case "33"
                BINVAL = "10100011000"
            Case "34"
                BINVAL = "10001011000"
            Case "35"
                BINVAL = "10001000110"
            Case "36"
                BINVAL = "10110001000"
            Case "37"
                BINVAL = "10001101000"
            Case "38"
                BINVAL = "10001100010"
            Case "39"
                BINVAL = "11010001000"
            Case "40"
                BINVAL = "11000101000"
            Case "41"
                BINVAL = "11000100010"
            Case "42"
                BINVAL = "10110111000"
            Case "43"
                BINVAL = "10110001110"
            Case "44"
                BINVAL = "10001101110"
            Case "45"
                BINVAL = "10111011000"
            Case "46"
                BINVAL = "10111000110"
            Case "47"
                BINVAL = "10001110110"
            Case "48"
                BINVAL = "11101110110"
            Case "49"
                BINVAL = "11010001110"
            Case "50"
                BINVAL = "11000101110"
            Case "51"
                BINVAL = "11011101000"
            Case "52"
                BINVAL = "11011100010"
            Case "53"
                BINVAL = "11011101110"
            Case "54"
                BINVAL = "11101011000"
            Case "55"
                BINVAL = "11101000110"
            Case "56"
                BINVAL = "11100010110"
            Case "57"
                BINVAL = "11101101000"
            Case "58"
                BINVAL = "11101100010"
            Case "59"
                BINVAL = "11100011010"
            Case "60"
                BINVAL = "11101111010"
            Case "61"
                BINVAL = "11001000010"
            Case "62"
                BINVAL = "11110001010"
            Case "63"
                BINVAL = "10100110000"
            Case "64"
                BINVAL = "10100001100"
            Case "65"
                BINVAL = "10010110000"
            Case "66"
                BINVAL = "10010000110"
            Case "67"
                BINVAL = "10000101100"
            Case "68"
                BINVAL = "10000100110"
            Case "69"
                BINVAL = "10110010000"
            Case "70"
                BINVAL = "10110000100"
            Case "71"
                BINVAL = "10011010000"
            Case "72"
                BINVAL = "10011000010"
            Case "73"
                BINVAL = "10000110100"
            Case "74"
                BINVAL = "10000110010"
            Case "75"
                BINVAL = "11000010010"
            Case "76"
                BINVAL = "11001010000"
            Case "77"
                BINVAL = "11110111010"
            Case "78"
                BINVAL = "11000010100"
            Case "79"
                BINVAL = "10001111010"
            Case "80"
                BINVAL = "10100111100"
            Case "81"
                BINVAL = "10010111100"
            Case "82"
                BINVAL = "10010011110"
            Case "83"
                BINVAL = "10111100100"
            Case "84"
                BINVAL = "10011110100"
            Case "85"
                BINVAL = "10011110010"
            Case "86"
                BINVAL = "11110100100"
            Case "87"
                BINVAL = "11110010100"
            Case "88"
                BINVAL = "11110010010"
            Case "89"
                BINVAL = "11011011110"
            Case "90"
                BINVAL = "11011110110"
            Case "91"
                BINVAL = "11110110110"
            Case "92"
                BINVAL = "10101111000"
            Case "93"
                BINVAL = "10100011110"
            Case "94"
                BINVAL = "10001011110"
            Case "95"
                BINVAL = "10111101000"
            Case "96"
                BINVAL = "10111100010"
            Case "97"
                BINVAL = "11110101000"
            Case "98"
                BINVAL = "11110100010"
            Case "99"
                BINVAL = "10111011110"
            Case "100"
                BINVAL = "10111101110"
            Case "101"
                BINVAL = "11101011110"
            Case "102"
                BINVAL = "11110101110"
            Case "103"
                BINVAL = "11010000100"
        End Select
    End Sub

    ''' <summary>
    ''' Paints a digit string from GenerateBINARY onto picBarcode. Digit i, counting from 1, becomes
    ''' a line centred at x = i*Spessore, running from y = 1 to y = 100. With 63 digits and Spessore
    ''' 2 the lines sit at x = 2, 4, ..., 126, so the control must be about 127 pixels wide to show
    ''' all of them.
    ''' </summary>
    Public Sub GenerateBarcodeX(ByVal Input As String, ByVal picBarcode As PictureBox, ByVal Spessore As Integer)
        Dim Lunghezza As Integer = 0
        Dim rect As Rectangle
        Dim bm As Bitmap
        Dim X As Integer
        Dim Y As Integer
        Dim PenNere As Pen
        Dim PenBianche As Pen
        For Each Character As String In Input
            Lunghezza += Spessore
        Next
        rect = New Rectangle(1, 1, Lunghezza, 100)
        bm = New Bitmap(Lunghezza, Convert.ToInt32(100 * 1))
        X = 0
        Y = 0

        PenNere = New System.Drawing.Pen(Color.Black)
        PenBianche = New System.Drawing.Pen(Color.White)
        ' A pen as wide as the step between lines makes neighbouring lines meet edge to edge, so a
        ' run of equal digits forms one solid bar or gap.
        PenNere.Width = Spessore
        PenBianche.Width = Spessore
        ' Every line ends at y = 100 and starts at y = 1.
        Y += 100
        ' One Graphics for all the modules, released after the last one.
        Dim Grafica As Graphics = picBarcode.CreateGraphics
        ' The lines go onto the control's surface and not into its Image property, so they last
        ' only until the control next repaints.
        For Each Character As String In Input
            ' X advances before drawing, so the first line is centred at Spessore rather than 0
            ' and its left half still lands on the control.
            X += Spessore
            ' Character is a String compared with the number 1, so it is converted to a number.
            ' "1" draws black, "0" draws white, and a non-numeric character raises
            ' InvalidCastException.
            If Character = 1 Then
                Grafica.DrawLine(PenNere, X, 1, X, Y)
            Else
                ' Gaps are painted white as well, so they cover anything already drawn on the
                ' control under the barcode.
                Grafica.DrawLine(PenBianche, X, 1, X, Y)
            End If
        Next
        Grafica.Dispose()
        bm.Dispose()
        PenNere.Dispose()
        PenBianche.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the same digit string onto a PdfSharp XGraphics at (X, Y), in the page's units rather
    ''' than pixels. Digit i becomes a line at X + i*Spessore running from Y to Y + H. For X = 10
    ''' and Spessore 1, a 63-digit string puts lines at 11 through 73.
    ''' </summary>
    Public Sub GenerateBarcodeToPrinter(ByVal Input As String, ByVal Spessore As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal gfx As PdfSharp.Drawing.XGraphics, ByVal H As Integer)
        Dim Lunghezza As Integer = 0

        For Each Character As String In Input
            Lunghezza += Spessore
        Next

        Dim XX As Integer = X

        ' These System.Drawing pens only supply colour and width. Each line gets its own PdfSharp
        ' XPen, built from them through ToArgb.
        Dim PenNere As New Pen(Color.Black)
        Dim PenBianche As New Pen(Color.White)
        PenNere.Width = Spessore
        PenBianche.Width = Spessore

        For Each Character As String In Input
            XX += Spessore
            ' This uses the same numeric conversion as GenerateBarcodeX: "1" gives a black line,
            ' any other numeric digit a white one, and a non-numeric character raises
            ' InvalidCastException.
            If Character = 1 Then
                gfx.DrawLine(New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(PenNere.Color.ToArgb()), PenNere.Width), XX, Y, XX, Y + H)
            Else
                gfx.DrawLine(New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(PenBianche.Color.ToArgb()), PenBianche.Width), XX, Y, XX, Y + H)
            End If
        Next
        PenNere.Dispose()
        PenBianche.Dispose()
    End Sub

End Module
