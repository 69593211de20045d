Imports BaiqiSoft.GridControl

''' <summary>La digitazione di un valore in una cella della griglia, come la fa l'utente.</summary>
Public Module Griglia
    Public Sub Digita(ByVal Grd As MstGrid, ByVal Riga As Integer, ByVal Colonna As Integer, ByVal Testo As String)
        Grd.CurrentCell = Grd(Colonna, Riga)
        ' Una cella bloccata non entra in modifica.
        If Not Grd.BeginEdit(True) Then Return
        Grd.EditingControl.Text = Testo
        Grd.EndEdit()
    End Sub
End Module
