Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Sets up a C1FlexGridClassic and loads it from a query: a grid row per record, under the header.
''' </summary>
Public Class FitsGrid
    Private ReadOnly mGrid As C1FlexGridClassic

    Public Sub New(ByVal grid As C1FlexGridClassic)
        mGrid = grid
    End Sub

    Public WriteOnly Property FormatString As String
        Set(ByVal value As String)
            mGrid.FormatString = value
        End Set
    End Property

    Public WriteOnly Property ExplorerBar As ExplorerBarSettings
        Set(ByVal value As ExplorerBarSettings)
            mGrid.ExplorerBar = value
        End Set
    End Property

    Public WriteOnly Property SelectionMode As SelModeSettings
        Set(ByVal value As SelModeSettings)
            mGrid.SelectionMode = value
        End Set
    End Property

    Public WriteOnly Property Editable As EditableSettings
        Set(ByVal value As EditableSettings)
            mGrid.Editable = value
        End Set
    End Property

    Public WriteOnly Property ColHidden(ByVal col As Integer) As Boolean
        Set(ByVal value As Boolean)
            mGrid.ColHidden(col) = value
        End Set
    End Property

    ''' <summary>One grid row per record, the fields in the query's order.</summary>
    Public Sub LoadFG(ByVal psSQL As String)
        Dim rs As FitsRS = goFC.Execute(psSQL)
        mGrid.Rows = 1
        Do While Not rs.EOF
            mGrid.Rows += 1
            For i As Integer = 0 To rs.FieldCount - 1
                mGrid.Item(mGrid.Rows - 1, i) = rs(i)
            Next
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>Fits the columns from col1 to col2 to their text; -1 is the last column.</summary>
    Public Sub AutoSize(ByVal col1 As Integer, ByVal col2 As Integer)
        mGrid.AutoSize(col1, If(col2 = -1, mGrid.Cols - 1, col2))
    End Sub
End Class
