' Stand-in for Excel, a host program that can't be had here: the "Excel.Application" that
' CreateObject makes and Microsoft.Office.Interop.Excel's ApplicationClass, Workbook, Worksheet
' and Range, with only the members the program calls, kept in ClosedXML workbooks. Making the
' application visible saves its workbook as an .xlsx in the working folder, where a user finds it.
Imports System.IO
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class ApplicationClass
        Public ReadOnly Workbooks As New Workbooks(Me)
        Friend Attivo As Workbook

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Attivo
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Attivo.ActiveSheet
            End Get
        End Property

        Public Function Worksheets(ByVal Index As Object) As Worksheet
            Return Attivo.Worksheets(Index)
        End Function

        Public Function Sheets(Optional ByVal Index As Object = Nothing) As Object
            Return Attivo.Sheets(Index)
        End Function

        Public Property Cells(Optional ByVal Riga As Object = Nothing, Optional ByVal Colonna As Object = Nothing) As Object
            Get
                Return ActiveSheet.Cells(Riga, Colonna)
            End Get
            Set(ByVal value As Object)
                ActiveSheet.Cells(Riga, Colonna) = value
            End Set
        End Property

        Public ReadOnly Property Columns(Optional ByVal Colonna As Object = Nothing) As Range
            Get
                Return ActiveSheet.Columns(Colonna)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                ' Always False, even after Visible has been set to True, unlike Excel, which
                ' reports whether its window is shown.
                Return False
            End Get
            Set(ByVal value As Boolean)
                If Not value OrElse Attivo Is Nothing Then Exit Property
                Dim n = 1
                While File.Exists("Cartel" & n & ".xlsx")
                    n += 1
                End While
                Attivo.SaveAs("Cartel" & n & ".xlsx")
                Console.WriteLine("Excel: cartella di lavoro salvata in " & Path.GetFullPath("Cartel" & n & ".xlsx"))
            End Set
        End Property

        Public Sub Quit()
            Attivo = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly App As ApplicationClass
        Friend Sub New(ByVal Applicazione As ApplicationClass)
            App = Applicazione
        End Sub

        Public Function Add() As Workbook
            Dim wb As New XLWorkbook()
            wb.Worksheets.Add("Foglio1")
            App.Attivo = New Workbook(wb)
            Return App.Attivo
        End Function

        Public Function Open(ByVal NomeFile As String) As Workbook
            ' Excel takes Windows paths: here the folders are split by '/'.
            App.Attivo = New Workbook(New XLWorkbook(NomeFile.Replace("\"c, Path.DirectorySeparatorChar)))
            Return App.Attivo
        End Function

        Public Sub Close()
            ' Only the active workbook is touched, whereas Excel's Workbooks.Close closes every
            ' open workbook.
            If App.Attivo IsNot Nothing Then App.Attivo.Close()
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly Libro As XLWorkbook
        Friend Corrente As Integer = 1

        Friend Sub New(ByVal wb As XLWorkbook)
            Libro = wb
        End Sub

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return New Worksheet(Me, Libro.Worksheet(Corrente))
            End Get
        End Property

        Public Function Worksheets(ByVal Index As Object) As Worksheet
            Return New Worksheet(Me, If(TypeOf Index Is String, Libro.Worksheet(CStr(Index)), Libro.Worksheet(CInt(Index))))
        End Function

        Public Function Sheets(Optional ByVal Index As Object = Nothing) As Object
            If Index Is Nothing Then Return New Sheets(Me)
            Return Worksheets(Index)
        End Function

        Public Sub SaveAs(ByVal NomeFile As String)
            Libro.SaveAs(NomeFile)
        End Sub

        ''' <summary>
        ''' Empty, so the workbook stays open and remains the active one, unlike Excel, where Close
        ''' closes the workbook.
        ''' </summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Libro As Workbook
        Friend Sub New(ByVal wb As Workbook)
            Libro = wb
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Libro.Libro.Worksheets.Count
            End Get
        End Property

        ' The new sheet goes after the one named and becomes the active sheet.
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
            ' Before is ignored, and with no After the sheet goes last, whereas Excel puts a sheet
            ' added with neither argument before the active sheet.
            Dim Posizione = If(After Is Nothing, Count + 1, CType(After, Worksheet).Foglio.Position + 1)
            Dim ws = Libro.Libro.Worksheets.Add("Foglio" & (Count + 1), Posizione)
            Libro.Corrente = ws.Position
            Return New Worksheet(Libro, ws)
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly Libro As Workbook
        Friend ReadOnly Foglio As IXLWorksheet

        Friend Sub New(ByVal wb As Workbook, ByVal ws As IXLWorksheet)
            Libro = wb
            Foglio = ws
        End Sub

        Public Property Name As String
            Get
                Return Foglio.Name
            End Get
            Set(ByVal value As String)
                Foglio.Name = value
            End Set
        End Property

        Public Sub Activate()
            Libro.Corrente = Foglio.Position
        End Sub

        Public Property Cells(Optional ByVal Riga As Object = Nothing, Optional ByVal Colonna As Object = Nothing) As Object
            Get
                If Riga Is Nothing Then Return New Range(Foglio.Range(1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber))
                Return New Range(Foglio.Range(CInt(Riga), CInt(Colonna), CInt(Riga), CInt(Colonna)))
            End Get
            Set(ByVal value As Object)
                CType(Cells(Riga, Colonna), Range).Value = value
            End Set
        End Property

        Public ReadOnly Property Columns(Optional ByVal Colonna As Object = Nothing) As Range
            Get
                If Colonna Is Nothing Then Return New Range(Foglio.Range(1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber))
                Return New Range(Foglio.Range(1, CInt(Colonna), XLHelper.MaxRowNumber, CInt(Colonna)))
            End Get
        End Property

        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(If(Foglio.RangeUsed(), Foglio.Range(1, 1, 1, 1)))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Area As IXLRange

        Friend Sub New(ByVal r As IXLRange)
            Area = r
        End Sub

        ' Counted from the range's first cell, as Excel does.
        Public ReadOnly Property Cells(ByVal Riga As Object, ByVal Colonna As Object) As Range
            Get
                Dim r = Area.RangeAddress.FirstAddress.RowNumber + CInt(Riga) - 1
                Dim c = Area.RangeAddress.FirstAddress.ColumnNumber + CInt(Colonna) - 1
                Return New Range(Area.Worksheet.Range(r, c, r, c))
            End Get
        End Property

        Public Property Value As Object
            Get
                Dim Cella = Area.FirstCell()
                If Cella.IsEmpty() Then Return Nothing
                Return Cella.Value
            End Get
            Set(ByVal v As Object)
                Dim Cella = Area.FirstCell()
                If v Is Nothing OrElse IsDBNull(v) Then
                    Cella.Clear()
                ElseIf TypeOf v Is String AndAlso CStr(v).StartsWith("'") Then
                    Cella.SetValue(CStr(v).Substring(1)).DataType = XLDataType.Text
                ElseIf TypeOf v Is String AndAlso IsNumeric(v) Then
                    Cella.SetValue(CDbl(v))
                ElseIf TypeOf v Is String Then
                    Cella.SetValue(CStr(v))
                ElseIf TypeOf v Is DateTime Then
                    Cella.SetValue(CDate(v))
                ElseIf TypeOf v Is Boolean Then
                    Cella.SetValue(CBool(v))
                Else
                    Cella.SetValue(CDbl(v))
                End If
            End Set
        End Property

        ' A formula is an R1C1 formula when it names R[ or C[; any other text is a value.
        Public Property Formula As Object
            Get
                Dim Cella = Area.FirstCell()
                Return If(Cella.HasFormula, "=" & Cella.FormulaA1, Value)
            End Get
            Set(ByVal v As Object)
                If TypeOf v Is String AndAlso CStr(v).StartsWith("=") Then
                    If CStr(v).Contains("R[") OrElse CStr(v).Contains("C[") Then
                        Area.FirstCell().FormulaR1C1 = CStr(v).Substring(1)
                    Else
                        Area.FirstCell().FormulaA1 = CStr(v).Substring(1)
                    End If
                Else
                    Value = v
                End If
            End Set
        End Property

        Public Property ColumnWidth As Double
            Get
                Return Area.FirstColumn().WorksheetColumn().Width
            End Get
            Set(ByVal value As Double)
                For Each c In Area.Columns()
                    c.WorksheetColumn().Width = value
                Next
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return Area.FirstCell().Style.NumberFormat.Format
            End Get
            Set(ByVal value As Object)
                Area.Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        Public Function EntireColumn(ByVal Colonna As Object) As Range
            ' Takes a column number and ignores this range's own columns, unlike Excel's
            ' EntireColumn, a property that gives the whole columns of the range itself.
            Return New Range(Area.Worksheet.Range(1, CInt(Colonna), XLHelper.MaxRowNumber, CInt(Colonna)))
        End Function

        Public Sub AutoFit()
            ' Fits every used column of the sheet, not only those of this range as Excel's AutoFit
            ' does, and never fits row heights.
            Area.Worksheet.Columns().AdjustToContents()
        End Sub
    End Class

End Namespace
