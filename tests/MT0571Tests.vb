''' <summary>
''' Runs MT0571 as a user does: the start, the print-range window on screen, its print button,
''' and what the preview window then shows.
''' </summary>
Public Class MT0571Tests
    Implements IDisposable

    ''' <summary>
    ''' The constructor runs again before every test, reloading the settings and the data file and
    ''' building a new window, so the changed globals, rows and print number from one test do not
    ''' carry into the next.
    ''' </summary>
    Public Sub New()
        sub初期処理()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because closing a form removes it from OpenForms during the
        ' loop.
        For Each frm In Application.OpenForms.Cast(Of Form).ToList
            frm.Close()
        Next
        ' sub初期処理 writes only the radio slots that RADIO rows name, so a group set by a test would
        ' otherwise stay on in the next test.
        gudtラジオボックス項目Data = New ラジオボックス項目(3) {}
    End Sub

    ' Clicks the print button of the window on screen; returns the document the preview shows.
    Private Shared Function fncPrint() As Document
        ' PerformClick runs sub印刷 before it returns; the progress window has been closed by then
        ' and the preview opened last.
        gFrmプリント範囲.btn印刷.PerformClick()
        Dim frmPreview As Form = Application.OpenForms.Cast(Of Form).Last
        Return frmPreview.Controls.OfType(Of Viewer.Viewer).Single.Document
    End Function

    Private Shared Function fncLines(ByVal doc As Document) As List(Of DocumentLine)
        Return doc.Pages.SelectMany(Function(lstPage) lstPage).ToList
    End Function

    Private Shared Function fncDetails(ByVal doc As Document) As List(Of DocumentLine)
        ' Detail lines are recognised by their last text, the registration kind, which ends in
        ' 緊急登録.
        Return fncLines(doc).Where(Function(line) line.Texts.Last.EndsWith("緊急登録")).ToList
    End Function

    ' The group headers are the lines that hold the column titles.
    Private Shared Function fncGroupHeaders(ByVal doc As Document) As List(Of DocumentLine)
        Return fncLines(doc).Where(Function(line) line.Texts.Contains("登録区分")).ToList
    End Function

    Private Shared Sub subAddRegistrations(ByVal intCount As Integer)
        For intI As Integer = 1 To intCount
            ' Rows are added by position in the TOUROKU column order; 40 of them push the report
            ' onto a second page.
            gobjCommDB.mdsDB.Tables("TOUROKU").Rows.Add(1, 4903000000000 + intI, "追加", 10, 100, 100, 150, 1, 20261220)
        Next
    End Sub

    <Fact>
    Public Sub Print_ListsEveryRegistrationGroupedByStore()
        gFrmプリント範囲.Show()
        Dim doc As Document = fncPrint()

        Dim lstDetail = fncDetails(doc)
        ' All kinds are ticked and every range is empty, so all six registrations in the data file
        ' print.
        Assert.Equal(6, lstDetail.Count)
        Assert.Equal({"1", "本店", "2026/12/01", "4901000000011", "緑茶 500ml", "10", "食品", "100", "東海食品", "1,200", "1,980", "発注緊急登録"},
                     lstDetail(0).Texts)
        Assert.Equal({"1,234,567", "1,500,000", "売上緊急登録"}, lstDetail(3).Texts.Skip(9))
        ' Supplier 300 is not in its master, so its name prints blank.
        Assert.Equal({"300", "", "800", "1,280", "発注緊急登録"}, lstDetail(5).Texts.Skip(7))
        Assert.Equal({"仕入緊急登録", "移動緊急登録", "夜間緊急登録"}, {lstDetail(1), lstDetail(2), lstDetail(4)}.Select(Function(line) line.Texts.Last))
        Assert.Equal({Color.Gainsboro, Color.Empty, Color.Gainsboro}, lstDetail.Take(3).Select(Function(line) line.BackColor))

        Dim lstHeader = fncGroupHeaders(doc)
        Assert.Equal({"店舗", "1", "本店"}, lstHeader(0).Texts.Take(3))
        Assert.Equal({"店舗", "2", "駅前店"}, lstHeader(1).Texts.Take(3))
        ' The registrations fall in two stores, so the store grouping gives two group headers.
        Assert.Equal(2, lstHeader.Count)
        Assert.Equal("(店舗:1)本店\(商品:4901000000011)緑茶 500ml", doc.Bookmarks(0))
        Assert.Equal(6, doc.Bookmarks.Count)
    End Sub

    <Fact>
    Public Sub StoreLock_BlanksTheStoreColumnsInOneGroup()
        ' Set after the constructor has read the settings, so it applies to this test only.
        gintSyohnTenpoLock = 1
        gFrmプリント範囲.Show()
        Dim doc As Document = fncPrint()

        Assert.All(fncDetails(doc), Sub(line) Assert.Equal({"", ""}, line.Texts.Take(2)))
        Dim lstHeader = fncGroupHeaders(doc)
        Assert.Single(lstHeader)
        Assert.Equal({"", "", "店舗"}, lstHeader(0).Texts.Take(3))
        Assert.Equal("(店舗:)\(商品:4901000000011)緑茶 500ml", doc.Bookmarks(0))
    End Sub

    <Fact>
    Public Sub PageHeader_ShowsTitleIdsSequenceDateAndPages()
        subAddRegistrations(40)
        gFrmプリント範囲.Show()
        Dim doc As Document = fncPrint()

        Assert.Equal(2, doc.Pages.Count)
        Dim lstTexts = doc.Pages(1)(0).Texts
        ' The print number is 1 because the new clsCommDB starts at 0 and the print step adds 1
        ' before the report runs.
        Assert.Equal({"緊急登録リスト", "2", "/", "2", "頁", "プログラムID", "MT0571", "Ver", gstrVER, "SEQ", "1"}, lstTexts.Take(11))
        Assert.Matches("^印字日時 : \d{4}年\d{2}月\d{2}日 \d{2}:\d{2}:\d{2}$", lstTexts.Last)
        Assert.Equal({"1", "/", "2", "頁"}, doc.Pages(0)(0).Texts.Skip(1).Take(4))

        ' The print number counts up with each print and goes back to 1 after 999.
        Assert.Equal("2", fncPrint().Pages(0)(0).Texts(10))
        ' 999 Mod 999 + 1 = 1, so the next print wraps back to 1.
        gobjCommDB.mintPrintSEQ_999 = 999
        Assert.Equal("1", fncPrint().Pages(0)(0).Texts(10))
    End Sub

    <Fact>
    Public Sub TotalPageSetting_ShowsOnlyTheRunningPageNumber()
        gintIniTotalPage = 1
        subAddRegistrations(40)
        gFrmプリント範囲.Show()
        Dim doc As Document = fncPrint()

        Assert.Equal({"緊急登録リスト", "1", "頁", "プログラムID"}, doc.Pages(0)(0).Texts.Take(4))
        Assert.Equal({"緊急登録リスト", "2", "頁", "プログラムID"}, doc.Pages(1)(0).Texts.Take(4))
    End Sub

    <Fact>
    Public Sub SearchConditions_NarrowTheRowsAndShowInScreenOrder()
        gFrmプリント範囲.Show()
        gFrmプリント範囲.txt店舗From.Text = "1"
        gFrmプリント範囲.txt店舗To.Text = "1"
        ' The slash is dropped, so the lower end 2026/12/02 compares as 20261202, the same as the
        ' upper end typed without slashes.
        gFrmプリント範囲.txt日付From.Text = "2026/12/02"
        gFrmプリント範囲.txt日付To.Text = "20261203"
        Dim doc As Document = fncPrint()

        Assert.Equal({"ほうじ茶 2L", "台所用洗剤"}, fncDetails(doc).Select(Function(line) line.Texts(4)))
        Assert.Contains("店舗|1|～|1|日付|2026/12/02|～|20261203|部門||～||仕入先||～||商品||～|",
                        String.Join("|", fncGroupHeaders(doc).Single.Texts))
    End Sub

    <Fact>
    Public Sub ProcessingStore_PrintsThatStoreAloneWithoutARange()
        ' Set before Show because Load reads it to lock the store box.
        gintIni処理店舗 = 2
        gFrmプリント範囲.Show()
        Assert.True(gFrmプリント範囲.txt店舗From.ReadOnly)
        Assert.False(gFrmプリント範囲.txt店舗To.Visible)
        Dim doc As Document = fncPrint()

        Assert.Equal({"2", "2", "2"}, fncDetails(doc).Select(Function(line) line.Texts(0)))
        Assert.Contains("駅前店|店舗|2|日付|",
                        String.Join("|", fncGroupHeaders(doc).Single.Texts))
    End Sub

    <Fact>
    Public Sub FreeSelectionSlots_PrintWithoutARange()
        ' Any FLAG other than 1 hides the slot in the window, and these slots then print as 自由選択
        ' without a range.
        gFrmプリント範囲.gudt項目Data(1).mintFlag = 11
        gFrmプリント範囲.gudt項目Data(6).mintFlag = 10
        gFrmプリント範囲.gudt項目Data(7).mintFlag = 11
        gFrmプリント範囲.Show()
        Dim strHeader As String = String.Join("|", fncGroupHeaders(fncPrint())(0).Texts)

        Assert.Contains("本店|店舗|自由選択|日付||～||部門|自由選択|仕入先|自由選択|商品|", strHeader)
    End Sub

    <Fact>
    Public Sub Options_ShowTheTickedKindsTheRadioChoiceAndColumnTitles()
        gudtラジオボックス項目Data(1) = New ラジオボックス項目 With {.mintFlag = 1, .mstrGbxNm = "並び順", .mstrchkNm1 = "商品順", .mstrchkNm2 = "部門順"}
        gFrmプリント範囲.Show()
        ' Ticking the second button makes fncRbn_Type(1) return 2, shown as 部門順.
        gFrmプリント範囲.Controls.OfType(Of GroupBox).Single.Controls.OfType(Of RadioButton).ElementAt(1).Checked = True
        gFrmプリント範囲.chk移動.Checked = False
        gFrmプリント範囲.chk夜間.Checked = False
        Dim doc As Document = fncPrint()

        ' Unticking 移動 and 夜間 drops those two rows, leaving four of six.
        Assert.Equal({"発注緊急登録", "仕入緊急登録", "売上緊急登録", "発注緊急登録"}, fncDetails(doc).Select(Function(line) line.Texts.Last))
        Dim strHeader As String = String.Join("|", fncGroupHeaders(doc)(0).Texts)
        Assert.Contains("| 発注  仕入  売上 |並び順  部門順|店舗|店舗名|設定日|商品コード|商品名|部門|仕入先|原価金額|売価金額|登録区分", strHeader)
    End Sub

    <Fact>
    Public Sub Progress_CountsTheRowsAsTheyPrint()
        gFrmプリント範囲.Show()
        gFrmプリント範囲.txt店舗From.Text = "2"
        fncPrint()

        ' With stores from 2 up, three rows are selected, so both the maximum and the count done
        ' end at 3.
        Assert.Equal({3, 3}, gcntFP.mcntFPintPbar)
        Assert.Equal("印刷中", gcntFP.Text)
    End Sub

End Class
