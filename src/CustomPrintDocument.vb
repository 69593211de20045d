''' <summary>
''' Extends PrintDocument so that each print job yields one page carrying a fixed line of text in
''' 24-point Arial at 100,100. The reader passed to Add is kept in a field. The begin, end and
''' page-settings overrides only hand the event on to the base class.
''' </summary>
Public Class CustomPrintDocument
    Inherits Printing.PrintDocument

    Dim dataToPrint As IO.StreamReader

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Add(ByVal data As IO.StreamReader)
        dataToPrint = data
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnBeginPrint(e)
    End Sub

    Protected Overrides Sub OnEndPrint(ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnEndPrint(e)
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Calling the base first raises the PrintPage event, so any handler draws before the fixed
        ' text.
        MyBase.OnPrintPage(e)
        ' print a string at 100,100 of font Arial size 24
        Using Carattere As New Font("Arial", 24)
            e.Graphics.DrawString("this is a test", Carattere, Brushes.Black, 100, 100)
        End Using
        ' False ends the job after this page, so the controller moves on to OnEndPrint instead of
        ' asking for another page.
        e.HasMorePages = False
    End Sub

    Protected Overrides Sub OnQueryPageSettings(ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        MyBase.OnQueryPageSettings(e)
    End Sub

End Class
