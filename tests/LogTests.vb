Imports System.IO

Public Class LogTests
    ''' <summary>Raises a control's event as a user's click or double-click does.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal onEvent As String)
        ' Calls the protected On-method by name through reflection, which runs the handlers the
        ' form attached. A name that matches no Control method makes GetMethod return Nothing, and
        ' Invoke then throws.
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>Double-clicks the label: the file opens in a window showing its text, or, when it
    ''' is missing, lblMsg says so.</summary>
    Private Shared Sub AssertOpensOrReports(ByVal frm As fmAP105, ByVal lbl As Label, ByVal file As String, ByVal text As String)
        Raise(lbl, "OnDoubleClick")
        ' Single fails the test unless exactly one open window has the file's path as its caption,
        ' which OpenTxtFile sets.
        Dim viewer As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = file)
        ' The viewer's only control is the read-only text box that holds the file's text.
        Assert.Contains(text, viewer.Controls(0).Text)
        viewer.Close()

        ' With the file gone, the second double-click takes the missing-file branch instead of
        ' opening a viewer.
        IO.File.Delete(file)
        Raise(lbl, "OnDoubleClick")
        Assert.Equal("沒找到檔案:" & file, frm.lblMsg.Text)
    End Sub

    <Fact>
    Public Sub DateOpensTheLogWithTheVersionLine()
        TestDB.Create()
        ' With the log deleted, the version line can only have been written after this point,
        ' while the form opened.
        IO.File.Delete(gLOGFile)
        Using frm As fmAP105 = TestDB.OpenForm()
            AssertOpensOrReports(frm, frm.lblDate, gLOGFile, "AP105: U.211227")
        End Using
    End Sub

    <Fact>
    Public Sub ModeOpensTheErrorFile()
        TestDB.Create()
        ' Fills the error file beforehand so that the viewer has known text to show.
        IO.File.WriteAllText(gERRFile, "PrintMenu: 5 failed")
        Using frm As fmAP105 = TestDB.OpenForm()
            AssertOpensOrReports(frm, frm.lblMode, gERRFile, "PrintMenu: 5 failed")
        End Using
    End Sub

    <Fact>
    Public Sub ProgIDShowsTheUpdateDateThenOnClickTheCreationTime()
        TestDB.Create()
        Using frm As fmAP105 = TestDB.OpenForm()
            Assert.Equal(App.UpdateDate, frm.ToolTip1.GetToolTip(frm.lblProgID))
            Raise(frm.lblProgID, "OnClick")
            ' After the click the tooltip shows the executable's creation time, turned into text
            ' by CStr in the current culture.
            Assert.Equal(CStr(IO.File.GetCreationTime(IO.Path.Combine(Application.StartupPath, "AP105.exe"))),
                         frm.ToolTip1.GetToolTip(frm.lblProgID))
        End Using
    End Sub

    <Fact>
    Public Sub ErrorProcWritesTheErrorAndTheProgramGoesOn()
        TestDB.Create()
        TestDB.AddType(101, "主餐", "", "")
        ' Dropping the table makes the print's query fail, so the error path runs instead of the
        ' preview.
        TestDB.Exec("drop table menuitem")
        IO.File.Delete(gERRFile)
        Using frm As fmAP105 = TestDB.OpenForm()
            Dim p As New Preview(Sub() frm.cmdPrint.PerformClick())

            ' Preview closes exactly one window that is not a preview, namely ErrorProc's message,
            ' and the form stays open afterwards.
            Assert.Single(p.Others)
            Dim err As String = IO.File.ReadAllText(gERRFile)
            Assert.Contains("PrintMenu", err)
            Assert.Contains("relation ""menuitem"" does not exist", err)
            Assert.True(frm.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RecordsetExportsWriteItsRows()
        TestDB.Create()
        ' The quote in K1's text checks that quotes are doubled, and K2's NULL checks that it is
        ' written as "".
        TestDB.Exec("insert into codetable values ('KPTYPE', @p0, @p1), ('KPTYPE', @p2, null)", "K1", "熱""廚", "K2")
        Dim rs As FitsRS = goFC.Execute("select code, dscp from codetable order by code")
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "export.txt")

        ' Execute leaves the set on its first row, K1, which WriteToLine reads.
        Assert.Equal("""K1"",""熱""""廚""", rs.WriteToLine())
        Assert.Equal("K1|熱""廚", rs.WriteToLine(False, "|"))

        ' The tab-separated unquoted write with the table name replaces the file, and the CSV
        ' write appends, so four lines are read back. K2's NULL leaves an empty last field.
        Assert.True(rs.WriteToFile(file, "codetable", False, False, vbTab))
        Assert.True(rs.WriteToCSV(file, "", True))
        Assert.Equal({"codetable" & vbTab & "K1" & vbTab & "熱""廚", "codetable" & vbTab & "K2" & vbTab,
                      """K1"",""熱""""廚""", """K2"","""""}, IO.File.ReadAllLines(file))

        Assert.True(rs.WriteToFile(file, Text.Encoding.Unicode, "", False, False))
        Assert.Equal("K1,熱""廚" & Environment.NewLine & "K2," & Environment.NewLine, IO.File.ReadAllText(file, Text.Encoding.Unicode))
        ' Encoding.Unicode is UTF-16 little-endian, and the new file starts with its byte-order
        ' mark, whose first byte is &HFF.
        Assert.Equal(&HFF, IO.File.ReadAllBytes(file)(0))

        ' A path under an existing file cannot be created, and WriteToCSV reports that as False
        ' instead of throwing.
        Assert.False(rs.WriteToCSV(Path.Combine(file, "no", "such.csv")))
    End Sub
End Class
