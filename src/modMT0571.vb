''' <summary>
''' MT0571's globals and definitions, the name look-ups, the start and the print routine.
''' </summary>
Public Module modMT0571

    Public Const gstrPGMID As String = "MT0571"
    Public gstrVER As String = Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
    Public gHeaderTitle As String
    Public gintIni処理店舗 As Integer
    Public gintIniTotalPage As Integer
    Public gintSyohnTenpoLock As Integer

    Public gobjCommDB As clsCommDB
    Public gcntFP As cntFP
    Public gFrmプリント範囲 As Frmプリント範囲
    ''' <summary>The registrations to print, in print order.</summary>
    Public gdtbMain As DataTable

    Public gudtラジオボックス項目Data(3) As ラジオボックス項目
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目
    Public gintRbn1_Type As Integer
    Public gintRbn2_Type As Integer
    Public gintRbn3_Type As Integer
    Public gblnChk1_1 As Boolean '発注
    Public gblnChk1_2 As Boolean '仕入
    Public gblnChk1_3 As Boolean '移動
    Public gblnChk1_4 As Boolean '売上
    Public gblnChk1_5 As Boolean '夜間

    ''' <summary>A condition slot of the print-range window.</summary>
    Public Structure 項目
        Public mintFlag As Integer
        Public mintPosY As Integer
        Public mstrName As String
        Public mintToTxtFlag As Integer
    End Structure

    ''' <summary>A radio group of the print-range window and its choices.</summary>
    Public Structure ラジオボックス項目
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mstrchkNm1 As String
        Public mstrchkNm2 As String
        Public mstrchkNm3 As String
        Public mstrchkNm4 As String
        Public mstrchkNm5 As String
        Public mstrchkNm6 As String
        Public mstrchkNm7 As String
        Public mstrchkNm8 As String
    End Structure

    ''' <summary>The report's column titles.</summary>
    Public Structure 帳票ヘッダー項目
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
    End Structure

    Public Sub Main()
        sub初期処理()
        Application.Run(gFrmプリント範囲)
    End Sub

    ''' <summary>
    ''' Reads the settings, loads the data file and creates the print-range window with the
    ''' definitions from the data file.
    ''' </summary>
    Public Sub sub初期処理()
        With ConfigurationManager.AppSettings
            gHeaderTitle = .Item("Title")
            gintIni処理店舗 = CInt(.Item("処理店舗"))
            gintIniTotalPage = CInt(.Item("TotalPage"))
            gintSyohnTenpoLock = CInt(.Item("SyohnTenpoLock"))
            gobjCommDB = New clsCommDB(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, .Item("DataFile")))
        End With

        gFrmプリント範囲 = New Frmプリント範囲
        For Each dtr As DataRow In gobjCommDB.mdsDB.Tables("KOUMOKU").Rows
            With gFrmプリント範囲.gudt項目Data(CInt(dtr("NO")))
                .mintFlag = CInt(dtr("FLAG"))
                .mintPosY = CInt(dtr("POSY"))
                .mstrName = dtr("NAME").ToString
                .mintToTxtFlag = CInt(dtr("TOFLAG"))
            End With
        Next
        For Each dtr As DataRow In gobjCommDB.mdsDB.Tables("RADIO").Rows
            With gudtラジオボックス項目Data(CInt(dtr("NO")))
                .mintFlag = CInt(dtr("FLAG"))
                .mstrGbxNm = dtr("GBXNM").ToString
                .mstrchkNm1 = dtr("CHKNM1").ToString
                .mstrchkNm2 = dtr("CHKNM2").ToString
                .mstrchkNm3 = dtr("CHKNM3").ToString
                .mstrchkNm4 = dtr("CHKNM4").ToString
                .mstrchkNm5 = dtr("CHKNM5").ToString
                .mstrchkNm6 = dtr("CHKNM6").ToString
                .mstrchkNm7 = dtr("CHKNM7").ToString
                .mstrchkNm8 = dtr("CHKNM8").ToString
            End With
        Next
        For Each dtr As DataRow In gobjCommDB.mdsDB.Tables("HEADER").Rows
            With gudt帳票ヘッダー項目Data(1)
                .mstrHeaderNm3 = dtr("NM3").ToString
                .mstrHeaderNm4 = dtr("NM4").ToString
                .mstrHeaderNm5 = dtr("NM5").ToString
                .mstrHeaderNm6 = dtr("NM6").ToString
                .mstrHeaderNm7 = dtr("NM7").ToString
                .mstrHeaderNm8 = dtr("NM8").ToString
                .mstrHeaderNm9 = dtr("NM9").ToString
                .mstrHeaderNm10 = dtr("NM10").ToString
                .mstrHeaderNm11 = dtr("NM11").ToString
                .mstrHeaderNm12 = dtr("NM12").ToString
            End With
        Next
    End Sub

    ''' <summary>
    ''' Run by the print button while gFrmプリント範囲 is on screen: selects the registrations
    ''' inside every range typed and of a ticked kind into gdtbMain, ordered by store and
    ''' product, runs the report and shows it in a preview window.
    ''' </summary>
    Public Sub sub印刷()
        With gFrmプリント範囲
            gblnChk1_1 = .chk発注.Checked
            gblnChk1_2 = .chk仕入.Checked
            gblnChk1_3 = .chk移動.Checked
            gblnChk1_4 = .chk売上.Checked
            gblnChk1_5 = .chk夜間.Checked
            gintRbn1_Type = .fncRbn_Type(1)
            gintRbn2_Type = .fncRbn_Type(2)
            gintRbn3_Type = .fncRbn_Type(3)

            Dim blnChk() As Boolean = {False, gblnChk1_1, gblnChk1_2, gblnChk1_3, gblnChk1_4, gblnChk1_5}
            Dim dtbTouroku As DataTable = gobjCommDB.mdsDB.Tables("TOUROKU")
            gdtbMain = dtbTouroku.Clone
            For Each drv As DataRowView In New DataView(dtbTouroku, "", "TENPO, CD", DataViewRowState.CurrentRows)
                Dim dtr As DataRow = drv.Row
                If blnChk(CInt(dtr("KINKYU"))) AndAlso
                   (gintIni処理店舗 = 99999 OrElse CInt(dtr("TENPO")) = gintIni処理店舗) AndAlso
                   fnc範囲内(dtr("TENPO"), .txt店舗From, .txt店舗To) AndAlso
                   fnc範囲内(dtr("SETDATE"), .txt日付From, .txt日付To) AndAlso
                   fnc範囲内(dtr("BUMON"), .txt部門From, .txt部門To) AndAlso
                   fnc範囲内(dtr("SIIRE"), .txt仕入先From, .txt仕入先To) AndAlso
                   fnc範囲内(dtr("CD"), .txt商品From, .txt商品To) Then
                    gdtbMain.ImportRow(dtr)
                End If
            Next
        End With

        gobjCommDB.subPrintSEQ_Up()
        gcntFP = New cntFP
        gcntFP.Show()
        Dim rpt As New RptMT0571_Out
        rpt.Run()
        gcntFP.Close()

        Dim frmPreview As New Form With {.Text = gstrPGMID & " " & gHeaderTitle, .Size = New Size(1100, 700)}
        frmPreview.Controls.Add(New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill, .Document = rpt.Document})
        frmPreview.Show()
    End Sub

    ' Whether lngValue lies between the numbers typed in the two boxes ("/" in a date is
    ' dropped); an empty box leaves its end of the range open.
    Private Function fnc範囲内(ByVal lngValue As Long, ByVal txtFrom As TextBox, ByVal txtTo As TextBox) As Boolean
        Dim strFrom As String = txtFrom.Text.Replace("/", "").Trim
        Dim strTo As String = txtTo.Text.Replace("/", "").Trim
        Return (strFrom = "" OrElse lngValue >= Val(strFrom)) AndAlso (strTo = "" OrElse lngValue <= Val(strTo))
    End Function

    Public Function fncTenpo_Nm_Get(ByVal intCD As Integer) As String
        Return fncNm_Get("TENPO", intCD)
    End Function

    Public Function fncBumon_Nm_Get(ByVal intCD As Integer) As String
        Return fncNm_Get("BUMON", intCD)
    End Function

    Public Function fncSiire_Nm_Get(ByVal intCD As Integer) As String
        Return fncNm_Get("SIIRE", intCD)
    End Function

    ' The name of code intCD in the master strTable, or "" when the master does not hold it.
    Private Function fncNm_Get(ByVal strTable As String, ByVal intCD As Integer) As String
        For Each dtr As DataRow In gobjCommDB.mdsDB.Tables(strTable).Rows
            If CInt(dtr("CD")) = intCD Then Return dtr("NM").ToString
        Next
        Return ""
    End Function

End Module
