''' <summary>
''' Checks that a new form lists categories by type number: 102 is added before 101, yet row 1 holds
''' 101.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartListsTheCategoriesInTypeNoOrder()
        TestDB.Create()
        TestDB.AddType(102, "飲料", "S", "L")
        TestDB.AddType(101, "主餐", "", "")

        Using frm As New fmAP105
            ' A header row plus two categories.
            Assert.Equal(3, frm.fgMenu.Rows)
            Assert.Equal("101", frm.fgMenu(1, 1))
            Assert.Equal("主餐", frm.fgMenu(1, 2))
            Assert.Equal("飲料", frm.fgMenu(2, 2))
            Assert.True(frm.fgMenu.ColHidden(0))
            Assert.Equal(Format(Date.Now, "yyyy-MM-dd"), frm.lblDate.Text)
        End Using
    End Sub
End Class
