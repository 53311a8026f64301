' Stand-in for the ComponentOne WinForms controls (C1Command, C1Input, C1SuperTooltip, C1FlexGrid),
' which no package registry serves. Each control is a standard WinForms control with the extra
' properties the designers set; only the members the project calls are here.
Imports System.ComponentModel

Namespace C1.Win.C1Command

    Public Enum TabStyleEnum
        Office2007 = 4
    End Enum

    Public Enum VisualStyle
        Office2010Blue = 5
    End Enum

    ''' <summary>A tab control; its pages are C1DockingTabPage.</summary>
    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        ''' <summary>
        ''' Tab spacing, style, text alignment and visual style are only stored and change nothing
        ''' in how the tabs are drawn, unlike C1DockingTab, which draws its tabs by them.
        ''' </summary>
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property TabTextAlignment As StringAlignment
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Public Property CaptionText As String
    End Class

End Namespace

Namespace C1.Win.C1Input

    Public Enum VisualStyle
        Office2007Blue = 2
    End Enum

    Public Class C1Button
        Inherits Button
        Implements ISupportInitialize

        Public Property VisualStyleBaseStyle As VisualStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Public Property BorderColor As Color
        Public Property TextDetached As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1SuperTooltip

    ''' <summary>
    ''' Shows its Text as plain label text, so any HTML markup appears literally, unlike
    ''' C1SuperLabel, which renders HTML-formatted text.
    ''' </summary>
    Public Class C1SuperLabel
        Inherits Label
    End Class

End Namespace

Namespace C1.Win.C1FlexGrid

    Public Enum ClearFlags
        Content = 1
    End Enum

    Public Enum ColumnPickerSearchMode
        None = 0
    End Enum

    Public Enum FocusRectEnum
        None = 0
    End Enum

    Public Enum SelectionModeEnum
        Cell = 1
        Row = 3
    End Enum

    Public Enum VisualStyle
        Office2007Blue = 2
    End Enum

    ''' <summary>
    ''' Carries no Row or Col here, unlike C1FlexGrid's RowColEventArgs, so a handler of
    ''' AfterResizeColumn can't tell which column was resized.
    ''' </summary>
    Public Class RowColEventArgs
        Inherits EventArgs
    End Class

    Public Class ColumnPickerInfo
        Public Property SearchMode As ColumnPickerSearchMode
        Public Property ShowColumnMenuItem As Boolean
        Public Property ShowToolButton As Boolean
    End Class

    ''' <summary>
    ''' A grid over DataGridView. Row 0 is the fixed header row (the column headers), so data row r
    ''' is DataGridView row r - 1 and Rows.Count is one more than the data rows.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits DataGridView

        Private ReadOnly m_rows As RowCollection
        Private ReadOnly m_cols As ColumnCollection
        Private m_widthsAtMouseDown As Integer()
        Private m_extendLastCol As Boolean

        Public Sub New()
            m_rows = New RowCollection(Me)
            m_cols = New ColumnCollection(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            RowHeadersVisible = False
            MultiSelect = False
            SelectionMode = SelectionModeEnum.Row
        End Sub

        Public Property AllowEditing As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        ''' <summary>
        ''' ColumnInfo and StyleInfo are kept as strings and never applied here, while C1FlexGrid
        ''' reads them into its column settings and cell styles.
        ''' </summary>
        Public Property ColumnInfo As String
        Public ReadOnly Property ColumnPickerInfo As New ColumnPickerInfo
        ''' <summary>
        ''' FocusRect and VisualStyle are stored without effect; DataGridView keeps its own focus
        ''' cue and look, whereas C1FlexGrid changes its drawing by them.
        ''' </summary>
        Public Property FocusRect As FocusRectEnum
        Public Property StyleInfo As String
        Public Property UseCompatibleTextRendering As Boolean
        Public Property VisualStyle As VisualStyle

        Public Shadows Property SelectionMode As SelectionModeEnum
            Get
                Return If(MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect, SelectionModeEnum.Row, SelectionModeEnum.Cell)
            End Get
            Set(value As SelectionModeEnum)
                MyBase.SelectionMode = If(value = SelectionModeEnum.Row, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        ''' <summary>The last column fills the rest of the grid's width.</summary>
        Public Property ExtendLastCol As Boolean
            Get
                Return m_extendLastCol
            End Get
            Set(value As Boolean)
                m_extendLastCol = value
                For i As Integer = 0 To Columns.Count - 1
                    Columns(i).AutoSizeMode = If(value AndAlso i = Columns.Count - 1, DataGridViewAutoSizeColumnMode.Fill, DataGridViewAutoSizeColumnMode.NotSet)
                Next
            End Set
        End Property

        Public Shadows ReadOnly Property Rows As RowCollection
            Get
                Return m_rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return m_cols
            End Get
        End Property

        ''' <summary>The selected row in grid numbering (1 is the first data row); -1 when none.</summary>
        Public ReadOnly Property RowSel As Integer
            Get
                If CurrentCell Is Nothing Then Return -1
                Return CurrentCell.RowIndex + 1
            End Get
        End Property

        ''' <summary>Row 0 reads the column caption.</summary>
        Public Shadows Property Item(row As Integer, col As Integer) As Object
            Get
                If row = 0 Then Return Columns(col).HeaderText
                Return MyBase.Rows(row - 1).Cells(col).Value
            End Get
            Set(value As Object)
                If row = 0 Then
                    Columns(col).HeaderText = CStr(value)
                Else
                    MyBase.Rows(row - 1).Cells(col).Value = value
                End If
            End Set
        End Property

        ''' <summary>Appends a data row; the tab-separated parts fill the columns in order.</summary>
        Public Sub AddItem(item As String)
            Dim parts As String() = item.Split(ControlChars.Tab)
            Dim index As Integer = MyBase.Rows.Add()
            For c As Integer = 0 To Math.Min(parts.Length, Columns.Count) - 1
                MyBase.Rows(index).Cells(c).Value = parts(c)
            Next
        End Sub

        Public Sub RemoveItem(row As Integer)
            MyBase.Rows.RemoveAt(row - 1)
        End Sub

        Public Sub Clear(flags As ClearFlags)
            ' Only the Content flag does anything here; C1FlexGrid's other clear flags, such as
            ' those for styles, are not modelled.
            If (flags And ClearFlags.Content) = 0 Then Return
            For Each column As DataGridViewColumn In Columns
                column.HeaderText = ""
            Next
            For Each gridRow As DataGridViewRow In MyBase.Rows
                For Each cell As DataGridViewCell In gridRow.Cells
                    cell.Value = Nothing
                Next
            Next
        End Sub

        Public Event AfterResizeColumn As EventHandler(Of RowColEventArgs)

        ' A user's resize is a drag between a mouse press and its release; widths changed from code
        ' in between do not count, as none is made then.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            m_widthsAtMouseDown = Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Width).ToArray()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If m_widthsAtMouseDown Is Nothing OrElse m_widthsAtMouseDown.Length <> Columns.Count Then Return
            For c As Integer = 0 To Columns.Count - 1
                If Columns(c).Width <> m_widthsAtMouseDown(c) Then
                    m_widthsAtMouseDown = Nothing
                    RaiseEvent AfterResizeColumn(Me, New RowColEventArgs())
                    Return
                End If
            Next
        End Sub

        Public Class RowCollection
            Private ReadOnly m_grid As C1FlexGrid

            Friend Sub New(grid As C1FlexGrid)
                m_grid = grid
            End Sub

            ''' <summary>Kept only: rows keep the height that shows their text.</summary>
            Public Property DefaultSize As Integer

            ''' <summary>Only the header row is fixed.</summary>
            Public Property Fixed As Integer = 1

            Public Property Count As Integer
                Get
                    Return m_grid.BaseRows.Count + 1
                End Get
                Set(value As Integer)
                    While m_grid.BaseRows.Count > value - 1
                        m_grid.BaseRows.RemoveAt(m_grid.BaseRows.Count - 1)
                    End While
                    While m_grid.BaseRows.Count < value - 1
                        m_grid.BaseRows.Add()
                    End While
                End Set
            End Property
        End Class

        Private ReadOnly Property BaseRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        ''' <summary>
        ''' Has no fixed columns: column 0 is the first data column and there is no Fixed property,
        ''' unlike C1FlexGrid, whose Cols.Fixed defaults to 1.
        ''' </summary>
        Public Class ColumnCollection
            Private ReadOnly m_grid As C1FlexGrid
            Private ReadOnly m_columns As New List(Of Column)

            Friend Sub New(grid As C1FlexGrid)
                m_grid = grid
            End Sub

            Public Property Count As Integer
                Get
                    Return m_grid.Columns.Count
                End Get
                Set(value As Integer)
                    While m_grid.Columns.Count > value
                        m_grid.Columns.RemoveAt(m_grid.Columns.Count - 1)
                    End While
                    While m_grid.Columns.Count < value
                        m_grid.Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
                    End While
                    m_grid.ExtendLastCol = m_grid.ExtendLastCol
                End Set
            End Property

            Default Public ReadOnly Property Item(index As Integer) As Column
                Get
                    While m_columns.Count <= index
                        m_columns.Add(Nothing)
                    End While
                    If m_columns(index) Is Nothing OrElse m_columns(index).GridColumn IsNot m_grid.Columns(index) Then
                        m_columns(index) = New Column(m_grid.Columns(index))
                    End If
                    Return m_columns(index)
                End Get
            End Property
        End Class

        ''' <summary>A width of 0 hides the column; its values stay readable.</summary>
        Public Class Column
            Friend ReadOnly GridColumn As DataGridViewColumn
            Private m_visible As Boolean = True
            Private m_hiddenByWidth As Boolean

            Friend Sub New(gridColumn As DataGridViewColumn)
                Me.GridColumn = gridColumn
            End Sub

            Public Property Caption As String
                Get
                    Return GridColumn.HeaderText
                End Get
                Set(value As String)
                    GridColumn.HeaderText = value
                End Set
            End Property

            Public Property Name As String
                Get
                    Return GridColumn.Name
                End Get
                Set(value As String)
                    GridColumn.Name = value
                End Set
            End Property

            Public Property DataType As Type
                Get
                    Return GridColumn.ValueType
                End Get
                Set(value As Type)
                    GridColumn.ValueType = value
                End Set
            End Property

            Public Property Visible As Boolean
                Get
                    Return m_visible
                End Get
                Set(value As Boolean)
                    m_visible = value
                    GridColumn.Visible = m_visible AndAlso Not m_hiddenByWidth
                End Set
            End Property

            Public Property Width As Integer
                Get
                    Return If(m_hiddenByWidth, 0, GridColumn.Width)
                End Get
                Set(value As Integer)
                    ' Any width of 0 or less hides the column here, -1 included, whereas in
                    ' C1FlexGrid a width of -1 restores the grid's default column width.
                    m_hiddenByWidth = value <= 0
                    If Not m_hiddenByWidth Then GridColumn.Width = Math.Max(value, GridColumn.MinimumWidth)
                    GridColumn.Visible = m_visible AndAlso Not m_hiddenByWidth
                End Set
            End Property
        End Class
    End Class

End Namespace
