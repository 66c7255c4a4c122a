' Reports where the running executable lives, its assembly name, version and title, when its
' executable file was last written, and whether another process with the same name is running; all
' of these are read-only shared properties. A small exception type, carrying only a message,
' follows.
Imports System.IO
Imports System.Windows.Forms

Friend Class App

    Public Shared ReadOnly Property Path() As String
        Get
            Return Application.StartupPath
        End Get
    End Property


    Public Shared ReadOnly Property EXEName() As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property


    Public Shared ReadOnly Property Version() As String
        Get
            Return My.Application.Info.Version.ToString
        End Get
    End Property
    Public Shared ReadOnly Property Title() As String
        Get
            Return My.Application.Info.Title
        End Get
    End Property

    Public Shared ReadOnly Property UpdateDate() As String
        Get
            Dim fFile As FileInfo
            ' The path assumes the executable file is named after the assembly plus ".exe"; any
            ' other file name points at a different file.
            Dim strTemp As String = Path & "\" & EXEName & ".exe"
            fFile = New FileInfo(strTemp)
            Return Format(fFile.LastWriteTime, "yyyy-MM-dd HH:mm:ss")
        End Get
    End Property

    Public Shared ReadOnly Property PrevInstance() As Boolean
        Get
            Dim strExeName As String = EXEName
            ' The count includes this process itself, so more than one means another instance with
            ' the same name is running.
            If System.Diagnostics.Process.GetProcessesByName(strExeName).Length > 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
End Class

Friend Class CommException
    Inherits ApplicationException
    Public Sub New(ByVal Reason As String)
        MyBase.New(Reason)
    End Sub
End Class
