Imports System.IO

''' <summary>
''' The program's globals and the helpers that the forms call.
''' </summary>
Module modFits
    Public vSQL As String
    Public goFC As IConnection
    Public gCalendar As String = "yyyy-MM-dd"
    Public gUserID As String = ""
    Public gStoreID As String = ""
    ''' <summary>The date printed on the 8 cm menu.</summary>
    Public gOPDate As String = ""
    Public gLOGFile As String = ""
    Public gERRFile As String = ""

    Public Sub WriteLog(ByVal s As String)
        File.AppendAllText(gLOGFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & s & vbCrLf)
    End Sub

    ''' <summary>Writes the current error to the error file and shows it to the user.</summary>
    Public Sub ErrorProc(ByVal procName As String)
        Dim s As String = procName & ": " & Err.Number & " " & Err.Description
        File.AppendAllText(gERRFile, Format(Now, "yyyy-MM-dd HH:mm:ss") & " " & s & vbCrLf)
        MsgBox(s, MsgBoxStyle.Exclamation, App.EXEName)
    End Sub

    ''' <summary>The caption in the current language. Only the language the texts are written in
    ''' ships, so the text comes back as it is.</summary>
    Public Function _T(ByVal s As String) As String
        Return s
    End Function

    ''' <summary>Passes the captions of the form's controls through _T.</summary>
    Public Sub initCaption(ByVal ctl As Control, Optional ByVal blnLoadLang As Boolean = False)
        For Each c As Control In ctl.Controls
            c.Text = _T(c.Text)
            initCaption(c, blnLoadLang)
        Next
    End Sub

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    Public Function FileExists(ByVal f As String) As Boolean
        Return File.Exists(f)
    End Function

    Public Sub DisplblMsg(ByVal lbl As Label, ByVal s As String)
        lbl.Text = s
    End Sub

    ''' <summary>Shows the text file in a read-only window.</summary>
    Public Sub OpenTxtFile(ByVal f As String)
        Dim frm As New Form With {.Text = f, .Width = 800, .Height = 600}
        frm.Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                           .Dock = DockStyle.Fill, .Text = File.ReadAllText(f)})
        frm.Show()
    End Sub

    ''' <summary>The first n characters of s; "" for n &lt;= 0, all of s for n &gt; Len(s).</summary>
    Public Function LeftFS(ByVal s As String, ByVal n As Integer) As String
        Return Left(s, Math.Max(n, 0))
    End Function

    Public Function ValFS(ByVal s As String) As Double
        Return Val(s & "")
    End Function

    ''' <summary>s as an SQL string literal.</summary>
    Public Function QuotStr(ByVal s As String) As String
        Return "'" & Replace(s & "", "'", "''") & "'"
    End Function

    ''' <summary>The description of a code in codetable; True when found.</summary>
    Public Function GetCodeDscp(ByVal codeType As String, ByVal code As String, ByRef dscp As String) As Boolean
        Dim rs As FitsRS = CType(goFC, FitsConnection).Query("select dscp from codetable where codetype = @p0 and code = @p1", codeType, code)
        If rs.EOF Then Return False
        dscp = rs("dscp")
        Return True
    End Function

    ''' <summary>The value of a parameter in param; True when found.</summary>
    Public Function GetParamValue(ByVal name As String, ByRef value As String) As Boolean
        Dim rs As FitsRS = CType(goFC, FitsConnection).Query("select paramvalue from param where paramname = @p0", name)
        If rs.EOF Then Return False
        value = rs("paramvalue")
        Return True
    End Function
End Module
