' Stand-in for VSPrinter 8 (VSPrinter8Lib), which no registry serves, and not a renderer: it keeps
' the properties that AP105 sets and shows the document as plain text, a line per Paragraph and
' per table row (cells split by TableSep, shown tab-separated). It draws and prints nothing.
Namespace VSPrinter8Lib
    Public Enum OrientationSettings
        orPortrait = 0
        orLandscape = 1
    End Enum

    Public Enum PageBorderSettings
        pbNone = 0
        pbAll = 1
    End Enum

    Public Enum TextAlignSettings
        taLeftTop = 0
        taCenterBottom = 1
        taJustMiddle = 2
        taJustBottom = 3
    End Enum

    Public Class VSPrinter
        Inherits TextBox

        Public Property Orientation As OrientationSettings
        Public Property DocName As String = ""
        Public Property Columns As Integer = 1
        Public Property PageBorder As PageBorderSettings
        Public Property Footer As String = ""
        Public Property LineSpacing As Integer
        Public Property SpaceBefore As Double
        Public Property HdrFontSize As Double
        Public Property TableSep As String = "|;"
        Public Shadows Property TextAlign As TextAlignSettings
        Public Property FontName As String = ""
        Public Property FontSize As Double
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean
        Public Property CurrentY As Double
        Public Property Device As String = ""
        Public Property MarginLeft As Double
        Public Property MarginTop As Double
        Public Property MarginRight As Double
        Public Property PhysicalPage As Boolean

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            WordWrap = False
            ScrollBars = ScrollBars.Both
        End Sub

        ''' <summary>The width of an A4 sheet in twips, in the orientation set.</summary>
        Public ReadOnly Property PageWidth As Double
            Get
                Return If(Orientation = OrientationSettings.orLandscape, 16838, 11906)
            End Get
        End Property

        Public Sub StartDoc()
            Text = ""
        End Sub

        Public Sub EndDoc()
        End Sub

        Public WriteOnly Property Paragraph As String
            Set(ByVal value As String)
                AppendText(value & vbCrLf)
            End Set
        End Property

        ''' <summary>Adds the body's rows. The header is the one a page break repeats; the stand-in
        ''' has no pages, so it is not shown.</summary>
        Public Sub AddTable(ByVal format As String, ByVal header As String, ByVal body As String,
                            Optional ByVal hdrColor As Object = Nothing, Optional ByVal bodyColor As Object = Nothing,
                            Optional ByVal hdrRepeat As Boolean = False)
            For Each row As String In body.Split(TableSep(1))
                If row <> "" Then Paragraph = row.Replace(TableSep(0), vbTab)
            Next
        End Sub
    End Class
End Namespace
