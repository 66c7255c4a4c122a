Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A scratch database made from src/AP105.sql, which the program's own start code opens. The
''' server is the one .ci/run starts; AP105_TEST_DB overrides the connection string.
''' </summary>
Public Class TestDB
    Public Shared ReadOnly ConnStr As String = If(Environment.GetEnvironmentVariable("AP105_TEST_DB"),
        "Host=127.0.0.1;Port=5432;Database=ap105test;Username=postgres;Password=postgres")

    ''' <summary>Makes the database anew and opens it as the program's start does.</summary>
    Public Shared Sub Create()
        Dim cs As New NpgsqlConnectionStringBuilder(ConnStr)
        Dim dbName As String = cs.Database
        cs.Database = "postgres"
        Using cn As New NpgsqlConnection(cs.ToString)
            cn.Open()
            Using cmd As New NpgsqlCommand("drop database if exists """ & dbName & """ with (force)", cn)
                cmd.ExecuteNonQuery()
                cmd.CommandText = "create database """ & dbName & """"
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Exec(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AP105.sql")))
        modMain.InitApp(ConnStr, "S001")
    End Sub

    ''' <summary>Runs psSQL with pvValues as its parameters @p0, @p1, ...</summary>
    Public Shared Sub Exec(ByVal psSQL As String, ByVal ParamArray pvValues() As Object)
        Using cn As New NpgsqlConnection(ConnStr)
            cn.Open()
            Using cmd As New NpgsqlCommand(psSQL, cn)
                For i As Integer = 0 To pvValues.Length - 1
                    cmd.Parameters.AddWithValue("p" & i, pvValues(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Shared Sub AddType(ByVal typeNo As Integer, ByVal typeName As String, ByVal cap1 As String, ByVal cap2 As String)
        Exec("insert into menutype (typeno, typename, price1cap, price2cap, price3cap) values (@p0, @p1, @p2, @p3, '')",
             typeNo, typeName, cap1, cap2)
    End Sub
End Class
