''' <summary>
''' Clicks a button of the window and closes the modal window it opens (the print preview, or
''' ErrorProc's message) from a timer, keeping what that window showed.
''' </summary>
Public Class Preview
    ''' <summary>The preview's lines, cells joined by "#".</summary>
    Public ReadOnly Lines As New List(Of String)
    ''' <summary>The text that the VSPrinter stand-in showed.</summary>
    Public Text As String = ""
    Public Device As String = ""
    ''' <summary>The texts of any other window that opened, such as an error message.</summary>
    Public ReadOnly Others As New List(Of String)

    Public Sub New(ByVal click As Action)
        Using t As New Timer With {.Interval = 20}
            AddHandler t.Tick, Sub() CloseModal(t)
            t.Start()
            click()
        End Using
    End Sub

    Private Sub CloseModal(ByVal t As Timer)
        For Each f As Form In Application.OpenForms
            If TypeOf f Is fmAP105 Then Continue For
            Dim p As frmVSPBlank = TryCast(f, frmVSPBlank)
            If p Is Nothing Then
                Others.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
            Else
                For r As Integer = 1 To p.fgLines.Rows - 1
                    Dim row As Integer = r
                    Lines.Add(String.Join("#", Enumerable.Range(0, p.fgLines.Cols).Select(Function(c) p.fgLines(row, c))).TrimEnd("#"c))
                Next
                Text = p.vsp.Text
                Device = p.vsp.Device
            End If
            t.Stop()
            f.Close()
            Exit For
        Next
    End Sub
End Class
