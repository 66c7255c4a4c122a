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
        NpgsqlConnection.ClearAllPools()
        Exec(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AP105.sql")))
        modMain.InitApp(ConnStr, "S001")
        ' The test host's folder is not the program's: the log and error files go beside the tests.
        gLOGFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AP105.log")
        gERRFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AP105.err")
    End Sub

    ''' <summary>The main window, shown, as the program opens it.</summary>
    Public Shared Function OpenForm() As fmAP105
        Dim frm As New fmAP105
        frm.Show()
        Return frm
    End Function

    ''' <summary>Runs psSQL with pvValues as its parameters @p0, @p1, ...</summary>
    Public Shared Sub Exec(ByVal psSQL As String, ByVal ParamArray pvValues() As Object)
        Call New FitsConnection(ConnStr).Query(psSQL, pvValues)
    End Sub

    Public Shared Sub AddType(ByVal typeNo As Integer, ByVal typeName As String, ByVal cap1 As String, ByVal cap2 As String)
        Exec("insert into menutype (typeno, typename, price1cap, price2cap, price3cap) values (@p0, @p1, @p2, @p3, '')",
             typeNo, typeName, cap1, cap2)
    End Sub

    Public Shared Sub AddItem(ByVal typeNo As Integer, ByVal itemNo As Integer, ByVal code As String, ByVal name As String,
                              ByVal openCode As String, ByVal price1 As Decimal, ByVal price2 As Decimal,
                              ByVal itemType As String, ByVal kpType As String, ByVal remark As String)
        Exec("insert into menuitem values (@p0, @p1, @p2, @p3, @p4, @p5, @p6, 0, @p7, @p8, @p9, '1')",
             typeNo, itemNo, code, name, openCode, price1, price2, itemType, kpType, remark)
    End Sub

    ''' <summary>Three categories, one without items; notes, kitchen codes (K9 without a
    ''' description), an S1 item with an option, an item at the market price and one numbered 900.</summary>
    Public Shared Sub AddMenu()
        AddType(101, "主餐", "", "")
        AddType(102, "飲料", "S", "L")
        AddType(103, "空類別", "", "")
        Exec("insert into menunote values (101, 2, @p0), (101, 1, @p1)", "B", "A")
        Exec("insert into codetable values ('KPTYPE', @p0, @p1), ('KPTYPE', @p2, @p3)", "K1", "熱廚", "K2", "吧台")
        AddItem(101, 2, "C01", "魚排", "Y", 250, 0.01D, "N", "K9", "")
        AddItem(101, 1, "C02", "牛排", "N", 300, 0, "S1", "K1", "")
        AddItem(101, 900, "C99", "隱藏", "N", 1, 0, "N", "", "")
        AddItem(102, 1, "D01", "紅茶", "N", 30, 40, "N", "K2", "")
        AddItem(2101, 1, "O01", "加蛋", "N", 10, 0, "O", "K1", "牛排")
    End Sub
End Class
