' Loads the menu types from the menutype table into the fgMenu grid when the form is built, then
' prints three reports from those grid rows: a landscape two-column menu, a compact three-column
' menu, and an item-code checklist. Each report walks the grid rows from row 1 and skips
' unselected rows when chkSelect is checked. For each type number it queries MENUITEM and,
' depending on chkPrintType and the item type, MenuNote or sub-option items. Every printed line is
' written to the preview with Paragraph or AddTable and also passed to vspr.AddFGLine. The FGMENU_
' column constants must follow the column order of the select in initForm.
Imports C1.Win.C1FlexGrid.Classic

Public Class fmAP105
    ''' <summary>
    ''' Version tag shown in lblMsg and written to the log when initForm runs.
    ''' </summary>
    Dim msVER_ID As String = "U.211227"
    Const mcAUTONOTE_TYPE As Integer = 1001

    Private FFGITEM As FitsGrid
    ' One tooltip for lblProgID, so that a click replaces the text shown at start.
    Friend ToolTip1 As New ToolTip
    Dim msSQLMenuItem As String
    Dim mvSQLMenuItemExt As String

    ''' <summary>
    ''' Filled in initForm from the CustItemRemark parameter, trimmed, or set to empty when the
    ''' parameter is not found.
    ''' </summary>
    Dim mvCustItemRemark As String

    ''' <summary>
    ''' Grid column indexes follow the select list in initForm (rno, typeno, typename, price1cap,
    ''' price2cap, price3cap, discount, remark, filedate, upddate), so discount is 6 and remark is 7
    ''' even though they are declared in the other order.
    ''' </summary>
    Const FGMENU_Rno As Integer = 0
    Const FGMENU_TypeNo As Integer = 1
    Const FGMENU_TypeName As Integer = 2
    Const FGMENU_Price1Cap As Integer = 3
    Const FGMENU_Price2Cap As Integer = 4
    Const FGMENU_Price3Cap As Integer = 5
    Const FGMENU_Remark As Integer = 7
    Const FGMENU_discount As Integer = 6
    Const FGMENU_filedate As Integer = 8
    Const FGMENU_upddate As Integer = 9

    ''' <summary>
    ''' Builds the grid and labels once, called from New after InitializeComponent. The sizer is
    ''' turned off and the wait cursor is shown while loading; both are restored at the end of the
    ''' normal path.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1

        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        DoEvents()
        Dim FFGMENU As FitsGrid
        ' lblProgID shows App.UpdateDate as its tooltip until a click on it replaces the text in
        ' lblProgID_Click.
        ToolTip1.SetToolTip(Me.lblProgID, App.UpdateDate)

        Call initCaption(Me, blnLoadLang:=False)

        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID
        lblMsg.Text = msVER_ID
        WriteLog(App.EXEName & ": " & msVER_ID)
        ' The timer is set to one second but left off here; while it runs, Timer1_Tick overwrites
        ' lblMode with the clock.
        Timer1.Interval = 1000
        Timer1.Enabled = False

        '--- set init form property
        Call initCaption(Me, blnLoadLang:=False)

        lblDate.Text = Format(Date.Now, gCalendar)
        lblMode.Text = gUserID
        Me.Text = ""

        ' The order by typeno sets the grid row order, and every report prints the types in grid
        ' row order.
        vSQL = "select rno, typeno, typename, price1cap, price2cap, price3cap, discount "
        vSQL &= " , remark, filedate, upddate "
        vSQL &= " from menutype "
        vSQL &= " order by typeno "
        FFGMENU = New FitsGrid(fgMenu)
        With FFGMENU
            ' The format string gives the ten column captions separated by "|", matching the ten
            ' selected fields; a leading "^" centers that column.
            .FormatString = _T("序號|^編號|類別|價格標示|價格標示2|價格標示3|^折扣|備註說明|建檔日期|修改日期")
            .ExplorerBar = ExplorerBarSettings.flexExNone
            ' List-box selection lets the user mark several rows independently, which the reports
            ' check with IsSelected when chkSelect is checked.
            .SelectionMode = SelModeSettings.flexSelectionListBox
            .Editable = EditableSettings.flexEDKbdMouse
            ' rno is loaded but hidden, so the visible columns start at the type number.
            .ColHidden(FGMENU_Rno) = True
            .LoadFG(vSQL)
            .AutoSize(0, -1)
        End With

        ' GetParamValue returns False when the parameter is missing, and the remark setting then
        ' falls back to an empty string.
        If Not GetParamValue("CustItemRemark", mvCustItemRemark) Then
            mvCustItemRemark = ""
        Else
            mvCustItemRemark = Trim(mvCustItemRemark)
        End If

        Me.Cursor = Cursors.Default
        ' Index 1 is the second tab page, so only the first page stays visible.
        TabPage.TabPages.Item(1).TabVisible = False
        DoEvents()

        C1SizerLight1.Enabled = True

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("initForm")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' A double-click on the date label opens the log file gLOGFile. When the file is absent, the
    ''' missing path is shown in lblMsg.
    ''' </summary>
    Private Sub lblDate_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo L1
        Dim s1 As String = ""
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            s1 = _T("沒找到檔案:") & gLOGFile
            Call DisplblMsg(lblMsg, s1)
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblDate_DoubleClick")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Same as the date label, but for the error file gERRFile.
    ''' </summary>
    Private Sub lblMode_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo L1
        Dim s1 As String = ""
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            s1 = _T("沒找到檔案:") & gERRFile
            Call DisplblMsg(lblMsg, s1)
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblMode_DoubleClick")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Two "-" arguments clear fgMenu down to its header row. Any other pair appends a row whose
    ''' tab-separated timestamp, type and message fill the first three cells, and also writes the
    ''' pair to the log.
    ''' </summary>
    Private Sub writeFG(ByVal psType As String, ByVal psMessage As String)
        On Error GoTo L1
        '--
        If psType = "-" And psMessage = "-" Then
            fgMenu.Rows = 1
            Exit Sub
        End If
        Dim s As String
        s = Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbTab & psType & vbTab & psMessage
        fgMenu.AddItem(s)
        WriteLog(psType & ":" & psMessage)
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("writeFG")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, not only this form.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        End
    End Sub

    Private Sub fmAP105_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Each tick replaces the user ID that initForm put in lblMode with the current time as
    ''' HH:mm:ss.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim sDate As String
        sDate = Format(Now, "HH:mm:ss")
        lblMode.Text = sDate

    End Sub

    Private Sub cmdViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1
        Dim vspath As String
        vspath = System.Windows.Forms.Application.StartupPath
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdViewLog_Click")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Sets the tooltip to the creation time of the running executable. The file is found by
    ''' joining the startup folder with the file name of the executing assembly.
    ''' </summary>
    Private Sub lblProgID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblProgID.Click
        On Error GoTo L1
        Dim vsDirectory As String
        Dim vsFilePath As String
        Dim vsFilename As String
        Dim vsInfo As System.IO.FileInfo
        vsDirectory = System.Windows.Forms.Application.StartupPath
        vsFilePath = System.Reflection.Assembly.GetExecutingAssembly.Location
        vsFilename = System.IO.Path.GetFileName(vsFilePath)
        vsInfo = My.Computer.FileSystem.GetFileInfo(vsDirectory & "\" & vsFilename)
        ToolTip1.SetToolTip(lblProgID, vsInfo.CreationTime)

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("lblProgID_Click")
        GoTo L0
        Resume Next
    End Sub

    Private Sub cmdExec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub cmdViewLog_Click_1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub


    ''' <summary>
    ''' InitializeComponent must run first, because initForm reads and sets the designer controls
    ''' and fills fgMenu.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Call initForm()
    End Sub


    ''' <summary>
    ''' Errors thrown while building the landscape menu are reported here under this handler's name.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo L1
        PrintMenu()
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPrint_Click")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Landscape two-column menu. For each type it prints a header row (type name and three price
    ''' captions), an optional flavour-note line, then the items in ItemNo order. Items of type S1,
    ''' SN or MM are each followed by their sub-options.
    ''' </summary>
    Private Sub PrintMenu()
        Dim x As Object
        Dim vspr As frmVSPBlank
        Dim vTitle As Object
        Dim s As Object
        Dim rs As FitsRS, rs2 As FitsRS
        Dim vPrice1Cap, vItemCode, vItemNo, vItemName, vPrice1, vPrice2 As Object
        Dim vPrice3, vTypeName As Object
        Dim cap2, cap3, vTypeNo, vPrice2Cap, vPrice3Cap, vKP, vKP2 As Object
        Dim vItemType, vKPType As Object
        Dim vOpenCode As Object
        Dim vSubName, vSubKP, vSubPrice, vSubType As String
        On Error GoTo L1

        vspr = New frmVSPBlank
        vspr.ResetPage(10)
        With vspr.vsp
            .Orientation = VSPrinter8Lib.OrientationSettings.orLandscape
            Console.WriteLine("Docname:" & .DocName)
            .Columns = 2
            .PageBorder = VSPrinter8Lib.PageBorderSettings.pbAll
            .Footer = _T("列印日期") & ": " & Date.Now
            .LineSpacing = 120
            .SpaceBefore = 70
            .HdrFontSize = 8

        End With
        vspr.fvHeader = "MENU"

        ' TableSep is set right after StartDoc and applies to every AddTable below: "#" separates
        ' cells and ";" ends a row, which is why every row string is built that way.
        vspr.vsp.StartDoc()
        With vspr.vsp
            .TableSep = "#;"
        End With

        vTitle = "MENU"
        With vspr.vsp
            Console.WriteLine("Docname:" & .DocName)
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
            .FontName = _T("新細明體")
            .FontSize = 20
            .FontBold = True
            .Paragraph = CStr(vTitle)
            ' Each printed line is also passed to AddFGLine alongside the preview output.
            vspr.AddFGLine(vTitle)

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustMiddle
            ' Six column widths for the type header row: the first cell holds the literal "No.",
            ' followed by the type name, three price captions and a remark caption; "^" centers
            ' columns two to six.
            cap2 = "600#^2500#^1000#^1000#^1000#^1400;"

            '-- print each item
            For x = 1 To fgMenu.Rows - 1
                ' Skipped types jump to label 55, which still adds an empty AddFGLine, so each
                ' unselected type adds one blank line there.
                If chkSelect.Checked And Not fgMenu.IsSelected(x) Then
                    '-- just scan thru the line until the selected checked.
                    GoTo 55
                End If

                vTypeNo = fgMenu.Item(x, FGMENU_TypeNo)
                vTypeName = fgMenu.Item(x, FGMENU_TypeName)

                vPrice1Cap = fgMenu.Item(x, FGMENU_Price1Cap)
                vPrice2Cap = fgMenu.Item(x, FGMENU_Price2Cap)
                vPrice3Cap = fgMenu.Item(x, FGMENU_Price3Cap)

                ' Example: type "Drinks" with captions "S", "M" and "L" gives "No.#Drinks#S#M#L#"
                ' followed by the remark caption and ";".
                s = "No.#" & vTypeName
                s = s & "#" & vPrice1Cap
                s = s & "#" & vPrice2Cap
                s = s & "#" & vPrice3Cap
                s = s & _T("#備註;")

                vspr.AddFGLine(s)
                .CurrentY = .CurrentY + 200
                .FontSize = 14
                .FontBold = True
                .FontItalic = False
                .AddTable(CStr(cap2), "", CStr(s))

                'print 口味備註 first line
                If chkPrintType.Checked Then
                    .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustMiddle
                    .FontSize = 11
                    .FontBold = False
                    s = _T("口味備註:[")

                    ' Val turns the grid text into a number, so the type number goes into the SQL
                    ' without quotes.
                    vSQL = "Select * from MenuNote" & _
                        " Where TypeNo = " & Val(vTypeNo)
                    vSQL &= " Order By ListNo"
                    rs = goFC.Execute(vSQL)

                    ' Notes are joined with "/" and the trailing slash is cut off before "];"
                    ' closes the bracket. For example, notes "hot" and "iced" end as "hot/iced];".
                    ' When the type has no notes, no line is printed.
                    If Not rs.EOF Then
                        Do While Not rs.EOF
                            s = s & rs.Item("ItemNote") & "/"
                            rs.MoveNext()
                        Loop
                        s = LeftFS(s, Len(s) - 1) & "];"

                        ' One left-aligned column 7500 wide holds the whole note line.
                        .AddTable("<7500", "", CStr(s))
                        vspr.AddFGLine(s)
                        .CurrentY = .CurrentY + 50

                    End If
                    .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustMiddle

                End If


                vSQL = "select * "
                vSQL &= " FROM MENUITEM"
                vSQL &= " Where TypeNo = " & Val(vTypeNo)
                '-- by sequence
                vSQL &= " order by ItemNo "
                rs2 = goFC.Execute(vSQL)
                Do While Not rs2.EOF
                    vItemName = rs2.Item("ItemName") & ""
                    vItemNo = rs2.Item("ItemNo") & ""
                    vItemCode = rs2.Item("ItemCode") & ""
                    vOpenCode = rs2.Item("OpenCode") & ""
                    vPrice1 = Val(rs2.Item("Price1") & "")
                    vPrice2 = Val(rs2.Item("Price2") & "")
                    vPrice3 = Val(rs2.Item("Price3") & "")

                    ' ItemNo 900 and above is never printed. MoveNext must run before Continue Do,
                    ' or the loop would stay on the same record.
                    If 900 <= Val(rs2.Item("ItemNo") & "") Then
                        rs2.MoveNext()
                        Continue Do
                    End If
                    ' A price of 0 or 0.01 prints as an empty cell; Price1 is always printed as
                    ' its number.
                    If vPrice2 = 0 Or vPrice2 = 0.01 Then vPrice2 = ""
                    If vPrice3 = 0 Or vPrice3 = 0.01 Then vPrice3 = ""

                    s = vItemNo & "#" & vItemName
                    ' An OpenCode of "Y" appends the bracketed marker after the item name.
                    If vOpenCode = "Y" Then
                        s = s & _T("(時價)")
                    End If
                    s = s & "#" & vPrice1

                    s = s & "#" & vPrice2
                    s = s & "#" & vPrice3
                    vItemType = rs2.Item("ItemType") & ""
                    If chkPrintType.Checked Then
                        vKPType = rs2.Item("KPType") & ""

                        ' GetCodeDscp looks up the KPType code in the KPTYPE list. When found, the
                        ' cell gets the description followed by the code; otherwise just the code;
                        ' any non-empty result gets a leading "-". For example, code "K1" with
                        ' description "Bar" gives "-BarK1".
                        If Not GetCodeDscp("KPTYPE", CStr(vKPType), vKP) Then
                            vKP = vKPType
                        Else
                            vKP = vKP & vKPType
                        End If

                        If vKP <> "" Then
                            vKP = "-" & vKP
                        End If

                        s = s & "#" & vItemType & vKP
                    Else
                        ' Without chkPrintType, the last cell is ItemCode, "-", ItemType.
                        s = s & "#" & vItemCode & "-" & vItemType
                    End If
                    s = s & ";"

                    ' The three price columns are right-aligned (">") and the item number is
                    ' centered.
                    cap3 = "^600#2500#>1000#>1000#>1000#1400;"
                    .FontSize = 12
                    .FontBold = False
                    .FontItalic = False
                    .AddTable(CStr(cap3), "", CStr(s))
                    vspr.AddFGLine(s)

                    '-- print S1 option
                    Select Case vItemType
                        Case "S1", "SN", "MM"
                            vSQL = "Select * From MenuItem"
                            vSQL &= " Where TypeNo >= " & 2101
                            vSQL &= "   and Remark = " & QuotStr(CStr(vItemName))
                            vSQL &= " order by TypeNo, CtrlFlag, itemno"
                            rs = goFC.Execute(vSQL)
                            Do While Not rs.EOF
                                vSubName = rs.Item("ItemName") & ""
                                vSubType = rs.Item("ItemType") & ""
                                vSubPrice = rs.Item("Price1") & ""
                                vSubKP = rs.Item("KPType") & ""
                                ' Only a Price1 text of exactly "0" is blanked, since this is a
                                ' string comparison.
                                If vSubPrice = "0" Then
                                    vSubPrice = ""
                                End If
                                ' The empty first cell leaves the item-number column blank, so
                                ' sub-options sit under their parent. Columns four and five are
                                ' always empty.
                                s = "#"
                                '-- Item
                                s = s & vSubName & "#"
                                s = s & vSubPrice & "#"
                                s = s & "" & "#"
                                s = s & "" & "#"
                                If chkPrintType.Checked Then
                                    If GetCodeDscp("KPTYPE", vSubKP, vKP2) Then
                                        vSubKP = vKP2 & vSubKP
                                    End If
                                    If vSubKP <> "" Then
                                        vSubKP = "-" & vSubKP
                                    End If

                                    s = s & vSubType & vSubKP & ";"
                                Else
                                    s = s & vSubType & ";"
                                End If
                                'print item
                                .AddTable("^600#>2500#>1000#>1000#>1000#1400;",
                                          "",
                                          CStr(s))
                                vspr.AddFGLine(s)
                                rs.MoveNext()
                            Loop
                    End Select

                    rs2.MoveNext()
                Loop

55:             '-- skip condition
                vspr.AddFGLine("")
            Next x

        End With

        ' EndDoc closes the document before the preview dialog opens. The normal path then falls
        ' into L0, so vspr is disposed after both success and error.
        vspr.vsp.EndDoc()
        vspr.ShowDialog()
L0:
        On Error Resume Next
        vspr.Dispose()

        Exit Sub
L1:
        ErrorProc("fmBK0105_PrintMenu")
        GoTo L0
        Resume Next
    End Sub

    '-----------------------------------------------------------------------'
    'Print Condition - Menu by Type'
    '-----------------------------------------------------------------------'
    Private Sub cmdPrintS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintS.Click
        On Error GoTo L1
        PrintMenu8cm()
L0:
        On Error Resume Next
        Exit Sub
L1:
        Call ErrorProc("cmdPrintS_Click")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Compact menu sent to the printer named in setting AP7/KP/CPrinter. Each selected type gets a
    ''' centered title, optional notes, and a three-column table whose price cell joins only the
    ''' prices that have a caption.
    ''' </summary>
    Private Sub PrintMenu8cm()
        Dim x, vKP As Object
        Dim vspr As frmVSPBlank
        Dim s As Object
        Dim rs As FitsRS, rs2 As FitsRS
        Dim vPrice1Cap, vKPType, vItemCode, vItemName, vPrice1, vPrice2 As Object
        Dim vPrice3, vTypeName As Object
        Dim cap2, vTypeNo, vPrice2Cap, vPrice3Cap As Object
        Dim vItemType, vOpenCode As Object
        Dim vSubName, vSubKP, vSubPrice, vSubType As String
        Dim vcPrinter As String

        Dim vKP1, vKP2 As Object
        On Error GoTo L1

        ' GetSetting returns an empty string when the key is missing. In that case, or when the
        ' printer is not installed, the preview keeps its default device.
        vcPrinter = GetSetting("AP7", "KP", "CPrinter")

        vspr = New frmVSPBlank
        vspr.ResetPage(10)


        vspr.fvHeader = "MENU"
        If vcPrinter <> "" Then
            If vspr.IsPrinterInstalled(vcPrinter) Then
                vspr.vsp.Device = vcPrinter
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        With vspr.vsp
            .MarginLeft = 300
            .MarginTop = 700
            .StartDoc()
            .TableSep = "#;"
            .FontBold = True
            .FontSize = 12
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
            ' Page heading uses the store ID and gOPDate, not the current clock.
            .Paragraph = "MENU - " & gStoreID
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
            .Paragraph = _T("列印日期: ") & gOPDate
            .FontBold = False
            .FontSize = 9
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom


            '-- print each item
            For x = 1 To fgMenu.Rows - 1
                ' Skipped types jump to label 54, which prints nothing, so unlike PrintMenu no
                ' blank line is added.
                If chkSelect.Checked And Not fgMenu.IsSelected(x) Then
                    '-- just scan thru the line until the selected checked.
                    GoTo 54
                End If


                vTypeNo = fgMenu.Item(x, FGMENU_TypeNo)
                vTypeName = fgMenu.Item(x, FGMENU_TypeName)

                vPrice1Cap = Trim(fgMenu.Item(x, FGMENU_Price1Cap))
                vPrice2Cap = Trim(fgMenu.Item(x, FGMENU_Price2Cap))
                vPrice3Cap = Trim(fgMenu.Item(x, FGMENU_Price3Cap))

                .CurrentY = .CurrentY + 200
                vspr.AddFGLine("")
                .MarginLeft = 300
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
                .FontBold = True
                s = _T("類別編號: ") & vTypeNo & "-" & vTypeName
                .Paragraph = CStr(s)
                .CurrentY = .CurrentY + 50

                'print 口味備註 first line
                If chkPrintType.Checked Then
                    .FontBold = False
                    s = _T("口味備註:[")
                    vSQL = "Select * from MenuNote" & _
                        " Where TypeNo = " & ValFS(CStr(vTypeNo))
                    vSQL &= " Order By ListNo"
                    rs = goFC.Execute(vSQL)

                    If Not rs.EOF Then
                        Do While Not rs.EOF
                            s = s & rs.Item("ItemNote") & "/"
                            rs.MoveNext()
                        Loop
                        ' Same note join as PrintMenu, but closed with "]" and printed as a
                        ' paragraph instead of a table row.
                        s = LeftFS(s, Len(s) - 1) & "]"
                        .Paragraph = CStr(s)
                        vspr.AddFGLine(s)

                        .CurrentY = .CurrentY + 50

                    End If

                End If

                '--------------------------------------------------------'
                .MarginLeft = 300
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
                .FontBold = False
                .FontSize = 9
                '-- MATCH OUR REPORT ON THE TOP OF THE PAGE
                cap2 = "^1600#>1200#<900;"
                ' Example: type "Noodles" with captions "S", "L" and "" gives "[Noodles]#S/L#"
                ' followed by the remark caption and ";". An empty Price1Cap is replaced by the
                ' default price caption.
                s = "[" & vTypeName & "]#"
                If vPrice1Cap = "" Then
                    s = s & _T("價格")
                Else
                    s = s & vPrice1Cap
                End If
                If vPrice2Cap <> "" Then
                    s = s & "/" & vPrice2Cap
                End If
                If vPrice3Cap <> "" Then
                    s = s & "/" & vPrice3Cap
                End If

                s = s & _T("#備註;")
                .AddTable(CStr(cap2), "", CStr(s))
                vspr.AddFGLine(s)

                vSQL = "select * "
                vSQL &= " FROM MENUITEM"
                vSQL &= " Where TypeNo = " & ValFS(CStr(vTypeNo))
                '-- by sequence
                vSQL &= " order by ItemNo "
                rs2 = goFC.Execute(vSQL)
                Do While Not rs2.EOF
                    vItemName = rs2.Item("ItemName") & ""
                    vItemCode = rs2.Item("ItemCode") & ""

                    vOpenCode = rs2.Item("OpenCode") & ""
                    vPrice1 = ValFS(rs2.Item("Price1") & "")
                    vPrice2 = ValFS(rs2.Item("Price2") & "")
                    vPrice3 = ValFS(rs2.Item("Price3") & "")


                    ' Same rule as PrintMenu: ItemNo 900 and above is skipped after moving to the
                    ' next record.
                    If 900 <= ValFS(rs2.Item("ItemNo") & "") Then
                        rs2.MoveNext()
                        Continue Do
                    End If


                    If vPrice2 = 0 Or vPrice2 = 0.01 Then vPrice2 = ""
                    If vPrice3 = 0 Or vPrice3 = 0.01 Then vPrice3 = ""

                    vItemType = rs2.Item("ItemType") & ""
                    If chkPrintType.Checked Then
                        vKPType = rs2.Item("KPType") & ""

                        ' Here only the first three characters of the description are kept and no
                        ' "-" is added. For example, "Kitchen" with code "K1" gives "KitK1".
                        If Not GetCodeDscp("KPTYPE", CStr(vKPType), vKP) Then
                            vKP1 = vKPType
                        Else
                            vKP1 = LeftFS(vKP, 3) & vKPType
                        End If
                    Else
                        ' Without chkPrintType, the last cell joins ItemCode, the item's Remark,
                        ' "-" and ItemType.
                        vKP1 = vItemCode & rs2.Item("Remark") & "-" & vItemType
                    End If
                    cap2 = "<1600#>1200#<900;"
                    s = vItemName
                    If vOpenCode = "Y" Then
                        s = s & _T("(時價)")
                    End If


                    s = s & "#" & vPrice1
                    ' Price2 and Price3 are added only when their caption is non-empty, so the
                    ' cell lines up with the header. For example, prices 120 and 150 with captions
                    ' "S" and "L" give "120/150", and a blanked Price2 gives "120/".
                    If vPrice2Cap <> "" Then
                        s = s & "/" & vPrice2
                    End If
                    If vPrice3Cap <> "" Then
                        s = s & "/" & vPrice3
                    End If

                    s = s & "#" & vKP1 & ";"

                    .AddTable(CStr(cap2), "", CStr(s))
                    vspr.AddFGLine(s)

                    '-- print S1 option
                    Select Case vItemType
                        Case "S1", "SN", "MM"
                            vSQL = "Select * From MenuItem"
                            vSQL &= " Where TypeNo >= " & 2101
                            vSQL &= "   and Remark = " & QuotStr(CStr(vItemName))
                            vSQL &= " order by TypeNo, CtrlFlag, itemno"
                            rs = goFC.Execute(vSQL)
                            Do While Not rs.EOF
                                vSubName = rs.Item("ItemName") & ""
                                vSubType = rs.Item("ItemType") & ""
                                vSubPrice = rs.Item("Price1") & ""
                                vSubKP = rs.Item("KPType") & ""
                                '-- Item
                                s = ""
                                s = s & vSubName & "#"
                                If vSubPrice = "0" Then
                                    vSubPrice = ""
                                End If
                                s = s & vSubPrice & "#"
                                If chkPrintType.Checked Then
                                    If GetCodeDscp("KPTYPE", vSubKP, vKP2) Then
                                        vSubKP = vKP2 & vSubKP
                                    End If
                                    If vSubKP <> "" Then
                                        vSubKP = "-" & vSubKP
                                    End If

                                    s = s & vSubType & vSubKP & ";"
                                Else
                                    s = s & vSubType & ";"
                                End If
                                'print item
                                .AddTable(">1600#>1200#<900;",
                                          "",
                                          CStr(s))
                                vspr.AddFGLine(s)
                                rs.MoveNext()
                            Loop
                    End Select

                    rs2.MoveNext()
                Loop

