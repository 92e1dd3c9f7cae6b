''' <summary>
''' The print-range window: the condition slots that gudt項目Data turns on, the radio groups
''' that are on, the kinds to print and the print button.
''' </summary>
Public Class Frmプリント範囲
    Inherits Form

    ''' <summary>The condition slots 1 to 23.</summary>
    Public gudt項目Data(23) As 項目

    ''' <summary>
    ''' Reused as the name label of slot 2 in Load, so it is the one slot label that other code can
    ''' reach by name.
    ''' </summary>
    Friend lbl年月 As New Label
    ''' <summary>
    ''' Each pair holds the lower and upper end of one slot's range; Load maps them to slots 1 to 23
    ''' in this declaration order.
    ''' </summary>
    Friend txt店舗From As New TextBox, txt店舗To As New TextBox
    Friend txt年月From As New TextBox, txt年月To As New TextBox
    Friend txt日付From As New TextBox, txt日付To As New TextBox
    Friend txt大分類From As New TextBox, txt大分類To As New TextBox
    Friend txt分類From As New TextBox, txt分類To As New TextBox
    Friend txt部門From As New TextBox, txt部門To As New TextBox
    Friend txt仕入先From As New TextBox, txt仕入先To As New TextBox
    Friend txtメーカーFrom As New TextBox, txtメーカーTo As New TextBox
    Friend txt商品From As New TextBox, txt商品To As New TextBox
    Friend txt得意先From As New TextBox, txt得意先To As New TextBox
    Friend txt担当者From As New TextBox, txt担当者To As New TextBox
    Friend txtクラスFrom As New TextBox, txtクラスTo As New TextBox
    Friend txt委託From As New TextBox, txt委託To As New TextBox
    Friend txtレポートFrom As New TextBox, txtレポートTo As New TextBox
    Friend txtレジFrom As New TextBox, txtレジTo As New TextBox
    Friend txt品番From As New TextBox, txt品番To As New TextBox
    Friend txtカラーFrom As New TextBox, txtカラーTo As New TextBox
    Friend txtサイズFrom As New TextBox, txtサイズTo As New TextBox
    Friend txt季節From As New TextBox, txt季節To As New TextBox
    Friend txt年月日From As New TextBox, txt年月日To As New TextBox
    Friend txt年月日２From As New TextBox, txt年月日２To As New TextBox
    Friend txt年月日３From As New TextBox, txt年月日３To As New TextBox
    Friend txt年月日４From As New TextBox, txt年月日４To As New TextBox

    ''' <summary>
    ''' All five kinds start ticked, so a print with nothing changed keeps every kind; sub印刷 reads
    ''' these boxes directly.
    ''' </summary>
    Friend chk発注 As New CheckBox With {.Text = "発注", .Checked = True}
    Friend chk仕入 As New CheckBox With {.Text = "仕入", .Checked = True}
    Friend chk移動 As New CheckBox With {.Text = "移動", .Checked = True}
    Friend chk売上 As New CheckBox With {.Text = "売上", .Checked = True}
    Friend chk夜間 As New CheckBox With {.Text = "夜間", .Checked = True}
    Friend WithEvents btn印刷 As New Button With {.Text = "印刷"}
    ''' <summary>
    ''' Only indices 1 to 3 are used; an index stays Nothing while its group is off, which
    ''' fncRbn_Type relies on.
    ''' </summary>
    Private ReadOnly mgbxRadio(3) As GroupBox

    ' Lays the window out from the definitions, which the start fills before it is shown.
    Private Sub Frmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Text = gstrPGMID & " " & gHeaderTitle
        ' Index 0 is Nothing so that each array index equals its slot number in gudt項目Data.
        Dim txtFrom() As TextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From,
            txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom,
            txt委託From, txtレポートFrom, txtレジFrom, txt品番From, txtカラーFrom, txtサイズFrom, txt季節From,
            txt年月日From, txt年月日２From, txt年月日３From, txt年月日４From}
        Dim txtTo() As TextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To,
            txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo,
            txt委託To, txtレポートTo, txtレジTo, txt品番To, txtカラーTo, txtサイズTo, txt季節To,
            txt年月日To, txt年月日２To, txt年月日３To, txt年月日４To}

        If gintIni処理店舗 <> 99999 Then
            txt店舗From.Text = CStr(gintIni処理店舗)
            txt店舗From.ReadOnly = True
        End If

        ' intY ends up 30 below the lowest shown slot, which is where the radio groups and the
        ' kind boxes start; it stays 10 when no slot is shown.
        Dim intY As Integer = 10
        For intI As Integer = 1 To 23
            With gudt項目Data(intI)
                Dim blnShow As Boolean = (.mintFlag = 1)
                ' Example: slot 1 with FLAG 1 and TOFLAG 1 but a fixed store of 2 gives blnTo
                ' False, so only one store box shows.
                Dim blnTo As Boolean = blnShow AndAlso .mintToTxtFlag = 1 AndAlso Not (intI = 1 AndAlso gintIni処理店舗 <> 99999)
                Dim lblName As Label = If(intI = 2, lbl年月, New Label)
                ' Asterisks are removed from the defined name before it is shown.
                lblName.Text = Replace(.mstrName, "*", "")
                lblName.SetBounds(10, .mintPosY, 100, 22)
                txtFrom(intI).SetBounds(115, .mintPosY, 110, 22)
                txtTo(intI).SetBounds(255, .mintPosY, 110, 22)
                Dim lblKara As New Label With {.Text = "～"}
                lblKara.SetBounds(230, .mintPosY, 22, 22)
                lblName.Visible = blnShow
                txtFrom(intI).Visible = blnShow
                lblKara.Visible = blnTo
                txtTo(intI).Visible = blnTo
                ' Hidden slots are still added, so every text box sits on the form and sub印刷 can
                ' read it as empty.
                Controls.AddRange({lblName, txtFrom(intI), lblKara, txtTo(intI)})
                ' Example: shown slots at POSY 10 and 40 give intY = Max(40, 70) = 70.
                If blnShow Then intY = Math.Max(intY, .mintPosY + 30)
            End With
        Next

        For intN As Integer = 1 To 3
            Dim udtRadio As ラジオボックス項目 = gudtラジオボックス項目Data(intN)
            If udtRadio.mintFlag = 1 Then
                ' The groups stand side by side, 125 apart: group 1 at x 10, group 2 at 135, group
                ' 3 at 260, all at height intY.
                mgbxRadio(intN) = New GroupBox With {.Text = udtRadio.mstrGbxNm, .Bounds = New Rectangle(10 + (intN - 1) * 125, intY, 120, 200)}
                Dim strChoice() As String = {udtRadio.mstrchkNm1, udtRadio.mstrchkNm2, udtRadio.mstrchkNm3, udtRadio.mstrchkNm4,
                    udtRadio.mstrchkNm5, udtRadio.mstrchkNm6, udtRadio.mstrchkNm7, udtRadio.mstrchkNm8}
                For intC As Integer = 1 To 8
                    ' Empty choice names are skipped; Tag keeps the choice's own number (1 to 8),
                    ' while the button's position and its starting tick come from how many buttons
                    ' were already added, so the first named choice starts ticked and no gaps
                    ' appear.
                    If strChoice(intC - 1) <> "" Then
                        Dim intCount As Integer = mgbxRadio(intN).Controls.Count
                        mgbxRadio(intN).Controls.Add(New RadioButton With {.Text = strChoice(intC - 1), .Tag = intC,
                            .Checked = (intCount = 0), .Bounds = New Rectangle(8, 20 + intCount * 22, 105, 22)})
                    End If
                Next
                Controls.Add(mgbxRadio(intN))
            End If
        Next
        ' The 210 rows of group height are added once, whether one group or three are on.
        If mgbxRadio.Any(Function(gbx) gbx IsNot Nothing) Then intY += 210

        Dim chkKind() As CheckBox = {chk発注, chk仕入, chk移動, chk売上, chk夜間}
        For intK As Integer = 0 To 4
            chkKind(intK).SetBounds(10 + intK * 70, intY, 65, 22)
        Next
        Controls.AddRange(chkKind)
        btn印刷.SetBounds(285, intY + 35, 80, 28)
        Controls.Add(btn印刷)
        ClientSize = New Size(380, intY + 75)
    End Sub

    ''' <summary>The number (1 to 8) of the choice picked in radio group intN, 0 when it is off.</summary>
    Friend Function fncRbn_Type(ByVal intN As Integer) As Integer
        ' Gives 0 for a group that is off, and FirstOrDefault gives 0 when the group has no ticked
        ' button.
        If mgbxRadio(intN) Is Nothing Then Return 0
        Return mgbxRadio(intN).Controls.OfType(Of RadioButton).Where(Function(rbn) rbn.Checked).Select(Function(rbn) CInt(rbn.Tag)).FirstOrDefault
    End Function

    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        ' sub印刷 reads this window through gFrmプリント範囲, so the values it uses come from that
        ' instance, not from Me.
        sub印刷()
    End Sub

End Class
