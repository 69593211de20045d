Imports System.Math
Imports System.Runtime.InteropServices
Imports ADODB
''' <summary>
''' Text boxes use a comma-separated Tag as their field description: item 0 is the field type, 1 the
''' length, 2 the decimal places, 3 the alignment (S, D or C) and 5 a Boolean mandatory flag. GotF,
''' KeyP, LostF, AllineaCampi and controlloCampiObbligatori all read these positions, so a Tag with
''' fewer items makes Split index past its end.
''' </summary>
Module Text
    ''' <summary>
    ''' Caret width in pixels, shared by every field: 1 while Insert mode is on and 5 in overwrite
    ''' mode, so the wide caret marks the character that will be replaced.
    ''' </summary>
    Public LCaret As Integer
    Public Declare Function CreateCaret Lib "user32" (ByVal hWnd As Integer, ByVal hBitmap As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer) As Long
    Public Declare Function ShowCaret Lib "user32" (ByVal hWnd As Integer) As Long
    Public Declare Function HideCaret Lib "user32" (ByVal hWnd As Integer) As Long

    ''' <summary>
    ''' GetKeyState sets its low bit while the key is toggled on and its high bit while it is held
    ''' down, and the callers convert the Short to Boolean, so any nonzero value counts as Insert
    ''' mode.
    ''' </summary>
    Declare Function GetKeyState Lib "user32" (ByVal ByValnVirtKey As Integer) As Short


    ' Declares the Keybd_event function from USER32.DLL.
    Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)

    ' Declares the SendKeys constants for the virtual keys.
    Const VK_CANCEL As Short = &H1S
    Const VK_BACK As Short = &H8S
    Const VK_TAB As Short = &H9S
    Const VK_RETURN As Short = &HDS
    Const VK_SHIFT As Short = &H10S
    Const VK_INSERT As Short = &H2DS

    ' Sends the <TAB> key to the keyboard buffer.
    Public Sub SendTab()

        ' KeyP calls this on Enter, so Enter moves focus to the next control as Tab would.
        keybd_event(VK_TAB, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Called on key-up so that the caret shape and the INS/OWR text in status panel 2 follow the
    ''' Insert toggle; the old caret is hidden and a new one of width LCaret and height 15 is
    ''' created on the box's handle.
    ''' </summary>
    Public Sub KeyU(ByVal T As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyEventArgs, Optional ByVal statusbar1 As System.Windows.Forms.StatusBar = Nothing)
        Dim R As Boolean
        Dim C As Integer
        R = GetKeyState(VK_INSERT)
        If R = True Then
            LCaret = 1
        Else
            LCaret = 5
        End If
        If Not statusbar1 Is Nothing Then
            If R = True Then
                statusbar1.Panels.Item(2).Text = "INS"
            Else
                statusbar1.Panels.Item(2).Text = "OWR"
            End If
        End If
        HideCaret(T.Handle.ToInt64)
        C = 15
        ' Defines the dimensions of the caret.
        CreateCaret(T.Handle.ToInt64, 0, LCaret, C)
        ShowCaret(T.Handle.ToInt64)
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' On entry the whole text is selected, the caret is set for the current Insert mode, and the
    ''' casing and maximum length come from the Tag.
    ''' </summary>
    Public Sub GotF(ByVal T As System.Windows.Forms.TextBox, Optional ByVal statusbar1 As System.Windows.Forms.StatusBar = Nothing)
        Dim R As Boolean
        Dim C As Integer
        Dim Tag As String
        R = GetKeyState(VK_INSERT)
        T.SelectionStart = 0
        ' 1000 is used as a length large enough to cover the field's text.
        T.SelectionLength = 1000
        Application.DoEvents()
        If R = True Then LCaret = 1 Else LCaret = 5
        If Not statusbar1 Is Nothing Then
            If R = True Then
                statusbar1.Panels.Item(2).Text = "INS"
            Else
                statusbar1.Panels.Item(2).Text = "OWR"
            End If
        End If
        C = 15
        ' Defines the dimensions of the caret.
        CreateCaret(T.Handle.ToInt64, 0, LCaret, C)
        ShowCaret(T.Handle.ToInt64)
        Tag = T.Tag
        Dim Valo = Tag.Split(",")
        ' Date (2) and type 3 fields force upper case while typing.
        If Valo(0) = "3" Or Valo(0) = "2" Then T.CharacterCasing = Windows.Forms.CharacterCasing.Upper

        If Valo(1) <> "0" Then
            ' The maximum length is the digit count plus the decimals, plus one place for the
            ' separator on numeric types 0 and 10 with decimals. For example, a Tag starting
            ' "0,7,2" gives 7+2+1 = 10; a length of "0" leaves MaxLength unchanged.
            T.MaxLength = Val(Valo(1)) + Val(Valo(2))
            If (Valo(0) = "0" Or Valo(0) = "10") And Val(Valo(2)) <> 0 Then T.MaxLength = T.MaxLength + 1
        End If
        T.SelectionStart = 0


    End Sub
    ''' <summary>
    ''' Applies the alignment letter in Tag item 3 (S left, D right, C centre) and empties the box;
    ''' any other letter keeps the current alignment.
    ''' </summary>
    Public Sub AllineaCampi(ByVal T As System.Windows.Forms.TextBox)
        Dim Tag As String
        Tag = T.Tag
        Dim Valo = Tag.Split(",")
        Select Case Valo(3)
            Case "S"
                T.TextAlign = Windows.Forms.HorizontalAlignment.Left
            Case "D"
                T.TextAlign = Windows.Forms.HorizontalAlignment.Right
            Case "C"
                T.TextAlign = Windows.Forms.HorizontalAlignment.Center

        End Select
        T.Text = ""

    End Sub
    ''' <summary>
    ''' KeyPress filter: Enter becomes Tab, overwrite mode selects the next character, and numeric
    ''' fields accept only digits, one decimal separator, a leading minus and backspace, limited to
    ''' the decimal places in the Tag.
    ''' </summary>
    Public Sub KeyP(ByVal T As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tasto As Int32, Tag As String, Tipo As Byte, NDec As Byte
        Dim Valo As Object
        Tasto = Asc(e.KeyChar)
        Tag = T.Tag
        Valo = Tag.Split(",")
        Tipo = Val(Valo(0))
        NDec = Val(Valo(2))


        If Tasto = Keys.Enter Then
            e.Handled = True
            SendTab()
            Exit Sub
        End If
        ' In overwrite mode the next character is selected first, so the typed character replaces
        ' it.
        If Not GetKeyState(VK_INSERT) Then
            OverS(T, Tasto)
        End If
        Select Case Tipo
            Case 2, 3, 4
                ' Text types are upper-cased here and skip the numeric checks. The key being
                ' pressed is not yet in the text when this runs.
                T.Text = UCase(T.Text)
                Exit Sub
            Case 0, 10
                ' Keys.Delete has the value 46, the code of '.', so a typed period is checked by
                ' the comma case below; e.KeyChar is unchanged, so the period itself is still what
                ' gets inserted.
                If Tasto = Keys.Delete Then Tasto = 44

                Select Case Chr(Tasto)
                    Case "," ' virgola 
                        Dim Pos As Byte
                        Dim Punto As Byte
                        Pos = InStr(T.Text, Chr(Tasto))
                        Punto = InStr(T.Text, ".")
                        If NDec = 0 Then
                            e.Handled = True
                            Exit Select
                        End If


                        ' With the whole text selected the box is replaced by "0" and the caret
                        ' set after it; e.Handled stays False, so the separator is inserted next
                        ' and the field reads "0,".
                        If T.SelectionStart = 0 And T.SelectionLength = Len(T.Text) Then
                            Pos = 0
                            T.Text = "0"
                            T.SelectionStart = 1

                            Exit Sub

                        End If
                        ' Pos and Punto are InStr positions, so the Or is nonzero when either
                        ' separator is already present, and a second one is refused.
                        If Pos Or Punto Then e.Handled = True

                        If Len(T.Text) = 0 Then
                            T.Text = "0"
                            T.SelectionStart = 1
                        End If

                        Pos = Len(T.Text)
                        ' A separator at the very start with no selection is refused, so it always
                        ' follows at least one digit.
                        If T.SelectionStart = 0 And T.SelectionLength = 0 Then e.Handled = True
                    Case "." ' punto 
                        Dim Pos As Integer
                        Dim Punto As Integer
                        Pos = InStr(T.Text, Chr(Tasto))
                        Punto = InStr(T.Text, ",")
                        If NDec = 0 Then
                            e.Handled = True
                            Exit Select
                        End If


                        If T.SelectionStart = 0 And T.SelectionLength = Len(T.Text) Then
                            Pos = 0
                            T.Text = "0"
                            T.SelectionStart = 1

                            Exit Sub

                        End If
                        If Pos Or Punto Then e.Handled = True

                        If Len(T.Text) = 0 Then
                            T.Text = "0"
                            T.SelectionStart = 1
                        End If

                        Pos = Len(T.Text)
                        ' A point is refused when it would leave more than NDec characters after
                        ' it: with "1234" and NDec 2, a caret at 1 is before 4-2 = 2.
                        If T.SelectionStart < Pos - NDec Then e.Handled = True
                        If T.SelectionStart = 0 And T.SelectionLength = 0 Then e.Handled = True
                    Case "-" ' trattino 
                        Dim Pos As Integer
                        Pos = InStr(T.Text, Chr(Tasto))
                        If T.SelectionStart = 0 And T.SelectionLength = Len(T.Text) Then
                            Pos = 0
                        End If
                        If Pos Then e.Handled = True
                        ' A minus is accepted only at position 0 and only once, unless the whole
                        ' text is selected and will be replaced.
                        If T.SelectionStart Then e.Handled = True

                    Case Else '0123456789 e cancellazione 

                End Select

            Case Else
                Exit Sub

        End Select
        ' The decimal limit applies to any key except backspace: with "12,34" and NDec 2, Pos is 3
        ' and 5-3+1 = 3 > 2, so typing after the comma is refused; with "12,3" it is 2 and one
        ' more digit fits.
        If Tasto <> Keys.Back Then ' cancellazione
            If NDec <> 0 Then
                Dim T1 As Integer, Pos As Integer
                Pos = InStr(T.Text, ",")
                If Pos Then
                    'controllo se supera lunghezza 
                    T1 = Len(T.Text)
                    If T1 - Pos + 1 > NDec And T.SelectionStart > Pos - 1 Then e.Handled = True
                End If
                Pos = InStr(T.Text, ".")
                If Pos Then
                    'controllo se supera lunghezza 
                    T1 = Len(T.Text)
                    If T1 - Pos + 1 > NDec And T.SelectionStart > Pos - 1 Then e.Handled = True
                End If
            End If
        End If
        ' These exits leave any e.Handled = True set above in place. Accepted codes are 0, comma,
        ' minus, backspace, period and the digits 48 to 57; any other key beeps three times and is
        ' suppressed.
        If Tasto = 0 Or Tasto = 44 Or Tasto = 45 Or Tasto = 8 Or Tasto = 46 Then Exit Sub
        If Tasto > 47 And Tasto < 58 Then Exit Sub ' numeri 

        Beep()
        Beep()
        Beep()
        e.Handled = True
    End Sub
    ''' <summary>
    ''' In overwrite mode, and when the key is not backspace, a selection of at most one character
    ''' becomes a selection of the next character. A carriage return selects two characters so that
    ''' the CR LF pair is replaced as one line break. Past the end Mid returns "", and a length of 1
    ''' is still set.
    ''' </summary>
    Public Sub OverS(ByVal c As TextBox, ByVal KeyAscii As Integer)
        Dim R As Boolean
        R = GetKeyState(VK_INSERT)

        If R = False And KeyAscii <> Keys.Back Then
            If c.SelectionLength <= 1 Then 'Move one character to right selecting next char.
                Dim Carattere As String
                Carattere = Mid(c.Text, c.SelectionStart + 1, 1)
                If Carattere = vbCr Then c.SelectionLength = 2 Else c.SelectionLength = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts slashes after the 2nd and 4th characters, so "15032024" becomes "15/03/2024" before
    ''' IsDate checks it against the current culture. Text that fails the check, such as input that
    ''' already has slashes, is returned unchanged.
    ''' </summary>
    Public Function CtrlData(ByRef Dta As String) As String
        Dim D As String, D1 As Date

        D = Mid(Dta, 1, 2) & "/" & Mid(Dta, 3, 2) & "/" & Mid(Dta, 5)
        If IsDate(D) Then
            D1 = CDate(D)
            CtrlData = Format(D1, "dd/MM/yyyy")
        Else
            CtrlData = Dta
        End If


    End Function

    ''' <summary>
    ''' Unlike CtrlData, text whose third character is already "/" or "-" is parsed as typed. An
    ''' invalid date shows a warning, returns focus to the box and returns "", and a blank box also
    ''' returns "".
    ''' </summary>
    Public Function CtrlDataTxt(ByRef Dta As System.Windows.Forms.TextBox) As String
        Dim D1 As Date
        Dim D As String
        CtrlDataTxt = ""
        D = ""
        If Trim(Dta.Text) <> "" Then
            If Len(Dta.Text) > 2 AndAlso (Dta.Text(2) <> "/" And Dta.Text(2) <> "-") Then
                D = Mid(Dta.Text, 1, 2) & "/" & Mid(Dta.Text, 3, 2) & "/" & Mid(Dta.Text, 5)
            Else
                D = Dta.Text
            End If

            If IsDate(D) Then
                D1 = CDate(D)
                CtrlDataTxt = Format(D1, "dd/MM/yyyy")
            Else
                MsgBox("Attenzione, data non valida", MsgBoxStyle.Exclamation, "Attenzione!")
                Dta.Focus()
            End If
        End If
    End Function
    ''' <summary>
    ''' Only 4-character input is parsed: "0930" becomes "09:30", and an invalid 4-character value
    ''' gives "". Input of any other length is returned unchanged.
    ''' </summary>
    Public Function CtrlOra(ByVal Ora As String) As String
        Dim D1 As Date, D As String
        CtrlOra = ""
        If Len(Ora) = 4 Then
            D = Mid(Ora, 1, 2) & ":" & Mid(Ora, 3, 2)
            If IsDate(D) Then
                D1 = CDate(D)
                CtrlOra = Format(D1, "HH:mm")
            End If
        Else
            CtrlOra = Ora
        End If
    End Function

    ''' <summary>
    ''' Normalises the text on focus loss by field type and clears status panel 2.
    ''' </summary>
    Public Sub LostF(ByRef T As TextBox, ByRef Tipo As Integer, Optional ByVal statusbar1 As StatusBar = Nothing, Optional ByVal NDec As Integer = 0)
        Dim Indice As Integer
        Dim S As String
        Dim S1 As String
        Dim D As Double
        Dim F As String
        S1 = ""
        S = T.Text
        ' For type 0 each period becomes a comma before the number is parsed, so both keys typed
        ' as the separator end up the same.
        If Tipo = 0 Then
            For Indice = 0 To S.Length - 1
                If S.Chars(Indice) = "." Then
                    S1 = S1 & ","
                Else
                    S1 = S1 & S.Chars(Indice)
                End If
            Next
            T.Text = S1
        End If
        Select Case Tipo
            Case 0
                ' A lone minus sign is no number yet, and counts as empty.
                If T.Text = "" Or T.Text = "-" Then T.Text = "0"
                If NDec <> 0 Then
                    ' CDbl and Format follow the current culture. With NDec 2 the format is
                    ' "0.00", so "12,5" becomes "12,50" where the comma is the decimal separator.
                    D = Math.Round(CDbl(T.Text), NDec)
                    S = ""
                    For Indice = 0 To NDec - 1
                        S = S & "0"
                    Next
                    F = "0." & S
                    T.Text = Format(D, F)
                End If

            Case 2
                T.Text = CtrlData(T.Text)
            Case 3
            Case 4
                T.Text = CtrlOra(T.Text)
            Case 1
            Case 10
                ' Type 10 is padded with zeros to MaxLength: with MaxLength 5, "42" becomes
                ' "00042". Val stops at the first character that is not a digit.
                If T.Text = "" Then T.Text = "0"
                S = ""
                For Indice = 0 To T.MaxLength - 1
                    S = S & "0"
                Next
                T.Text = Format(Val(T.Text), S)
        End Select
        If Not statusbar1 Is Nothing Then statusbar1.Panels.Item(2).Text = " "


    End Sub

    ''' <summary>
    ''' Reads the Boolean from Tag item 5 and paints an empty mandatory box yellow, returning False.
    ''' A box that is filled keeps whatever colour it already has.
    ''' </summary>
    Public Function controlloCampiObbligatori(ByVal txt As Windows.Forms.TextBox) As Boolean

        Dim campoObbligatorio As Boolean = Split(txt.Tag, ",")(5)
        coloreCampiObbligatori = Color.Yellow

        If campoObbligatorio Then
            If txt.Text = "" Then txt.BackColor = coloreCampiObbligatori : Return False

        End If


        Return True

    End Function

    ''' <summary>
    ''' Same caret and status-panel refresh as KeyU, for the key-down event.
    ''' </summary>
    Public Sub KeyD(ByVal T As System.Windows.Forms.TextBox, ByVal e As System.Windows.Forms.KeyEventArgs, Optional ByVal statusbar1 As System.Windows.Forms.StatusBar = Nothing)
        Dim R As Boolean
        Dim C As Integer
        R = GetKeyState(VK_INSERT)
        If R = True Then
            LCaret = 1
        Else
            LCaret = 5
        End If
        If Not statusbar1 Is Nothing Then
            If R = True Then
                statusbar1.Panels.Item(2).Text = "INS"
            Else
                statusbar1.Panels.Item(2).Text = "OWR"
            End If
        End If
        HideCaret(T.Handle.ToInt64)
        C = 15
        ' Defines the dimensions of the caret.
        CreateCaret(T.Handle.ToInt64, 0, LCaret, C)
        ShowCaret(T.Handle.ToInt64)
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The query is built by joining the column, table and condition as written, and is opened
    ''' read-only on the module's Db connection. The result is True when at least one row matches,
    ''' judged by EOF right after Open. Quoted text inside Condizione can be passed through CtrlSQL
    ''' first.
    ''' </summary>
    Public Function VerificaSeEsiste(ByVal Tbl As String, ByVal Codice As String, ByVal Condizione As String) As Boolean
        Dim r As New Recordset

        r.Open("Select " & Codice & " from " & Tbl & " where " & Condizione, Db, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If r.EOF Then
            VerificaSeEsiste = False
        Else
            VerificaSeEsiste = True
        End If
        r.Close()
    End Function

    ''' <summary>
    ''' La data di oggi.
    ''' </summary>
    Public Function Oggi() As Date
        Return Today
    End Function

    ''' <summary>
    ''' Il testo pronto per una stringa SQL tra apici: gli apici sono raddoppiati.
    ''' </summary>
    Public Function CtrlSQL(ByVal Testo As String) As String
        ' Appending "" turns a Nothing argument into an empty string before the quotes are
        ' doubled.
        Return Replace(Testo & "", "'", "''")
    End Function

    ''' <summary>
    ''' Una data gg/mm/aaaa, anche con l'ora, come costante data SQL: '2024-03-15' oppure
    ''' '2024-03-15 10:30:00'.
    ''' </summary>
    Public Function DataXSql(ByVal Dta As String) As String
        ' CDate parses by the current culture. A time of exactly midnight gives the date-only
        ' form, the same as no time at all.
        Dim D As Date = CDate(Dta)
        If D.TimeOfDay.Ticks = 0 Then Return "'" & D.ToString("yyyy-MM-dd") & "'"
        Return "'" & D.ToString("yyyy-MM-dd HH:mm:ss") & "'"
    End Function
End Module
