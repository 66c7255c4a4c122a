''' <summary>
''' Checks the menu form's three printouts against one fixed menu: the full menu, its 8 cm form and
''' the item-code check list. Each test rebuilds the database with TestDB.Create and AddMenu, so no
''' test sees another's rows. Preview is handed a button click, and the assertions read its Lines,
''' Text, Others and Device.
''' </summary>
Public Class PrintTests
    <Fact>
    Public Sub PrintGivesEachCategoryWithItsItemsAndOptions()
        TestDB.Create()
        TestDB.AddMenu()
        Using frm As fmAP105 = TestDB.OpenForm()
            Dim p As New Preview(Sub() frm.cmdPrint.PerformClick())

            Assert.Empty(p.Others)
            ' Item 900 (隱藏) is left out, the option 加蛋 (type O) follows 牛排, and 魚排 shows (時價); the
            ' last column is code-itemType, e.g. C02-S1.
            Assert.Equal({"MENU", "No.#主餐####備註", "1#牛排#300###C02-S1", "#加蛋#10###O", "2#魚排(時價)#250###C01-N", "",
                          "No.#飲料#S#L##備註", "1#紅茶#30#40##D01-N", "", "No.#空類別####備註", ""}, p.Lines)
            ' Text has this row with tabs where Lines shows '#'.
            Assert.Contains("1" & vbTab & "牛排" & vbTab & "300", p.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintTypeAddsTheNotesAndTheKitchenDepartments()
        TestDB.Create()
        TestDB.AddMenu()
        Using frm As fmAP105 = TestDB.OpenForm()
            frm.chkPrintType.Checked = True
            Dim p As New Preview(Sub() frm.cmdPrint.PerformClick())

            ' Notes come in note-number order, so A (1) precedes B (2) though B was inserted
            ' first; K9 has no codetable row, so it shows only N-K9.
            Assert.Equal({"MENU", "No.#主餐####備註", "口味備註:[A/B]", "1#牛排#300###S1-熱廚K1", "#加蛋#10###O-熱廚K1",
                          "2#魚排(時價)#250###N-K9", "", "No.#飲料#S#L##備註", "1#紅茶#30#40##N-吧台K2", "",
                          "No.#空類別####備註", ""}, p.Lines)
        End Using
    End Sub

    <Fact>
    Public Sub Print8cmJoinsThePricesThatHaveACaption()
        TestDB.Create()
        TestDB.AddMenu()
        ' No installed printer has this name; Finally deletes the setting so later tests don't see
        ' it.
        SaveSetting("AP7", "KP", "CPrinter", "NoSuchPrinter")
        Try
            Using frm As fmAP105 = TestDB.OpenForm()
                Dim p As New Preview(Sub() frm.cmdPrintS.PerformClick())

                Assert.Empty(p.Others)
                ' Prices join with '/' only under captions: 飲料 has S and L, giving 30/40, while 主餐
                ' shows one price under 價格.
                Assert.Equal({"", "[主餐]#價格#備註", "牛排#300#C02-S1", "加蛋#10#O", "魚排(時價)#250#C01-N",
                              "", "[飲料]#S/L#備註", "紅茶#30/40#D01-N", "", "[空類別]#價格#備註"}, p.Lines)
                Assert.Contains("類別編號: 101-主餐", p.Text)
                ' A printer that is not installed is not used.
                Assert.Equal("", p.Device)
            End Using
        Finally
            DeleteSetting("AP7", "KP", "CPrinter")
        End Try
    End Sub

    <Fact>
    Public Sub CheckListSortsItemsByCodeAndLeavesOutEmptyCategories()
        TestDB.Create()
        TestDB.AddMenu()
        Using frm As fmAP105 = TestDB.OpenForm()
            Dim p As New Preview(Sub() frm.cmdCheckItemCodeRpt.PerformClick())

            Assert.Empty(p.Others)
            ' Sorting by code puts C01 魚排 before C02 牛排; item 900 appears here, and 空類別 gets no
            ' heading.
            Assert.Equal({"單品代碼檢查表", "類別:主餐", "品項#代碼", "魚排#C01", "牛排#C02", "隱藏#C99",
                          "類別:飲料", "品項#代碼", "紅茶#D01"}, p.Lines)
            Assert.True(frm.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SelectedOnlyPrintsOnlyTheSelectedCategories()
        TestDB.Create()
        TestDB.AddMenu()
        Using frm As fmAP105 = TestDB.OpenForm()
            Dim grid As DataGridView = DirectCast(frm.fgMenu.Controls(0), DataGridView)
            grid.ClearSelection()
            ' Grid row 1 holds 飲料, the second category.
            grid.Rows(1).Selected = True
            frm.chkSelect.Checked = True

            Dim menu As New Preview(Sub() frm.cmdPrint.PerformClick())
            Dim menu8cm As New Preview(Sub() frm.cmdPrintS.PerformClick())
            Dim checkList As New Preview(Sub() frm.cmdCheckItemCodeRpt.PerformClick())

            Assert.Contains("No.#飲料#S#L##備註", menu.Lines)
            Assert.Contains("[飲料]#S/L#備註", menu8cm.Lines)
            Assert.Contains("類別:飲料", checkList.Lines)
            For Each p As Preview In {menu, menu8cm, checkList}
                ' No output may name an unselected category.
                Assert.DoesNotContain(p.Lines, Function(l) l.Contains("主餐") OrElse l.Contains("空類別"))
            Next
        End Using
    End Sub
End Class
