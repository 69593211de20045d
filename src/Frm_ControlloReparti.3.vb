Imports System.Net.Mail
Imports MstGrid
Imports System.Security.Cryptography


Partial Public Class Frm_ControlloReparti
    Inherits System.Windows.Forms.Form

    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker

    Dim Lunedì As Date
    Dim PrimoGiro As Boolean
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs)
        Dim d_inizio_lavorazione As String = DateTimePicker1.Value.ToString("dd/MM/yyyy")
        Dim a As Byte = Weekday(CDate(d_inizio_lavorazione), vbMonday)
        ' With vbMonday, Weekday returns 1 (Monday) to 7 (Sunday), so a Thursday (4) goes back 3
        ' days to Monday.
        Lunedì = DateAdd("d", -a + 1, d_inizio_lavorazione)
        PrimoGiro = False
        CompilaGriglia()

    End Sub
End Class
