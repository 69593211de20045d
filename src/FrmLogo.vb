''' <summary>
''' La finestra del logo: ModVariabili la crea soltanto.
''' </summary>
Public Class FrmLogo
    Inherits System.Windows.Forms.Form
End Class
