' Stand-in for ComponentOne's C1FlexGridClassic, which no registry serves: a small working grid
' over a DataGridView. Row 0 is the header row, data rows start at 1. Only the members that AP105
' calls are here; the designer's look properties are kept as they are set.
Namespace C1.Win.C1FlexGrid
    Public Enum VisualStyle
        Custom = 0
        Office2010Blue = 5
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionListBox = 3
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone = 0
    End Enum

    Public Enum EditableSettings
        flexEDNone = 0
        flexEDKbdMouse = 2
    End Enum

    Public Class C1FlexGridClassic
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly mGrid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .ReadOnly = True}
        Private mFormatString As String = ""
        Private mSelectionMode As SelModeSettings
        Private mEditable As EditableSettings

        Public Property ColumnInfo As String
        Public Property ExtendLastCol As Boolean
        ''' <summary>
        ''' FixedCols and ExtendLastCol are only stored: no column is fixed and the last one is not
        ''' stretched, unlike C1FlexGridClassic, which applies both.
        ''' </summary>
        Public Property FixedCols As Integer
        Public Property GridColorFixed As Color
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineCol As Integer
        Public Property RowHeightMin As Integer
        Public Property StyleInfo As String
        Public Property TreeColor As Color
        Public Property VisualStyle As C1.Win.C1FlexGrid.VisualStyle
        Public Property ExplorerBar As ExplorerBarSettings

        Public Sub New()
            Controls.Add(mGrid)
        End Sub

        Public Property Rows As Integer
            Get
                Return mGrid.RowCount + 1
            End Get
            Set(ByVal value As Integer)
                mGrid.RowCount = Math.Max(value - 1, 0)
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return mGrid.ColumnCount
            End Get
            Set(ByVal value As Integer)
                mGrid.ColumnCount = value
            End Set
        End Property

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As String
            Get
                If row = 0 Then Return mGrid.Columns(col).HeaderText
                Return CStr(mGrid.Rows(row - 1).Cells(col).Value & "")
            End Get
            Set(ByVal value As String)
                If row = 0 Then
                    mGrid.Columns(col).HeaderText = value
                Else
                    mGrid.Rows(row - 1).Cells(col).Value = value
                End If
            End Set
        End Property

        ''' <summary>Adds a row; the cells are separated by tabs.</summary>
        Public Sub AddItem(ByVal s As String)
            Dim cells() As String = s.Split(ControlChars.Tab)
            If mGrid.ColumnCount < cells.Length Then mGrid.ColumnCount = cells.Length
            mGrid.Rows.Add(cells)
        End Sub

        Public Function IsSelected(ByVal row As Integer) As Boolean
            Return mGrid.Rows(row - 1).Selected
        End Function

        ''' <summary>Column captions separated by "|"; a leading ^, &lt; or &gt; centres, left- or right-aligns.</summary>
        Public Property FormatString As String
            Get
                Return mFormatString
            End Get
            Set(ByVal value As String)
                mFormatString = value
                ' Only "|" is split on here. A ";" section of row captions stays inside the last
                ' column's caption, unlike C1FlexGridClassic, which puts those captions in the
                ' fixed column.
                Dim caps() As String = value.Split("|"c)
                mGrid.ColumnCount = caps.Length
                For i As Integer = 0 To caps.Length - 1
                    Dim align As Integer = "<^>".IndexOf(caps(i).PadRight(1)(0))
                    If align >= 0 Then caps(i) = caps(i).Substring(1)
                    mGrid.Columns(i).HeaderText = caps(i)
                    mGrid.Columns(i).DefaultCellStyle.Alignment = {DataGridViewContentAlignment.MiddleLeft,
                        DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleRight}(Math.Max(align, 0))
                Next
            End Set
        End Property

        Public Property ColHidden(ByVal col As Integer) As Boolean
            Get
                Return Not mGrid.Columns(col).Visible
            End Get
            Set(ByVal value As Boolean)
                mGrid.Columns(col).Visible = Not value
            End Set
        End Property

        Public Shadows Sub AutoSize(ByVal col1 As Integer, ByVal col2 As Integer)
            For c As Integer = col1 To col2
                mGrid.AutoResizeColumn(c)
            Next
        End Sub

        Public Property Editable As EditableSettings
            Get
                Return mEditable
            End Get
            Set(ByVal value As EditableSettings)
                mEditable = value
                mGrid.ReadOnly = (value = EditableSettings.flexEDNone)
            End Set
        End Property

        ''' <summary>List-box selection selects whole rows, several at a time.</summary>
        Public Property SelectionMode As SelModeSettings
            Get
                Return mSelectionMode
            End Get
            Set(ByVal value As SelModeSettings)
                mSelectionMode = value
                mGrid.MultiSelect = (value = SelModeSettings.flexSelectionListBox)
                mGrid.SelectionMode = If(mGrid.MultiSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
