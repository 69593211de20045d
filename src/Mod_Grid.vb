''' <summary>
''' Sets up columns of a MstGrid and then checks and formats what is typed into their cells.
''' GrdColSet stores each column's length, lock flag and input type in the shared arrays, indexed by
''' column number. GrdCtrlDati later reads GrdTipo for that column, so GrdColSet must run for a
''' column before its cells are checked.
''' </summary>
Module Mod_Grid
  Public GrdText As String
  Public GrdChar As Byte
  ''' <summary>
  ''' Columns 0 to 20 only; a higher column number is out of range for these arrays.
  ''' </summary>
  Public GrdNChr(20) As Integer
  Public GrdLock(20) As Boolean
  Public GrdTipo(20) As Byte

  Public Sub GrdColSet(ByVal Grd As BaiqiSoft.GridControl.MstGrid, ByVal Colonna As Integer, ByVal Bloccata As Boolean, ByVal Titolo As String, ByVal L As Integer, ByVal Align As String, ByVal TipoInput As Integer, Optional ByVal GrdDec As Integer = 0)
    Dim intI As Long

    'se la colonna non e' stata specificata nelle proprieta' Aggiunge una colonna
    If Not (Grd.ColCount > Colonna) Then Grd.ColCount = Colonna + 1

    ' lunghezza colonne
    intI = L * 10
    ' For example, L = 8 gives a width of 81.
    Grd.Column(Colonna).Width = intI + 1

    Select Case Align
      Case "D" '    destra
        Grd.Column(Colonna).Alignment = BaiqiSoft.GridControl.TextAlignment.RightCenter
      Case "C" '    center
        Grd.Column(Colonna).Alignment = BaiqiSoft.GridControl.TextAlignment.CenterCenter
      Case "S" '    sinistra
        Grd.Column(Colonna).Alignment = BaiqiSoft.GridControl.TextAlignment.LeftCenter
    End Select

    ' Type 0 means text (100), and the decimal count is added to it: GrdDec = 2 stores 102. Any
    ' other nonzero type is kept as given and ignores GrdDec.
    If TipoInput = 0 Then TipoInput = 100 'testo
    If TipoInput = 100 Then TipoInput += GrdDec
    GrdNChr(Colonna) = L
    GrdLock(Colonna) = Bloccata
    Grd.Column(Colonna).Locked = Bloccata
    GrdTipo(Colonna) = TipoInput
    'definisce il titolo delle colonne
    If Not (Titolo = "") Then Grd.Cell(0, Colonna).Text = Titolo

  End Sub

  Sub GrdKeyPress(ByVal Grd As BaiqiSoft.GridControl.MstGrid, ByVal e As BaiqiSoft.GridControl.KeyPressEditEventArgs)

  End Sub

  Public Sub GrdCtrlDati(ByVal Grd As BaiqiSoft.GridControl.MstGrid, ByVal Colonna As Byte, ByVal Riga As Integer)
    Dim Zeri As String = ""

    Dim T As String
    Dim I As Integer

    T = Grd.Cell(Riga, Colonna).Text
    Select Case GrdTipo(Colonna)
      ' Only types 101 to 255 are checked; plain text (100) is left as typed.
      Case 101 To 255 'per ora text  e tipi numerici
        ' If the text is not a number, the cell keeps it and gets the focus back.
        If Not IsNumeric(T) Then
          MsgBox("Digitazione errata. Non é un campo numerico!", MsgBoxStyle.Critical, "A T T E N Z I O N E !!!")
          Grd.Cell(Riga, Colonna).SetFocus()
          Exit Sub
        Else
          Zeri = "0"
          If GrdTipo(Colonna) - 100 > 0 Then
            Dim P As Double
            P = CDbl(T)
            Zeri = ""
            ' Type minus 100 is the number of decimals: 102 builds the format "0.00", so 3.14159
            ' is shown as "3.14".
            For I = 0 To GrdTipo(Colonna) - 100 - 1
              Zeri = Zeri & "0"
            Next I
            Dim V = "0." & Zeri
            Grd.Cell(Riga, Colonna).Text = Format(P, V)
          End If
        End If
    End Select

  End Sub

  Public Sub GrdDblClick(ByVal Grd As BaiqiSoft.GridControl.MstGrid)

  End Sub

End Module
