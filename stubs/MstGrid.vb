' Stand-in for the BaiqiSoft MstGrid control, a commercial grid that can't be had here: a
' DataGridView with only the members that the program's designers and forms use. Row 0 holds the
' column titles as a frozen row; AfterEdit is raised after the user edits a cell.
Imports System.Drawing
Imports System.Windows.Forms

Namespace BaiqiSoft.GridControl

    Public Enum TextAlignment
        LeftCenter
        CenterCenter
        RightCenter
        MiddleCenter
        MiddleRight
    End Enum

    Public Enum ThemeStyle
        StandardBlue
        Custom
    End Enum

    Public Enum SelectionMode
        Cells
    End Enum

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly Row As Integer
        Public ReadOnly Col As Integer
        Public Sub New(ByVal Riga As Integer, ByVal Colonna As Integer)
            Row = Riga
            Col = Colonna
        End Sub
    End Class

    Public Class KeyPressEditEventArgs
        Inherits KeyPressEventArgs
        Public Sub New(ByVal Tasto As Char)
            MyBase.New(Tasto)
        End Sub
    End Class

    Public Class MstGrid
        Inherits DataGridView

        Public Event AfterEdit(ByVal sender As Object, ByVal e As CellEventArgs)

        ' Designer properties that are only held.
        Public Property AutoRedraw As Boolean
        Public Property BackColorFrozen As Color
        Public Property BackColorSel As Color
        Public Property DefaultRowHeight As Integer = 18
        Public Property EditSelectedText As String
        Public Property EditSelectionLength As Integer
        Public Property EditSelectionStart As Integer
        Public Property EditText As String
        Public Property FixedCols As Integer
        Public Property FixedRows As Integer
        Public Property ForeColorSel As Color
        Public Property FormatProvider As IFormatProvider
        Public Property FrozenCols As Integer
        Public Property FrozenRows As Integer
        Public Property HighlightHeaders As Boolean
        Public Property LanguageConfig As Object
        Public Property LeftCol As Integer
        Public Property LicenseKey As String
        Public Shadows Property SelectionMode As SelectionMode
        Public Property ThemeCustomColorFrom As Color
        Public Property ThemeCustomColorTo As Color
        Public Property ThemeStyle As ThemeStyle
        Public Property TopRow As Integer

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            ColumnHeadersVisible = False
            RowHeadersVisible = False
            MyBase.SelectionMode = DataGridViewSelectionMode.CellSelect
        End Sub

        Public Property ColCount As Integer
            Get
                Return ColumnCount
            End Get
            Set(ByVal value As Integer)
                ColumnCount = value
                For Each c As DataGridViewColumn In Columns
                    c.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End Set
        End Property

        Public Shadows Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
            Set(ByVal value As Integer)
                If ColumnCount = 0 Then ColumnCount = 1
                While Rows.Count > value
                    Rows.RemoveAt(Rows.Count - 1)
                End While
                If Rows.Count < value Then Rows.Add(value - Rows.Count)
                If Rows.Count > 0 Then Rows(0).Frozen = True : Rows(0).ReadOnly = True
            End Set
        End Property

        Public Property CurrentRowIndex As Integer
            Get
                Return If(CurrentCell Is Nothing, 0, CurrentCell.RowIndex)
            End Get
            Set(ByVal value As Integer)
                If value < Rows.Count AndAlso CurrentColIndex < ColumnCount Then CurrentCell = Me(CurrentColIndex, value)
            End Set
        End Property

        Public Property CurrentColIndex As Integer
            Get
                Return If(CurrentCell Is Nothing, 0, CurrentCell.ColumnIndex)
            End Get
            Set(ByVal value As Integer)
                If value < ColumnCount AndAlso CurrentRowIndex < Rows.Count Then CurrentCell = Me(value, CurrentRowIndex)
            End Set
        End Property

        Public Function Cell(ByVal Riga As Integer, ByVal Colonna As Integer) As GrdCell
            Return New GrdCell(Me, Riga, Colonna)
        End Function

        Public Function Column(ByVal Colonna As Integer) As GrdColumn
            Return New GrdColumn(Columns(Colonna))
        End Function

        Public Function Row(ByVal Riga As Integer) As GrdRow
            Return New GrdRow(Rows(Riga))
        End Function

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            RaiseEvent AfterEdit(Me, New CellEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub
    End Class

    Public Class GrdCell
        Private ReadOnly Grd As MstGrid
        Private ReadOnly Riga, Colonna As Integer

        Friend Sub New(ByVal Griglia As MstGrid, ByVal R As Integer, ByVal C As Integer)
            Grd = Griglia : Riga = R : Colonna = C
        End Sub

        Public Property Text As String
            Get
                Return If(Grd(Colonna, Riga).Value, "").ToString()
            End Get
            Set(ByVal value As String)
                Grd(Colonna, Riga).Value = value
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return Grd(Colonna, Riga).InheritedStyle.Font.Size
            End Get
            Set(ByVal value As Single)
                Grd(Colonna, Riga).Style.Font = New Font(Grd.Font.FontFamily, value)
            End Set
        End Property

        Public Sub SetFocus()
            Grd.CurrentCell = Grd(Colonna, Riga)
        End Sub
    End Class

    Public Class GrdColumn
        Private ReadOnly Colonna As DataGridViewColumn

        Friend Sub New(ByVal C As DataGridViewColumn)
            Colonna = C
        End Sub

        Public Property Width As Integer
            Get
                Return Colonna.Width
            End Get
            Set(ByVal value As Integer)
                Colonna.Width = value
            End Set
        End Property

        Public Property Alignment As TextAlignment
            Get
                Return If(Colonna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight, TextAlignment.MiddleRight,
                          If(Colonna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter, TextAlignment.MiddleCenter, TextAlignment.LeftCenter))
            End Get
            Set(ByVal value As TextAlignment)
                Select Case value
                    Case TextAlignment.RightCenter, TextAlignment.MiddleRight
                        Colonna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case TextAlignment.CenterCenter, TextAlignment.MiddleCenter
                        Colonna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case Else
                        Colonna.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return Colonna.DefaultCellStyle.BackColor
            End Get
            Set(ByVal value As Color)
                Colonna.DefaultCellStyle.BackColor = value
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return Colonna.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Colonna.ReadOnly = value
            End Set
        End Property
    End Class

    Public Class GrdRow
        Private ReadOnly Riga As DataGridViewRow

        Friend Sub New(ByVal R As DataGridViewRow)
            Riga = R
        End Sub

        Public Property Height As Integer
            Get
                Return Riga.Height
            End Get
            Set(ByVal value As Integer)
                Riga.Height = value
            End Set
        End Property
    End Class

End Namespace
