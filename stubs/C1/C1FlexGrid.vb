' Sostituisce C1.Win.C1FlexGrid della libreria ComponentOne.

Imports System.ComponentModel
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid

    Public Enum AllowDraggingEnum
        Both
    End Enum

    Public Enum AllowFreezingEnum
        Both
    End Enum

    Public Enum AllowMergingEnum
        None
        RestrictCols
    End Enum

    Public Enum HighLightEnum
        Never
    End Enum

    Public Enum VisualStyle
        System
    End Enum

    ''' <summary>
    ''' Griglia costruita su una DataGridView. La riga 0 è la riga fissa d'intestazione (le
    ''' intestazioni delle colonne), le righe dati partono da 1; non ci sono colonne fisse.
    ''' Le colonne vengono da ColumnInfo.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly griglia As New DataGridView
        Private mColumnInfo As String = ""
        Private mHighLight As HighLightEnum

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection

        ''' <summary>
        ''' Like the other Allow and Auto settings here, these only store their value and change
        ''' nothing in this stub, while in C1FlexGrid they turn on dragging, freezing, merging,
        ''' filtering, clipboard handling and column generation.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowFiltering As Boolean
        Public Property AllowFreezing As AllowFreezingEnum
        Public Property AllowMerging As AllowMergingEnum
        Public Property AllowMergingFixed As AllowMergingEnum
        Public Property AutoClipboard As Boolean
        Public Property AutoGenerateColumns As Boolean
        Public Property AutoResize As Boolean
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property StyleInfo As String
        Public Property VisualStyle As VisualStyle

        Public Sub New()
            griglia.Dock = DockStyle.Fill
            griglia.RowHeadersVisible = False
            griglia.AllowUserToAddRows = False
            griglia.AllowUserToDeleteRows = False
            griglia.AllowUserToResizeRows = False
            griglia.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Controls.Add(griglia)
            Rows = New RowCollection(griglia)
            Cols = New ColumnCollection(griglia)
            AddHandler griglia.Click, Sub(s, e) OnClick(e)
            AddHandler griglia.DoubleClick, Sub(s, e) OnDoubleClick(e)
        End Sub

        ''' <summary>
        ''' Il testo della cella: la riga 0 è l'intestazione della colonna.
        ''' </summary>
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                If row = 0 Then Return griglia.Columns(col).HeaderText
                Return griglia.Rows(row - 1).Cells(col).Value
            End Get
            Set(value As Object)
                If row = 0 Then
                    griglia.Columns(col).HeaderText = CStr(value)
                Else
                    griglia.Rows(row - 1).Cells(col).Value = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Il formato accettato è quello del designer: il numero di colonne prima della prima
        ''' virgola, poi dopo "Columns:" per ogni colonna "n{Width:w;Caption:"testo";}".
        ''' Esempio: 3,0,0,0,0,95,Columns:0{Width:30;Caption:"Tipo";}	1{Width:50;}	2{}
        ''' </summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(value As String)
                mColumnInfo = value
                griglia.ColumnCount = CInt(Val(value.Split(","c)(0)))
                For Each colonna As DataGridViewColumn In griglia.Columns
                    ' Clicking a header never sorts here, while C1FlexGrid by default sorts a
                    ' column on a header click through AllowSorting.
                    colonna.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                Dim inizio As Integer = value.IndexOf("Columns:")
                If inizio < 0 Then Return
                For Each m As Match In Regex.Matches(value.Substring(inizio + 8), "(\d+)\{([^}]*)\}")
                    Dim i As Integer = CInt(m.Groups(1).Value)
                    If i >= griglia.ColumnCount Then Continue For
                    Dim larghezza As Match = Regex.Match(m.Groups(2).Value, "Width:(\d+)")
                    If larghezza.Success Then Cols(i).Width = CInt(larghezza.Groups(1).Value)
                    Dim titolo As Match = Regex.Match(m.Groups(2).Value, "Caption:""([^""]*)""")
                    If titolo.Success Then griglia.Columns(i).HeaderText = titolo.Groups(1).Value
                Next
            End Set
        End Property

        Public Property AllowEditing As Boolean
            Get
                Return Not griglia.ReadOnly
            End Get
            Set(value As Boolean)
                griglia.ReadOnly = Not value
            End Set
        End Property

        ''' <summary>
        ''' Con Never la cella corrente non si distingue dalle altre.
        ''' </summary>
        Public Property HighLight As HighLightEnum
            Get
                Return mHighLight
            End Get
            Set(value As HighLightEnum)
                ' The stored value is never read, so setting HighLight always makes the current
                ' cell look like the others.
                mHighLight = value
                griglia.DefaultCellStyle.SelectionBackColor = griglia.DefaultCellStyle.BackColor
                griglia.DefaultCellStyle.SelectionForeColor = griglia.DefaultCellStyle.ForeColor
            End Set
        End Property

        ''' <summary>
        ''' La riga sotto il mouse: 0 sull'intestazione, -1 fuori dalle righe.
        ''' </summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Dim punto As Point = griglia.PointToClient(MousePosition)
                Dim colpo As DataGridView.HitTestInfo = griglia.HitTest(punto.X, punto.Y)
                If colpo.Type = DataGridViewHitTestType.ColumnHeader Then Return 0
                If colpo.RowIndex >= 0 Then Return colpo.RowIndex + 1
                Return -1
            End Get
        End Property

        ''' <summary>
        ''' Svuota tutte le celle, intestazioni comprese; righe e colonne restano.
        ''' </summary>
        Public Sub Clear()
            For Each colonna As DataGridViewColumn In griglia.Columns
                colonna.HeaderText = ""
            Next
            For Each riga As DataGridViewRow In griglia.Rows
                For Each cella As DataGridViewCell In riga.Cells
                    cella.Value = Nothing
                Next
            Next
        End Sub

        Public Sub AutoSizeRows()
            griglia.AutoResizeRows()
        End Sub

        ''' <summary>
        ''' Toglie l'ultima riga dati.
        ''' </summary>
        Public Sub RemoveItem()
            If griglia.RowCount > 0 Then griglia.Rows.RemoveAt(griglia.RowCount - 1)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Le righe della griglia, contando anche la riga fissa 0.
    ''' </summary>
    Public Class RowCollection
        Private ReadOnly griglia As DataGridView

        Friend Sub New(griglia As DataGridView)
            Me.griglia = griglia
        End Sub

        Public Property Count As Integer
            Get
                Return griglia.RowCount + 1
            End Get
            Set(value As Integer)
                If value - 1 <> griglia.RowCount Then griglia.RowCount = Math.Max(value - 1, 0)
            End Set
        End Property

        ''' <summary>
        ''' L'altezza delle righe e dell'intestazione.
        ''' </summary>
        Public Property DefaultSize As Integer
            Get
                Return griglia.RowTemplate.Height
            End Get
            Set(value As Integer)
                griglia.RowTemplate.Height = value
                griglia.ColumnHeadersHeight = value
            End Set
        End Property

        Public Sub Add()
            griglia.Rows.Add()
        End Sub

        Public Sub RemoveRange(index As Integer, count As Integer)
            For n As Integer = 1 To count
                griglia.Rows.RemoveAt(index - 1)
            Next
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly griglia As DataGridView

        Friend Sub New(griglia As DataGridView)
            Me.griglia = griglia
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return New Column(griglia.Columns(index))
            End Get
        End Property
    End Class

    Public Class Column
        Private ReadOnly colonna As DataGridViewColumn

        Friend Sub New(colonna As DataGridViewColumn)
            Me.colonna = colonna
        End Sub

        ''' <summary>
        ''' Una larghezza sotto il minimo della colonna diventa il minimo.
        ''' </summary>
        Public Property Width As Integer
            Get
                Return colonna.Width
            End Get
            Set(value As Integer)
                ' A width of -1, which in C1FlexGrid means the column uses the default width, here
                ' becomes the column's minimum width instead.
                colonna.Width = Math.Max(value, colonna.MinimumWidth)
            End Set
        End Property
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls

    Public Enum BorderStyleEnum
        Fixed3D
    End Enum

End Namespace
