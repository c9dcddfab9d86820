' Stands in for Telerik's RadGridView (Telerik.WinControls.UI) over a DataGridView. The grid settings map onto the
' DataGridView where it has them and are kept otherwise, so a bound DataSource shows as the DataGridView shows it.
' The Telerik row, column, cell, template and relation types, the cell elements and the grid events are a plain
' model that only the forms nothing opens use: they compile against it, the DataGridView does not fill or raise them.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    Public Enum GridViewAutoSizeColumnsMode
        None = 0
        Fill = 1
    End Enum

    Public Enum GridViewSelectionMode
        FullRowSelect = 0
        CellSelect = 1
    End Enum

    Public Enum BestFitColumnMode
        None = 0
        AllCells = 1
        AllCellsExceptHeader = 2
    End Enum

    ''' <summary>An element with text, borders and fill; the settings are kept, not drawn.</summary>
    Public Class LightVisualElement
        Inherits VisualElement

        Public Shared ReadOnly DrawFillProperty As New RadProperty("DrawFill")
        Public Shared ReadOnly GradientStyleProperty As New RadProperty("GradientStyle")
        Public Shared ReadOnly GradientPercentageProperty As New RadProperty("GradientPercentage")
        Public Shared ReadOnly GradientPercentage2Property As New RadProperty("GradientPercentage2")
        Public Shared ReadOnly NumberOfColorsProperty As New RadProperty("NumberOfColors")
        Public Shared ReadOnly BackColor2Property As New RadProperty("BackColor2")
        Public Shared ReadOnly BackColor3Property As New RadProperty("BackColor3")
        Public Shared ReadOnly BackColor4Property As New RadProperty("BackColor4")
        Public Shared ReadOnly BorderGradientStyleProperty As New RadProperty("BorderGradientStyle")
        Public Shared ReadOnly BorderColorProperty As New RadProperty("BorderColor")

        Public Property Text As String
        Public Property TextWrap As Boolean
        Public Property DrawFill As Boolean
        Public Property GradientStyle As GradientStyles
        Public Property GradientPercentage As Single
        Public Property GradientPercentage2 As Single
        Public Property NumberOfColors As Integer
        Public Property BackColor2 As Color
        Public Property BackColor3 As Color
        Public Property BackColor4 As Color
        Public Property BorderGradientStyle As GradientStyles
        Public Property BorderColor As Color
        Public Property BorderBoxStyle As BorderBoxStyle
        Public Property BorderWidth As Single
        Public Property BorderTopWidth As Single
        Public Property BorderLeftWidth As Single
        Public Property BorderRightWidth As Single
        Public Property BorderBottomWidth As Single
    End Class

    Public Class GridTableElement
        Inherits LightVisualElement

        Public Property TableHeaderHeight As Integer
    End Class

    Public Class GridCellElement
        Inherits LightVisualElement

        Public Property ColumnInfo As GridViewDataColumn
        Public Property RowInfo As GridViewRowInfo
        Public Property Value As Object
    End Class

    Public Class GridHeaderCellElement
        Inherits GridCellElement
    End Class

    Public Class GridViewDataColumn
        Public Sub New(name As String)
            Me.Name = name
            Me.HeaderText = name
        End Sub

        Public Property Name As String
        Public Property HeaderText As String
        Public Property IsVisible As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property HeaderTextAlignment As ContentAlignment
        Public Property TextAlignment As ContentAlignment
        Public Property AutoSizeMode As BestFitColumnMode
        Public Property HeaderImage As Image
    End Class

    Public Class GridViewTextBoxColumn
        Inherits GridViewDataColumn

        Public Sub New(name As String)
            MyBase.New(name)
        End Sub
    End Class

    Public Class GridViewCheckBoxColumn
        Inherits GridViewDataColumn

        Public Sub New(name As String)
            MyBase.New(name)
        End Sub
    End Class

    Public Class GridViewColumnCollection
        Inherits Collection(Of GridViewDataColumn)

        Default Public Overloads ReadOnly Property Item(name As String) As GridViewDataColumn
            Get
                For Each column As GridViewDataColumn In Me
                    If column.Name = name Then Return column
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class GridViewCellStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
    End Class

    Public Class GridViewCellInfo
        Public Sub New(rowInfo As GridViewRowInfo, columnInfo As GridViewDataColumn)
            Me.RowInfo = rowInfo
            Me.ColumnInfo = columnInfo
        End Sub

        Public ReadOnly Property RowInfo As GridViewRowInfo
        Public ReadOnly Property ColumnInfo As GridViewDataColumn
        Public ReadOnly Property Style As New GridViewCellStyle()
        Public Property Value As Object
    End Class

    ''' <summary>The cells of a row, by column name or index. It enumerates as a plain IEnumerable, as the callers need.</summary>
    Public Class GridViewCellInfoCollection
        Implements IEnumerable

        Private ReadOnly _cells As New List(Of GridViewCellInfo)

        Default Public ReadOnly Property Item(index As Integer) As GridViewCellInfo
            Get
                Return _cells(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As GridViewCellInfo
            Get
                Return _cells.Find(Function(c) c.ColumnInfo.Name = name)
            End Get
        End Property

        Public Sub Add(cell As GridViewCellInfo)
            _cells.Add(cell)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _cells.GetEnumerator()
        End Function
    End Class

    Public Class GridViewRowInfo
        Public ReadOnly Property Cells As New GridViewCellInfoCollection()
        Public Property Index As Integer
        Public Property IsVisible As Boolean = True
        Public Property ErrorText As String
        Public Property DataBoundItem As Object
    End Class

    Public Class GridViewRowCollection
        Inherits Collection(Of GridViewRowInfo)
    End Class

    Public Class TableViewDefinition
    End Class

    Public Class GridViewTemplate
        Implements ISupportInitialize

        Public ReadOnly Property Columns As New GridViewColumnCollection()
        Public Property ViewDefinition As TableViewDefinition
        Public Property DataSource As Object
        Public Property Caption As String
        Public Property EnableFiltering As Boolean
        Public Property EnableGrouping As Boolean
        Public Property EnableSorting As Boolean
        Public Property ShowHeaderCellButtons As Boolean
        Public Property ShowFilteringRow As Boolean
        Public Property AllowAddNewRow As Boolean
        Public Property AllowDeleteRow As Boolean
        Public Property AllowEditRow As Boolean
        Public Property AllowAutoSizeColumns As Boolean
        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
        Public Property AutoGenerateColumns As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class GridViewRelation
        Public Sub New(parentTemplate As GridViewTemplate)
            Me.ParentTemplate = parentTemplate
        End Sub

        Public ReadOnly Property ParentTemplate As GridViewTemplate
        Public Property ChildTemplate As GridViewTemplate
        Public Property RelationName As String
        Public ReadOnly Property ParentColumnNames As New List(Of String)
        Public ReadOnly Property ChildColumnNames As New List(Of String)
    End Class

    Public Class CellFormattingEventArgs
        Inherits EventArgs

        Public Sub New(cellElement As GridCellElement)
            Me.CellElement = cellElement
        End Sub

        Public ReadOnly Property CellElement As GridCellElement
    End Class

    Public Delegate Sub CellFormattingEventHandler(sender As Object, e As CellFormattingEventArgs)

    Public Class GridViewCellEventArgs
        Inherits EventArgs

        Public Sub New(rowIndex As Integer, columnIndex As Integer)
            Me.RowIndex = rowIndex
            Me.ColumnIndex = columnIndex
        End Sub

        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnIndex As Integer
    End Class

    Public Delegate Sub GridViewCellEventHandler(sender As Object, e As GridViewCellEventArgs)

    Public Class GridViewCellCancelEventArgs
        Inherits CancelEventArgs

        Public Sub New(row As GridViewRowInfo)
            Me.Row = row
        End Sub

        Public ReadOnly Property Row As GridViewRowInfo
    End Class

    Public Class CellValidatingEventArgs
        Inherits GridViewCellCancelEventArgs

        Public Sub New(row As GridViewRowInfo, value As Object)
            MyBase.New(row)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As Object
    End Class

    Public Delegate Sub CellValidatingEventHandler(sender As Object, e As CellValidatingEventArgs)

    Public Class CellValidatedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub CellValidatedEventHandler(sender As Object, e As CellValidatedEventArgs)

    ''' <summary>
    ''' Unlike Telerik's RadGridView, this is a DataGridView whose Columns, Rows, SelectedRows and
    ''' Relations are its own lists, which the DataGridView never reads or fills. Columns or rows
    ''' added to them do not show, and a bound DataSource does not appear in Rows.
    ''' </summary>
    Public Class RadGridView
        Inherits DataGridView

        Private ReadOnly _tableElement As New GridTableElement()
        Private ReadOnly _masterTemplate As New GridViewTemplate()
        Private ReadOnly _columns As New GridViewColumnCollection()
        Private ReadOnly _rows As New GridViewRowCollection()
        Private ReadOnly _selectedRows As New List(Of GridViewRowInfo)
        Private ReadOnly _relations As New List(Of GridViewRelation)
        ''' <summary>
        ''' Starts at CellSelect, although Telerik's grid defaults to FullRowSelect. The
        ''' DataGridView keeps its own RowHeaderSelect default until the setter runs.
        ''' </summary>
        Private _selectionMode As GridViewSelectionMode = GridViewSelectionMode.CellSelect

        ''' <summary>
        ''' This stub never raises these events, whereas Telerik raises them while it formats, edits
        ''' and validates cells.
        ''' </summary>
        Public Shadows Event CellFormatting As CellFormattingEventHandler
        Public Event ViewCellFormatting As CellFormattingEventHandler
        Public Shadows Event CellValueChanged As GridViewCellEventHandler
        Public Shadows Event CellValidating As CellValidatingEventHandler
        Public Shadows Event CellValidated As CellValidatedEventHandler
        Public Event ValueChanged As EventHandler

        Public Property ThemeName As String
        Public Property AllowRowReorder As Boolean
        Public Property AllowSearchRow As Boolean
        Public Property AllowDragToGroup As Boolean
        Public Property ShowGroupPanel As Boolean
        Public Property AllowAutoSizeColumns As Boolean
        Public Property ShowHeaderCellButtons As Boolean
        Public Property HideSelection As Boolean
        Public Property AutoGenerateHierarchy As Boolean
        ''' <summary>
        ''' These are plain stored values that do not follow the DataGridView's current cell, unlike
        ''' Telerik's, which track the grid's position.
        ''' </summary>
        Public Shadows Property CurrentRow As GridViewRowInfo
        Public Shadows Property CurrentCell As GridCellElement

        Public ReadOnly Property TableElement As GridTableElement
            Get
                Return _tableElement
            End Get
        End Property

        ''' <summary>
        ''' The template's settings are kept but never applied to the DataGridView, so setting
        ''' MasterTemplate.AllowAddNewRow changes nothing here, while the grid's own AllowAddNewRow
        ''' below sets AllowUserToAddRows. In Telerik, the grid's settings and its MasterTemplate's
        ''' act as one.
        ''' </summary>
        Public ReadOnly Property MasterTemplate As GridViewTemplate
            Get
                Return _masterTemplate
            End Get
        End Property

        Public Shadows ReadOnly Property Columns As GridViewColumnCollection
            Get
                Return _columns
            End Get
        End Property

        Public Shadows ReadOnly Property Rows As GridViewRowCollection
            Get
                Return _rows
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedRows As List(Of GridViewRowInfo)
            Get
                Return _selectedRows
            End Get
        End Property

        Public ReadOnly Property Relations As List(Of GridViewRelation)
            Get
                Return _relations
            End Get
        End Property

        Public Shadows Property SelectionMode As GridViewSelectionMode
            Get
                Return _selectionMode
            End Get
            Set(value As GridViewSelectionMode)
                _selectionMode = value
                MyBase.SelectionMode = If(value = GridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        Public Property AllowAddNewRow As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowDeleteRow As Boolean
            Get
                Return AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property AllowEditRow As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        Public Property AllowColumnReorder As Boolean
            Get
                Return AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AllowColumnResize As Boolean
            Get
                Return AllowUserToResizeColumns
            End Get
            Set(value As Boolean)
                AllowUserToResizeColumns = value
            End Set
        End Property

        Public Property AllowRowResize As Boolean
            Get
                Return AllowUserToResizeRows
            End Get
            Set(value As Boolean)
                AllowUserToResizeRows = value
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return ColumnHeadersVisible
            End Get
            Set(value As Boolean)
                ColumnHeadersVisible = value
            End Set
        End Property

        Public Property ShowRowHeaderColumn As Boolean
            Get
                Return RowHeadersVisible
            End Get
            Set(value As Boolean)
                RowHeadersVisible = value
            End Set
        End Property

        Public Shadows Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
            Get
                Return If(MyBase.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.None)
            End Get
            Set(value As GridViewAutoSizeColumnsMode)
                MyBase.AutoSizeColumnsMode = If(value = GridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property
    End Class

End Namespace
