''' <summary>
''' A search dialog that turns a chosen field, comparison and typed value into one SQL condition
''' string. It leaves that string, a condition count and a searched flag in shared variables
''' (cerca_parametriQuery, cerca_NparametriQuery, cerca_cercato) for whoever opened the form. The
''' comparisons offered depend on the field's type in tipoDatoGriglia: type 1 gets text-matching
''' phrases and every other type gets relational operators. Load and each field change rebuild that
''' list, and the search button writes the condition, reshaping dates for the database named in
''' TipoDataBase. F4 and F7 act as the search and cancel buttons.
''' </summary>
Public Class FrmCerca

    ''' <summary>
    ''' Both closing buttons set this to False just before Close.
    ''' </summary>
    Dim RiAttivazione As Boolean

    Private Sub FrmCerca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboTipo.Items.Clear()
        ' Load reads the type of field 0 because ComboCampo is set to index 0 just below, so the
        ' operator list matches the field shown first.
        If tipoDatoGriglia(0) = 1 Then
            ComboTipo.Items.Add("Che inizia per...")
            ComboTipo.Items.Add("Che finisce per...")
            ComboTipo.Items.Add("Uguale a...")
            ComboTipo.Items.Add("Che contiene...")
        Else
            ComboTipo.Items.Add("=")
            ComboTipo.Items.Add(">=")
            ComboTipo.Items.Add(">")
            ComboTipo.Items.Add("<")
            ComboTipo.Items.Add("<=")
        End If
        ComboTipo.SelectedIndex = 0
        ComboCampo.SelectedIndex = 0
        TextBox1.Tag = "1,50,0,S,TestoRicerca,false"
        TextBoxN.Tag = "0,0,0,D,NRecords,true"
    End Sub

    Private Sub ButtonCerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCerca.Click
        ' The shared condition is cleared first, so an empty value or a non-numeric number on a
        ' numeric field closes the form with no condition and a count of 0, while cerca_cercato is
        ' still set to True.
        cerca_parametriQuery = ""
        Dim cerca_NparametriQuery1 As Integer = 0
        Dim Valore As String = TextBox1.Text
        If Valore <> "" Then
            ' cerca_campi and tipoDatoGriglia are indexed in parallel by the combo's position, so
            ' their order must match the order of the ComboCampo items.
            Dim campoS As String = cerca_campi(ComboCampo.SelectedIndex)
            Select Case tipoDatoGriglia(ComboCampo.SelectedIndex)
                Case 0
                    If IsNumeric(TextBox1.Text) Then
                        ' The number goes into the SQL text with a decimal point, whatever the
                        ' locale's separator.
                        cerca_parametriQuery = campoS & ComboTipo.Text & Str(CDbl(TextBox1.Text))
                        cerca_NparametriQuery1 += 1
                    End If
                Case 1
                    cerca_parametriQuery = campoS
                    ' The choice is matched on the displayed text, so these strings must equal the
                    ' items added to ComboTipo. Embedded quotes are doubled: "Che inizia per..."
                    ' with O'Neil gives field LIKE 'O''Neil%'.
                    Select Case ComboTipo.Text
                        Case "Che inizia per..."
                            cerca_parametriQuery = cerca_parametriQuery & " LIKE '" & Replace(TextBox1.Text, "'", "''") & "%'"
                        Case "Che finisce per..."
                            cerca_parametriQuery = cerca_parametriQuery & " LIKE '%" & Replace(TextBox1.Text, "'", "''") & "'"
                        Case "Uguale a..."
                            cerca_parametriQuery = cerca_parametriQuery & " = '" & Replace(TextBox1.Text, "'", "''") & "'"
                        Case "Uguale (Case Sensitive)"
                            cerca_parametriQuery = cerca_parametriQuery & " = '" & Replace(TextBox1.Text, "'", "''") & "'"
                        Case "Uguale (Non Case Sensitive)"
                            cerca_parametriQuery = cerca_parametriQuery & " LIKE '" & Replace(TextBox1.Text, "'", "''") & "'"
                        Case "Che contiene..."
                            cerca_parametriQuery = cerca_parametriQuery & " LIKE '%" & Replace(TextBox1.Text, "'", "''") & "%'"
                    End Select
                    cerca_NparametriQuery1 += 1
                Case 2
                    Dim date_stringa As String = ""
                    If IsDate(TextBox1.Text) Then
                        ' dd/mm/yyyy: any date the locale reads, such as 1/2/2026, is first
                        ' written out in full, so the characters below sit where they are read.
                        TextBox1.Text = Format(CDate(TextBox1.Text), "dd/MM/yyyy")
                        Select Case TipoDataBase
                            Case "mysql"
                                ' MySQL gets year/month/day taken by character position:
                                ' "01/02/2026" gives characters 6–9 "2026", 3–4 "02" and 0–1 "01",
                                ' so the result is "2026/02/01".
                                date_stringa = date_stringa & TextBox1.Text(6)
                                date_stringa = date_stringa & TextBox1.Text(7)
                                date_stringa = date_stringa & TextBox1.Text(8)
                                date_stringa = date_stringa & TextBox1.Text(9)
                                date_stringa = date_stringa & "/"
                                date_stringa = date_stringa & TextBox1.Text(3)
                                date_stringa = date_stringa & TextBox1.Text(4)
                                date_stringa = date_stringa & "/"
                                date_stringa = date_stringa & TextBox1.Text(0)
                                date_stringa = date_stringa & TextBox1.Text(1)
                                If IsDate(TextBox1.Text) Then
                                    cerca_parametriQuery = campoS & ComboTipo.Text & "'" & Replace(date_stringa, "'", "''") & "'"
                                    cerca_NparametriQuery1 += 1
                                End If
                            Case "access"
                                ' Access gets month first inside # delimiters: "01/02/2026"
                                ' becomes "02/" plus "01/" plus "2026", giving #02/01/2026#.
                                date_stringa = date_stringa & TextBox1.Text(3)
                                date_stringa = date_stringa & TextBox1.Text(4)
                                date_stringa = date_stringa & TextBox1.Text(5)
                                date_stringa = date_stringa & TextBox1.Text(0)
                                date_stringa = date_stringa & TextBox1.Text(1)
                                date_stringa = date_stringa & TextBox1.Text(2)
                                date_stringa = date_stringa & TextBox1.Text(6)
                                date_stringa = date_stringa & TextBox1.Text(7)
                                date_stringa = date_stringa & TextBox1.Text(8)
                                date_stringa = date_stringa & TextBox1.Text(9)
                                If IsDate(TextBox1.Text) Then
                                    cerca_parametriQuery = campoS & ComboTipo.Text & "#" & date_stringa & "#"
                                    cerca_NparametriQuery1 += 1
                                End If
                            Case "mssql"
                                ' SQL Server receives the day-first text unchanged, and CONVERT
                                ' style 105 reads it as day-month-year.
                                date_stringa = TextBox1.Text
                                If IsDate(TextBox1.Text) Then
                                    cerca_parametriQuery = campoS & ComboTipo.Text & " CONVERT(DATETIME, '" & Replace(date_stringa, "'", "''") & "', 105)"
                                    cerca_NparametriQuery1 += 1
                                End If
                        End Select
                    Else
                        ' An unreadable date returns before Close, so the form stays open for
                        ' correction. The shared count and searched flag are left as they were.
                        MsgBox("Data non valida", MsgBoxStyle.Exclamation, "ATTENZIONE")
                        Exit Sub
                    End If
            End Select
        End If
        ' The count and the searched flag are published only after the condition has been fully
        ' built, so the caller sees either a complete result or, after a cancel, none.
        cerca_NparametriQuery = cerca_NparametriQuery1
        cerca_cercato = True
        RiAttivazione = False
        Application.DoEvents()
        Close()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        RiAttivazione = False
        Close()
    End Sub

    Private Sub FrmCerca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F4 runs the same path as the search button and F7 the same path as the cancel button,
        ' through PerformClick.
        If e.KeyCode = Keys.F4 Then
            ButtonCerca.PerformClick()
        End If
        If e.KeyCode = Keys.F7 Then
            Button4.PerformClick()
        End If

    End Sub

    Private Sub TextBoxN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBoxN.KeyPress
        ' Both text boxes share the key filtering in Text.KeyP.
        WindowsApplication1.Text.KeyP(sender, e)
    End Sub

    Private Sub FrmCerca_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim R As New Pen(Color.Gray, 1)
        Dim DG As New Pen(Color.White, 1)

        ' Gray and white one-pixel lines at y 193 and 194 draw an etched separator across the
        ' form. The fixed length of 10000 covers any width. The pens are disposed after drawing.
        e.Graphics.DrawLine(R, 0, 193, 10000, 193)
        e.Graphics.DrawLine(DG, 0, 194, 10000, 194)
        R.Dispose()
        DG.Dispose()

    End Sub

    Private Sub ComboCampo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCampo.SelectedIndexChanged
        ComboTipo.Items.Clear()
        ' This rebuilds the operator list with the same rule as Load, but for the newly chosen
        ' field. It resets the selection to the first operator and returns focus to the value box.
        Dim i1 As Byte = ComboCampo.SelectedIndex
        If tipoDatoGriglia(i1) = 1 Then
            ComboTipo.Items.Add("Che inizia per...")
            ComboTipo.Items.Add("Che finisce per...")
            ComboTipo.Items.Add("Uguale a...")
            ComboTipo.Items.Add("Che contiene...")
        Else
            ComboTipo.Items.Add("=")
            ComboTipo.Items.Add(">=")
            ComboTipo.Items.Add(">")
            ComboTipo.Items.Add("<")
            ComboTipo.Items.Add("<=")
        End If
        ComboTipo.SelectedIndex = 0
        TextBox1.Focus()
    End Sub

End Class