54:             '-- skip condition
            Next x

            ' The cursor is reset before EndDoc on the normal path, and again at L0 for the error
            ' path.
            Me.Cursor = Cursors.Default
            .EndDoc()
        End With

        vspr.ShowDialog()
L0:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        vspr.Dispose()
        Exit Sub
L1:
        ErrorProc("PrintMenu8cm")
        GoTo L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Item-code checklist. For each selected type it lists item names with their codes, ordered by
    ''' itemCode, so equal codes print next to each other. The form is disabled while the document
    ''' is built and re-enabled at L0 on both paths.
    ''' </summary>
    Private Sub cmdCheckItemCodeRpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckItemCodeRpt.Click
        On Error GoTo L1

        Dim vspr As frmVSPBlank

        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False

        DoEvents()
        vspr = New frmVSPBlank

        Dim vcPrinter As Object
        ' Same printer choice as PrintMenu8cm. Doing it before StartDoc means the page width
        ' tested below comes from that device.
        vcPrinter = GetSetting("AP7", "KP", "CPrinter")
        If vcPrinter <> "" Then
            If vspr.IsPrinterInstalled(CStr(vcPrinter)) Then
                vspr.vsp.Device = CStr(vcPrinter)
            End If
        End If


        vspr.fvHeader = _T("單品代碼檢查表")
        vspr.fvProgID = App.EXEName & "(B)"
        vspr.ResetPage(2)

        Dim ss, sf, sLine As Object
        Dim vTypeNo, vTypeName As Object
        Dim rs As FitsRS
        Dim vItemName, vItemCode As Object
        With vspr.vsp
            .MarginLeft = 500
            .MarginRight = 500
            .PhysicalPage = True
            .TableSep = "#;"
            .StartDoc()
            .TableSep = "#;"

            ' A page wider than 5000 gets two columns with larger fonts; a narrower page gets one
            ' column at 12 and 8 points with a right-aligned code column.
            If .PageWidth > 5000 Then
                '2 columns
                .Columns = 2
                .FontSize = 14
                .FontBold = True
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
                .Paragraph = vspr.fvHeader
                vspr.AddFGLine(vspr.fvHeader)
                'Print Table Header
                .FontSize = 10
                sf = "<2500#<1800;"
                ss = _T("品項#代碼;")
            Else
                .Columns = 1
                .FontSize = 12
                .FontBold = True
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop
                .Paragraph = vspr.fvHeader
                vspr.AddFGLine(vspr.fvHeader)
                .FontSize = 8
                .FontBold = False
                sf = "1600#>1800;"
                ss = _T("品項#代碼;")

            End If
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
            For i1 As Integer = 1 To fgMenu.Rows - 1
                If chkSelect.Checked And Not fgMenu.IsSelected(i1) Then
                    '-- just scan thru the line until the selected checked.
                    GoTo 52
                End If
                vTypeNo = fgMenu.Item(i1, FGMENU_TypeNo)
                vTypeName = fgMenu.Item(i1, FGMENU_TypeName)

                '-- list all items
                vSQL = "select typeno , itemname , itemCode from menuitem "
                vSQL = vSQL & " where typeno = " & Val(vTypeNo)
                vSQL &= " order by  itemCode , itemno , itemname "
                rs = goFC.Execute(vSQL)
                '-- if no details, print next type
                If rs.EOF Then GoTo 52

                .CurrentY = .CurrentY + 300
                .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterBottom
                sLine = _T("類別:") & vTypeName
                .Paragraph = CStr(sLine)
                vspr.AddFGLine(sLine)

                .TextAlign = VSPrinter8Lib.TextAlignSettings.taJustBottom
                .CurrentY = .CurrentY + 50

                '------ col header ------------------
                .AddTable(CStr(sf), "", CStr(ss), "", "", True)
                vspr.AddFGLine(ss)

                Do While Not rs.EOF
                    vItemName = rs.Item("ItemName") & ""
                    vItemCode = rs.Item("ItemCode") & ""
                    sLine = vItemName & "#" & vItemCode & ";"
                    .AddTable(CStr(sf), CStr(ss), CStr(sLine), "", "", True)
                    vspr.AddFGLine(sLine)
                    rs.MoveNext()
                Loop

52:             '-- skip condition
            Next
            .EndDoc()
        End With

        Me.Cursor = Cursors.Default
        vspr.ShowDialog()

' Reached after both success and error, so the cursor, the form's Enabled state and the preview
' are always restored or released.
L0:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Me.Enabled = True
        vspr.Dispose()

        Exit Sub
L1:
        ErrorProc("cmdCheckItemCodeRpt_Click")
        GoTo L0
        Resume Next
    End Sub

End Class
