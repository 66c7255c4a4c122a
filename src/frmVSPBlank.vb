Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' The print preview: the document in vsp and, beside it, its lines in a grid, one cell per "#".
''' </summary>
Public Class frmVSPBlank
    Inherits Form

    Friend WithEvents vsp As New VSPrinter8Lib.VSPrinter With {.Dock = DockStyle.Fill}
    Friend WithEvents fgLines As New C1FlexGridClassic With {.Dock = DockStyle.Bottom, .Height = 250}
    Private msHeader As String = ""
    Private msProgID As String = ""

    Public Sub New()
        Width = 900
        Height = 700
        Controls.Add(vsp)
        Controls.Add(fgLines)
    End Sub

    ''' <summary>The document's name, shown in the caption with fvProgID.</summary>
    Public Property fvHeader As String
        Get
            Return msHeader
        End Get
        Set(ByVal value As String)
            msHeader = value
            vsp.DocName = value
            Text = Trim(msProgID & " " & value)
        End Set
    End Property

    Public WriteOnly Property fvProgID As String
        Set(ByVal value As String)
            msProgID = value
            Text = Trim(value & " " & msHeader)
        End Set
    End Property

    ''' <summary>Empties the lines grid and gives it piCols columns.</summary>
    Public Sub ResetPage(ByVal piCols As Integer)
        fgLines.Rows = 1
        fgLines.Cols = piCols
    End Sub

    ''' <summary>Adds a line to the grid: cells split on "#", the row end ";" dropped.</summary>
    Public Sub AddFGLine(ByVal psLine As String)
        If psLine.EndsWith(";") Then psLine = psLine.Substring(0, psLine.Length - 1)
        fgLines.AddItem(psLine.Replace("#", vbTab))
    End Sub

    Public Function IsPrinterInstalled(ByVal psName As String) As Boolean
        For Each p As String In Printing.PrinterSettings.InstalledPrinters
            If p = psName Then Return True
        Next
        Return False
    End Function
End Class
