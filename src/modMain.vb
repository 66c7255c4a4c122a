Imports System.Configuration
Imports System.IO

''' <summary>
''' The start: one copy only, the settings, the database and the globals, then the main window.
''' </summary>
Module modMain
    Public Sub Main()
        If App.PrevInstance Then
            MsgBox(_T("程式已在執行中"), MsgBoxStyle.Exclamation, App.EXEName)
            Exit Sub
        End If
        InitApp(ConfigurationManager.ConnectionStrings("AP105").ConnectionString, ConfigurationManager.AppSettings("StoreID"))
        Application.Run(New fmAP105)
    End Sub

    ''' <summary>Opens the database into goFC and sets the globals.</summary>
    Public Sub InitApp(ByVal psConnStr As String, ByVal psStoreID As String)
        goFC = New FitsConnection(psConnStr)
        gStoreID = psStoreID
        gUserID = Environment.UserName
        gOPDate = Format(Date.Now, gCalendar)
        gLOGFile = Path.Combine(App.Path, App.EXEName & ".log")
        gERRFile = Path.Combine(App.Path, App.EXEName & ".err")
    End Sub
End Module
