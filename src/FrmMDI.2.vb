Imports System.Data.SqlClient
Imports MstClientFTP
Imports System.DirectoryServices
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class FrmMDI
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

    Friend WithEvents SynolioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
#End Region


End Class
