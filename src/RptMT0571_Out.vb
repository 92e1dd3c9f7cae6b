''' <summary>
''' Builds a printed list from the rows of the shared table gdtbMain, fetched one at a time through
''' the report's unbound data events, with a group header that repeats the search conditions entered
''' on gFrmプリント範囲. InitializeReport loads the layout and binds each control by its index within its
''' section. DataInitialize then fills the condition labels through sub検索条件設定処理, registers the field
''' names and sets the header values. FetchData copies one gdtbMain row into the fields per call,
''' advancing the shared index mintI and the progress display until it signals EOF. Detail_Format
''' adds a two-level bookmark to each detail row and alternates its background with mintDetailCount.
''' The condition labels come from a temporary table that Sub検索条件格納 fills, that is sorted by POSY,
''' and that Sub検索条件設定 maps onto ten label slots.
''' </summary>
Public Class RptMT0571_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Zero-based index of the next gdtbMain row for FetchData to read. Only FetchData changes it,
    ''' adding 1 after each row it copies, and DataInitialize does not touch it. It therefore
    ''' doubles as the count of rows already fetched, which is the value sent to the progress
    ''' display.
    ''' </summary>
    Dim mintI As Integer = 0 'カウント用（数値）
    ''' <summary>
    ''' mintDetailCount drives the alternating row shading in Detail_Format. DataInitialize resets
    ''' it to 0, so the starting value 1 here is never used.
    ''' </summary>
    Dim mintDetailCount As Integer = 1 'カウント用（数値）
    Dim mintGyo As Integer ' *** 2010/08/12 ADD ***
    Dim mintDataMax As Integer
    ''' <summary>
    ''' Read once, when the instance is constructed, so gdtbMain must already be filled at that
    ''' point; if gdtbMain is Nothing, construction throws. FetchData compares mintI against this
    ''' value to decide EOF, and DataInitialize sends it as the progress total, so rows added to
    ''' gdtbMain after construction are never fetched.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count 'MainのMax値
    Dim mintMaxPage As Integer ' *** 2010/09/09 ADD ***
    Dim mintPage As Integer ' *** 2010/09/09 ADD ***
    Dim mbln1LinePrint As Boolean ' *** 2010/10/12 ADD ***
    Dim mintSeq As Integer ' *** 2010/10/14 ADD ***
    Dim mintTenpo As Integer ' *** 2010/10/25 ADD ***
    Dim mintInitFlag As Integer ' *** 2010/10/26 ADD ***
    Dim Row_M As DataRow ' *** 2010/10/26 ADD ***
    Dim intbackSyuuT As Integer

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' Section references are assigned by InitializeReport from the loaded layout. WithEvents is
    ''' what lets Detail_Format handle Detail.Format; the Handles clause binds to whatever object
    ''' the Detail variable holds.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1 to lbl10, each with its Kara, From and To labels, form ten search-condition slots in
    ''' GroupHeader1. Sub検索条件設定 fills slot N from row N-1 of the sorted condition table. Slots
    ''' without a row are not touched, so they keep whatever visibility and text the layout gives
    ''' them.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LineHead As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' Column captions in GroupHeader1. sub検索条件設定処理 fills them from entry 1 of gudt帳票ヘッダー項目Data,
    ''' with header names 3 to 12 going to lblH01 to lblH10 in that order.
    ''' </summary>
    Private lblH02 As DataDynamics.ActiveReports.Label
    Private lblH03 As DataDynamics.ActiveReports.Label
    Private lblH05 As DataDynamics.ActiveReports.Label
    Private lblH04 As DataDynamics.ActiveReports.Label
    Private lblH07 As DataDynamics.ActiveReports.Label
    Private lblH06 As DataDynamics.ActiveReports.Label
    Private lblH08 As DataDynamics.ActiveReports.Label
    Private lblH09 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH01 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Per-row labels in the Detail section. Detail_Format reads lblSYOHN and lblSYOHNNM, together
    ''' with lblTENPOCD and lblTENPONM from GroupHeader1, to build each row's bookmark text.
    ''' </summary>
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblSYOHN As DataDynamics.ActiveReports.Label
    Private lblName As DataDynamics.ActiveReports.Label
    Private lblSYOHNNM As DataDynamics.ActiveReports.Label
    Private lblBUMONNM As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblSIIRENM As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblDKIN As DataDynamics.ActiveReports.Label
    Private lblUKIN As DataDynamics.ActiveReports.Label
    Private lblMEMO As DataDynamics.ActiveReports.Label
    Private lblSDATE As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Loads the layout from the embedded resource, then binds each variable to a control by its
    ''' position in its section's Controls collection. Every cast depends on the layout's control
    ''' order. Inserting, deleting or reordering a control shifts the indexes: that either throws
    ''' InvalidCastException when the type no longer matches, or quietly binds a variable to the
    ''' wrong control. The constructor calls this before any data event runs, so the event handlers
    ''' can assume all these references are set.
    ''' </summary>
    Public Sub InitializeReport()
        ' The resource name is resolved against the assembly of Me.GetType and must match the
        ' embedded .rpx. The section names and control indexes below all assume that particular
        ' layout.
        Me.LoadLayout(Me.GetType, "MT0571.RptMT0571_Out.rpx")

        Me.ReportHeader = CType(Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' PageHeader indexes 0 to 11 run from txtHead to Label6. DataInitialize later moves Label6
        ' and changes txtPage, txtTotalPage and Label5, all of which are bound here.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        ' GroupHeader1 holds 58 controls, indexes 0 to 57, in this order: the store heading
        ' labels, the ten condition slots, lbl11 to lbl13, two lines and the ten column captions.
        ' A layout with fewer controls makes the higher indexes throw.
        Me.Label19 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = CType(Me.GroupHeader1.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblTENPONM = CType(Me.GroupHeader1.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GroupHeader1.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GroupHeader1.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GroupHeader1.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GroupHeader1.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GroupHeader1.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GroupHeader1.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GroupHeader1.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GroupHeader1.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GroupHeader1.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GroupHeader1.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GroupHeader1.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GroupHeader1.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GroupHeader1.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GroupHeader1.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GroupHeader1.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GroupHeader1.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GroupHeader1.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GroupHeader1.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GroupHeader1.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GroupHeader1.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GroupHeader1.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GroupHeader1.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GroupHeader1.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GroupHeader1.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GroupHeader1.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GroupHeader1.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GroupHeader1.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GroupHeader1.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GroupHeader1.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GroupHeader1.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GroupHeader1.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GroupHeader1.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GroupHeader1.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GroupHeader1.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GroupHeader1.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GroupHeader1.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GroupHeader1.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GroupHeader1.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GroupHeader1.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GroupHeader1.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl12 = CType(Me.GroupHeader1.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GroupHeader1.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.GroupHeader1.Controls(45), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GroupHeader1.Controls(46), DataDynamics.ActiveReports.Line)
        Me.LineHead = CType(Me.GroupHeader1.Controls(47), DataDynamics.ActiveReports.Line)
        Me.lblH02 = CType(Me.GroupHeader1.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lblH03 = CType(Me.GroupHeader1.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lblH05 = CType(Me.GroupHeader1.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lblH04 = CType(Me.GroupHeader1.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lblH07 = CType(Me.GroupHeader1.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lblH06 = CType(Me.GroupHeader1.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lblH08 = CType(Me.GroupHeader1.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lblH09 = CType(Me.GroupHeader1.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GroupHeader1.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lblH01 = CType(Me.GroupHeader1.Controls(57), DataDynamics.ActiveReports.Label)
        ' Detail indexes 0 to 11 are the twelve per-row labels.
        Me.lblTENPO = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSYOHN = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblName = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblSYOHNNM = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblBUMONNM = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblBUMON = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblSIIRENM = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblDKIN = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblUKIN = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblMEMO = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblSDATE = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
    End Sub

    ''' <summary>
    ''' Runs once before the first FetchData call. It adjusts the page-number area, builds the whole
    ''' condition header through sub検索条件設定処理, registers the unbound field names that the header
    ''' values and FetchData write, sets the values that stay the same for the whole run, and sends
    ''' the row total to the progress display.
    ''' </summary>
    Private Sub RptMT0571_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        ' When gintIniTotalPage is 1, only the total-page box is shown: Label6 moves to left 9.66,
        ' txtPage and Label5 are hidden, and txtTotalPage's running summary is set to span the
        ' whole report. Any other value leaves these controls as the layout defines them.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If


        '----検索条件----
        Me.sub検索条件設定処理()

        '明細部以外のフィールド設定（フィールド名＞セル名）&値設定
        Fields.Add("PGMID")
        Fields.Add("VER")
        Fields.Add("SEQ")
        Fields.Add("HDATE")
        Fields.Add("TITLE")
        ' FetchData fills the TENPOCD/TENPONM and TCD/TNM pairs with the same values, the store
        ' code without leading zeros and the name from fncTenpo_Nm_Get, or empty text under the
        ' store lock.
        Fields.Add("TENPOCD")
        Fields.Add("TENPONM")
        Fields.Add("TCD")
        Fields.Add("TNM")
        Fields.Add("SDATE")
        Fields.Add("SYOHN")
        Fields.Add("SYOHNNM")
        Fields.Add("BUMON")
        Fields.Add("BUMONNM")
        Fields.Add("SIIRE")
        Fields.Add("SIIRENM")
        Fields.Add("DKIN")
        Fields.Add("UKIN")
        Fields.Add("MEMO")

        'フォームインスタンス.Fields("フィールド名").Value() = データベースフィールド
        'フォームインスタンス.Fields("フィールド名").Value() = thisapplication.フィールド（文字列）
        'フォームインスタンス.Fields("フィールド名").Value() = thisapplication.フィールド（数値）
        mintDetailCount = 0
        ' The shading counter mintDetailCount is reset to 0 just above, so the first detail row of
        ' each run is shaded. TCD holds 999999 until the first fetch replaces it with the store
        ' code, or with "" under the store lock.
        Fields("TCD").Value = 999999
        ' TITLE, PGMID and VER are copied unchanged from globals that must be set before the
        ' report runs. They are assigned once here, not per row.
        Fields("TITLE").Value = gHeaderTitle
        Fields("PGMID").Value = gstrPGMID
        Fields("VER").Value = gstrVER
        ' "#######0" drops leading zeros but always keeps at least one digit: a sequence of 42
        ' prints "42", and 0 prints "0".
        Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The characters outside the date and time pattern are printed as they are. The value
        ' reads 印字日時 followed by a four-digit year, a two-digit month and day with 年, 月 and 日, and
        ' the time in 24-hour form. It is taken once here, so the value does not change as pages
        ' are produced.
        Fields("HDATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' Slot 0 of the progress bar gets the row total that FetchData counts toward. With 250
        ' rows, slot 1 climbs from 1 to 250 as rows are fetched.
        gcntFP.mcntFPintPbar(0) = mintDitailMax
    End Sub

    ''' <summary>
    ''' Supplies one record per call in unbound mode. It returns EOF as soon as mintI reaches the
    ''' row count. Otherwise it copies row mintI of gdtbMain into the fields, advances mintI and
    ''' refreshes the progress display. Rows appear on the report in the order they sit in
    ''' gdtbMain.Rows; nothing here sorts or filters them.
    ''' </summary>
    Private Sub RptMT0571_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData

        'Main最後だったらEOFをTrueにする
        If mintI > mintDitailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If

        ' TENPO, CD, KINKYU, SETDATE, NM, BUMON, SIIRE, DKIN and UKIN must all exist in gdtbMain;
        ' reading a missing column by name throws ArgumentException.
        Dim Row_M As DataRow = gdtbMain.Rows(mintI)

        ' CInt and CLng throw on DBNull or on non-numeric text, so TENPO, CD and KINKYU must be
        ' filled in every row.
        Dim intTenpo As Integer = CInt(Row_M("TENPO"))
        Dim lngCD As Long = CLng(Row_M("CD"))
        Dim intKINKYU As Integer = CInt(Row_M("KINKYU"))


        'Mainの中身をセット
        'データの頭に0をつけない
        If gintSyohnTenpoLock = 1 Then
            Label19.Visible = False
            Fields("TENPOCD").Value = ""
            Fields("TENPONM").Value = ""
            Fields("TCD").Value = ""
            Fields("TNM").Value = ""
        Else
            ' "####0" prints the number without leading zeros, so 7 prints "7" and 0 prints "0".
            ' The name is looked up again for every row through fncTenpo_Nm_Get.
            Fields("TENPOCD").Value = Format(Row_M("TENPO"), "####0")
            Fields("TENPONM").Value = fncTenpo_Nm_Get(intTenpo)
            Fields("TCD").Value = Format(Row_M("TENPO"), "####0")
            Fields("TNM").Value = fncTenpo_Nm_Get(intTenpo)
        End If
        ' For a numeric SETDATE, "0000/00/00" pads the value to eight digits and inserts the
        ' slashes as literals. So 12345678 prints "1234/56/78" and 1234567 prints "0123/45/67".
        Fields("SDATE").Value = Format(Row_M("SETDATE"), "0000/00/00")

        ' Product, department and supplier codes use the same no-leading-zero format as the store
        ' code. BUMON and SIIRE are also passed through CInt for the name lookups, so they follow
        ' the same DBNull rule as TENPO.
        Fields("SYOHN").Value = Format(Row_M("CD"), "####0")
        Fields("SYOHNNM").Value = Row_M("NM")
        Fields("BUMON").Value = Format(Row_M("BUMON"), "####0")
        Fields("BUMONNM").Value = fncBumon_Nm_Get(CInt(Row_M("BUMON")))
        Fields("SIIRE").Value = Format(Row_M("SIIRE"), "####0")
        Fields("SIIRENM").Value = fncSiire_Nm_Get(CInt(Row_M("SIIRE")))
        ' "##,##0" groups thousands and keeps at least one digit: 1234567 prints "1,234,567", 0
        ' prints "0" and -500 prints "-500".
        Fields("DKIN").Value = Format(Row_M("DKIN"), "##,##0")
        Fields("UKIN").Value = Format(Row_M("UKIN"), "##,##0")
        ' Only KINKYU values 1 to 5 give MEMO text, one fixed 緊急登録 wording each. The first word of
        ' each wording matches the check-box word that sub検索条件設定処理 puts in lbl11 for the same
        ' number.
        Select Case intKINKYU

            Case 1
                Fields("MEMO").Value = "発注緊急登録"
            Case 2
                Fields("MEMO").Value = "仕入緊急登録"
            Case 3
                Fields("MEMO").Value = "移動緊急登録"
            Case 4
                Fields("MEMO").Value = "売上緊急登録"
            Case 5
                Fields("MEMO").Value = "夜間緊急登録"

            ' Any other KINKYU value, such as 0 or 6, assigns nothing to MEMO for this row.
            Case Else
        End Select


        ' The new value equals the number of rows fetched so far, so the third row sends 3 to
        ' progress slot 1. It is also the index the next call reads.
        mintI = mintI + 1
        'プログレスバー増分
        gcntFP.mcntFPintPbar(1) = mintI

        'プログレスバー内容表示
        gcntFP.cntsubFP_Disp(6)
        ' Setting EOF to False tells the engine this call produced a record, so it formats a
        ' detail row from the fields just set.
        eArgs.EOF = False
    End Sub

    ''' <summary>
    ''' Runs for each detail row before it is drawn. It adds a bookmark and chooses the row
    ''' background. mintDetailCount counts rows over the whole report, not per page or per group, so
    ''' the shading alternates without a break across group changes.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The bookmark text is built from what the labels currently show, and the product name is
        ' trimmed of surrounding spaces. The backslash separates the store level from the product
        ' level. If the store labels are blank, for example under the store lock, the first level
        ' reads "(店舗:)".
        Me.Detail.AddBookmark("(店舗:" & Me.lblTENPOCD.Text & ")" & Me.lblTENPONM.Text & _
                              "\(商品:" & Me.lblSYOHN.Text & ")" & Me.lblSYOHNNM.Text.Trim)
        ' 明細の色（行）を設定
        If mintDetailCount Mod 2 = 0 Then
            Me.Detail.BackColor = System.Drawing.Color.Gainsboro
        Else
            ' The same Detail section draws every row, so the color has to be set back on each
            ' unshaded row; otherwise the previous Gainsboro would stay.
            Me.Detail.BackColor = Nothing
        End If
        mintDetailCount += 1
    End Sub

    ''' <summary>
    ''' Fills every condition-related label in GroupHeader1, in a fixed order. It creates the table
    ''' schema, collects one row per active condition while counting them in intMax, sorts the rows
    ''' by POSY, copies them into a clone in that order, and maps the first ten onto the numbered
    ''' slots. Then it fills lbl11 to lbl13 from three radio-group entries, replaces lbl11 with the
    ''' check-box words, and sets the ten column captions.
    ''' </summary>
    Private Sub sub検索条件設定処理()

        '取得した検索条件を並べ替え
        Dim dtbTitle As New DataTable

        '並び順
        Dim strsort As String = " POSY "

        ' intMax goes into Sub検索条件格納 as -1 and comes back as the index of the last row added,
        ' which is always one less than the row count. With no active condition it stays -1, and
        ' Sub検索条件設定 then changes no label.
        Dim intMax As Integer



        '**
        '**初期化ルーチン
        '**
        Call subdtbTitle_New_Set(dtbTitle)

        '**
        '** データテーブルの格納
        '**
        intMax = -1
        ' Both arguments are ByRef, but only intMax is reassigned; the table gains rows in place.
        Call Sub検索条件格納(dtbTitle, intMax)
        'データビューに移し変え、ソート
        Dim oDataView As Data.DataView = dtbTitle.DefaultView
        ' Clone copies only the columns and their defaults, which gives an empty table of the same
        ' shape to receive the rows in sorted order.
        Dim dtbTitle_clone As DataTable = dtbTitle.Clone
        ' Sorts ascending on POSY, the value taken from each item's mintPosY. For example, POSY
        ' values 40, 10 and 25 come out as 10, 25 and 40, and fill slots 1, 2 and 3.
        oDataView.Sort = strsort


        ' Enumerating the view returns the rows in sort order. ImportRow copies each row's values
        ' into the clone, because a DataRow belongs to one table and Rows.Add cannot take a row
        ' from another table.
        For Each drvTitle As DataRowView In oDataView
            dtbTitle_clone.ImportRow(drvTitle.Row)
        Next
        dtbTitle.Clear()
        ' From here the local refers to the sorted copy. The row count is unchanged, so intMax
        ' still holds the last valid index.
        dtbTitle = dtbTitle_clone

        ' intMax is passed ByVal, and Sub検索条件設定 reads rows 0 to intMax of the sorted table.
        Call Sub検索条件設定(dtbTitle, intMax)
        dtbTitle = Nothing

        Dim intRdn As Integer

        ''商品分類３
        intRdn = 2
        ' A radio entry with mintFlag 1 shows its label. The text is the group name, two spaces,
        ' then the option name chosen by the type value. For example, a group name "A", an option
        ' 3 name "B" and type 3 give "A  B". A type outside 1 to 8 makes the label visible but
        ' keeps its layout text. Entry 2 goes to lbl11, entry 1 to lbl12 and entry 3 to lbl13.
        If gudtラジオボックス項目Data(intRdn).mintFlag = 1 Then
            lbl11.Visible = True
            Select Case gintRbn2_Type
                Case 1
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm1
                Case 2
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm2
                Case 3
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm3
                Case 4
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm4
                Case 5
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm5
                Case 6
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm6
                Case 7
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm7
                Case 8
                    lbl11.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm8
            End Select
        End If

        ''商品分類２
        intRdn = 1
        ' Same pattern: entry 1 and gintRbn1_Type fill lbl12.
        If gudtラジオボックス項目Data(intRdn).mintFlag = 1 Then
            lbl12.Visible = True

            Select Case gintRbn1_Type
                Case 1
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm1
                Case 2
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm2
                Case 3
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm3
                Case 4
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm4
                Case 5
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm5
                Case 6
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm6
                Case 7
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm7
                Case 8
                    lbl12.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm8
            End Select
        End If

        ''商品分類１
        intRdn = 3
        ' Same pattern: entry 3 and gintRbn3_Type fill lbl13.
        If gudtラジオボックス項目Data(intRdn).mintFlag = 1 Then
            lbl13.Visible = True

            Select Case gintRbn3_Type
                Case 1
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm1
                Case 2
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm2
                Case 3
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm3
                Case 4
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm4
                Case 5
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm5
                Case 6
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm6
                Case 7
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm7
                Case 8
                    lbl13.Text = gudtラジオボックス項目Data(intRdn).mstrGbxNm & Space(2) & gudtラジオボックス項目Data(intRdn).mstrchkNm8
            End Select

        End If
        ' lbl11 is emptied and made visible whatever the radio block above set. Its final text is
        ' only the words for the checked gblnChk1 boxes, each with a space on both sides. With
        ' boxes 1 and 3 checked it reads " 発注  移動 ", and with none checked it is visible but
        ' empty.
        lbl11.Text = ""
        'チェックボックス
        lbl11.Visible = True
        If gblnChk1_1 = True Then
            lbl11.Text += " 発注 "
        End If
        If gblnChk1_2 = True Then
            lbl11.Text += " 仕入 "
        End If
        If gblnChk1_3 = True Then
            lbl11.Text += " 移動 "
        End If
        If gblnChk1_4 = True Then
            lbl11.Text += " 売上 "
        End If
        If gblnChk1_5 = True Then
            lbl11.Text += " 夜間 "
        End If

        ' Entry 1 of gudt帳票ヘッダー項目Data supplies all ten captions, using its header names 3 to 12.
        intRdn = 1
        lblH01.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm3
        lblH02.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm4
        lblH03.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm5
        lblH04.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm6
        lblH05.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm7
        lblH06.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm8
        lblH07.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm9
        lblH08.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm10
        lblH09.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm11
        lblH10.Text = gudt帳票ヘッダー項目Data(intRdn).mstrHeaderNm12

    End Sub

    ''' <summary>
    ''' Defines the condition table's five columns and gives each a default. A row that never sets
    ''' TO or TOFLAG therefore holds "" and 0, and is printed without a range. The table passed in
    ''' must have no columns yet: Clear removes rows only, and adding a column name that already
    ''' exists throws DuplicateNameException.
    ''' </summary>
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)

        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", Type.GetType("System.String"))
        dtbtitle.Columns.Add("POSY", Type.GetType("System.Int32"))
        dtbtitle.Columns.Add("FROM", Type.GetType("System.String"))
        ' The column is named "To", while Sub検索条件格納 writes and Sub検索条件設定 reads "TO". This works
        ' because DataTable column lookup by name falls back to a case-insensitive match when no
        ' exact match exists.
        dtbtitle.Columns.Add("To", Type.GetType("System.String"))
        dtbtitle.Columns.Add("TOFLAG", Type.GetType("System.Int32"))
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Walks the 23 item slots of gFrmプリント範囲 in order and adds one row per active condition,
    ''' raising intJ by one for each row, so on return intJ + 1 equals the number of rows. Most
    ''' slots are active when the item's mintFlag is 1; they then copy the slot's own From and To
    ''' text boxes and its mintToTxtFlag. Slot 1 also depends on gintIni処理店舗, and slot 2 depends
    ''' only on whether lbl年月 is visible. Slots 1, 6, 7, 8 and 19 also add a "自由選択" row for flag 10
    ''' or 11.
    ''' </summary>
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim dtrheader As DataRow

        ' The slot number is used directly as the index into gudt項目Data, so entries 1 to 23 are
        ' read and entry 0 is never read here.
        For i As Integer = 1 To 23
            With gFrmプリント範囲
                Select Case i
                    Case 1  '店舗
                        ' If gintIni処理店舗 is not 99999, the store row is added even when its flag
                        ' is not 1, and it prints only the From text because TO and TOFLAG keep
                        ' their defaults. With 99999 it needs flag 1, and it also carries the To
                        ' text and the item's TOFLAG. So flag 0 with gintIni処理店舗 = 5 adds a row,
                        ' while flag 0 with 99999 adds none.
                        If .gudt項目Data(i).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()

                            'POSY
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY


                            '検索条件タイトル
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")

                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt店舗From.Text


                            '店舗コードが99999の時のみ処理
                            If gintIni処理店舗 = 99999 Then
                                '検索条件値　To
                                dtrheader.Item("TO") = gFrmプリント範囲.txt店舗To.Text

                                '検索条件値　
                                dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            End If
                            'データに追加
                            dtbTitle.Rows.Add(dtrheader)

                        End If

                        ' A flag of 10 or 11 adds a row reading "自由選択" with an empty TO and TOFLAG 0, so
                        ' no range prints. For the store slot, this row and the one above can both
                        ' be added.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            '検索条件格納配列数を+1する。
                            intJ = intJ + 1

                            ' A "自由選択" row prints just the name and that word, because TOFLAG 0
                            ' hides the range labels in Sub検索条件設定.
                            dtrheader = dtbTitle.NewRow()

                            'POSY
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            '検索条件タイトル
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = "自由選択"
                            '検索条件値　To
                            dtrheader.Item("TO") = ""
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrheader)
                        End If

                    Case 2  '年月
                        ' The 年月 slot is selected by whether lbl年月 is visible on the form, not by
                        ' its item flag.
                        If .lbl年月.Visible = True Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル

                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            ' Replace removes every "*" from the item name, so a name "*X*" prints
                            ' as "X".
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt年月From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt年月To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If


                    Case 3  '日付
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル

                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt日付From.Text
                            ' If txt日付To is hidden, TO and TOFLAG keep "" and 0, so only the From
                            ' date prints.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                '検索条件値　To
                                dtrheader.Item("TO") = gFrmプリント範囲.txt日付To.Text
                                '検索条件値　
                                dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    ' Slots 4, 5 and 9 to 18, 20 to 23 follow one pattern: flag 1 adds a single
                    ' row built from the slot's own From and To boxes and its TOFLAG. Any other
                    ' flag adds nothing for them.
                    Case 4  '大ｸﾗｽ
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル

                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt大分類From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt大分類To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If

                    Case 5  '分類コンボ
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル

                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt分類From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt分類To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 6  '部門
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt部門From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt部門To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                        ' For 部門, flag 10 or 11 adds a "自由選択" row. Those flags are not 1, so the
                        ' range row above is never added for the same slot; the slot yields at
                        ' most one row.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = "自由選択"
                            '検索条件値　To
                            dtrheader.Item("TO") = ""
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = 0

                            dtbTitle.Rows.Add(dtrheader)

                        End If


                    Case 7  '仕入先
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt仕入先To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)
                        End If
                        ' 仕入先 follows the same either-or rule as 部門: a range row for flag 1, a
                        ' "自由選択" row for 10 or 11.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = "自由選択"
                            '検索条件値　To
                            dtrheader.Item("TO") = ""
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrheader)

                        End If

                    ' メーカー also has both branches: a range row for flag 1 and a "自由選択" row for
                    ' flag 10 or 11.
                    Case 8  'メーカー
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                        '****************************************
                        '* 2013/02/12 ADD START
                        '****************************************
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = "自由選択"
                            '検索条件値　To
                            dtrheader.Item("TO") = ""
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrheader)
                        End If
                        '****************************************
                        '* 2013/02/12 ADD END
                        '****************************************


                    Case 9  '品番
                        ' Slot 9 copies txt商品From and txt商品To, while slot 16 copies txt品番From and
                        ' txt品番To. Each slot is checked on its own flag, so both can print.
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt商品From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt商品To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If

                    Case 10  '得意先
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt得意先From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt得意先To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 11  '担当者
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt担当者From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt担当者To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If

                    Case 12  'クラス
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtクラスTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 13  '委託先
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt委託From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt委託To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 14  'レポート
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtレポートTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag
                            dtbTitle.Rows.Add(dtrheader)

                        End If

                    Case 15  'レジ
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtレジTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 16  '品番
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt品番From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt品番To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 17 'カラー
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtカラーTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 18  'サイズ
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY
                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txtサイズTo.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 19  '季節
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt季節From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt季節To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag

                            dtbTitle.Rows.Add(dtrheader)


                        End If
                        ' 季節 is the last slot with a "自由選択" branch. It works like 部門: one row at
                        ' most, with TOFLAG 0.
                        If .gudt項目Data(i).mintFlag = 10 Or .gudt項目Data(i).mintFlag = 11 Then
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = "自由選択"
                            '検索条件値　To
                            dtrheader.Item("TO") = ""
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = 0
                            dtbTitle.Rows.Add(dtrheader)


                        End If
                    ' Slots 20 to 23 each copy their own pair of date boxes, so up to four
                    ' separate date ranges can appear, each ordered by its own POSY.
                    Case 20  '年月日
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt年月日From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt年月日To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 21  '年月日２
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt年月日２To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 22  '年月日3
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt年月日３To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If
                    Case 23  '年月日4
                        If .gudt項目Data(i).mintFlag = 1 Then
                            'Sub検索条件設定()呼び出し時,格納する配列を+1にする。
                            intJ = intJ + 1

                            dtrheader = dtbTitle.NewRow()
                            '検索条件タイトル
                            dtrheader.Item("POSY") = .gudt項目Data(i).mintPosY

                            dtrheader.Item("NAME") = Replace(.gudt項目Data(i).mstrName, "*", "")
                            '検索条件値　From
                            dtrheader.Item("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            '検索条件値　To
                            dtrheader.Item("TO") = gFrmプリント範囲.txt年月日４To.Text
                            '検索条件値　
                            dtrheader.Item("TOFLAG") = .gudt項目Data(i).mintToTxtFlag


                            dtbTitle.Rows.Add(dtrheader)

                        End If


                End Select
            End With
        Next

    End Sub
    ''' <summary>
    ''' Shows the sorted condition rows in the ten header slots: row 0 goes to lbl1, row 1 to lbl2,
    ''' and so on up to row 9 and lbl10. Each slot that gets a row shows its name and From label;
    ''' the Kara and To labels also appear only when TOFLAG is 1. Rows past index 9 have no matching
    ''' case and are not printed. With 12 active conditions, the two that sort last by POSY are left
    ''' out.
    ''' </summary>
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim intI As Integer
        With Me
            ' intmax must not exceed the last row index, because Rows(intI) throws
            ' IndexOutOfRangeException past the end. The caller's counting keeps it at Rows.Count
            ' - 1, and a value of -1 skips the loop entirely.
            For intI = 0 To intmax
                ' Rows are read in their sorted order, so slot numbers follow POSY and not the
                ' slot order used when collecting.
                Dim dtrTitle As DataRow = dtbTitle.Rows(intI)

                Select Case intI
                    Case 0
                        ' TOFLAG always holds a number because its default is 0. For example, NAME
                        ' "N", FROM "10", TO "20" and TOFLAG 1 show N, 10, the Kara label and 20.
                        ' With TOFLAG 0, only N and 10 show, and the Kara and To labels keep their
                        ' layout state.
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl1Kara.Visible = True
                            lbl1To.Visible = True
                            lbl1To.Text = dtrTitle.Item("TO")
                        End If
                        ' The name and From label are shown for every row that reaches a slot,
                        ' whether or not a range is printed.
                        lbl1.Visible = True
                        lbl1From.Visible = True
                        lbl1.Text = dtrTitle.Item("NAME")
                        lbl1From.Text = dtrTitle.Item("FROM")
                    Case 1
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl2Kara.Visible = True
                            lbl2To.Visible = True
                            lbl2To.Text = dtrTitle.Item("TO")
                        End If
                        lbl2.Visible = True
                        lbl2From.Visible = True
                        lbl2.Text = dtrTitle.Item("NAME")
                        lbl2From.Text = dtrTitle.Item("FROM")

                    Case 2
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl3Kara.Visible = True
                            lbl3To.Visible = True
                            lbl3To.Text = dtrTitle.Item("TO")
                        End If
                        lbl3.Visible = True
                        lbl3From.Visible = True
                        lbl3.Text = dtrTitle.Item("NAME")
                        lbl3From.Text = dtrTitle.Item("FROM")

                    Case 3
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl4Kara.Visible = True
                            lbl4To.Visible = True
                            lbl4To.Text = dtrTitle.Item("TO")
                        End If
                        lbl4.Visible = True
                        lbl4From.Visible = True
                        lbl4.Text = dtrTitle.Item("NAME")
                        lbl4From.Text = dtrTitle.Item("FROM")

                    Case 4
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl5Kara.Visible = True
                            lbl5To.Visible = True
                            lbl5To.Text = dtrTitle.Item("TO")
                        End If
                        lbl5.Visible = True
                        lbl5From.Visible = True
                        lbl5.Text = dtrTitle.Item("NAME")
                        lbl5From.Text = dtrTitle.Item("FROM")
                    Case 5
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl6Kara.Visible = True
                            lbl6To.Visible = True
                            lbl6To.Text = dtrTitle.Item("TO")
                        End If
                        lbl6.Visible = True
                        lbl6From.Visible = True
                        lbl6.Text = dtrTitle.Item("NAME")
                        lbl6From.Text = dtrTitle.Item("FROM")
                    Case 6
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl7Kara.Visible = True
                            lbl7To.Visible = True
                            lbl7To.Text = dtrTitle.Item("TO")
                        End If
                        lbl7.Visible = True
                        lbl7From.Visible = True
                        lbl7.Text = dtrTitle.Item("NAME")
                        lbl7From.Text = dtrTitle.Item("FROM")
                    Case 7
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl8Kara.Visible = True
                            lbl8To.Visible = True
                            lbl8To.Text = dtrTitle.Item("TO")
                        End If
                        lbl8.Visible = True
                        lbl8From.Visible = True
                        lbl8.Text = dtrTitle.Item("NAME")
                        lbl8From.Text = dtrTitle.Item("FROM")
                    Case 8
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl9Kara.Visible = True
                            lbl9To.Visible = True
                            lbl9To.Text = dtrTitle.Item("TO")
                        End If
                        lbl9.Visible = True
                        lbl9From.Visible = True
                        lbl9.Text = dtrTitle.Item("NAME")
                        lbl9From.Text = dtrTitle.Item("FROM")
                    Case 9
                        ' Slot 10 is the last one with a case; for any larger index the loop still
                        ' runs, but nothing matches, so those rows are skipped.
                        If CInt(dtrTitle.Item("TOFLAG")) = 1 Then
                            lbl10Kara.Visible = True
                            lbl10To.Visible = True
                            lbl10To.Text = dtrTitle.Item("TO")
                        End If
                        lbl10.Visible = True
                        lbl10From.Visible = True
                        lbl10.Text = dtrTitle.Item("NAME")
                        lbl10From.Text = dtrTitle.Item("FROM")

                End Select
            Next
        End With

    End Sub
End Class
