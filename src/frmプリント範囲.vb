''' <summary>
''' Print-range form. Each print-range item whose mintFlag is 1 gets a row: its name, the From box
''' and, where mintToTxtFlag is 1, "から" and the To box. The print button prints the report.
''' </summary>
Public Class frmプリント範囲
    Inherits Form

    ''' <summary>Print-range items 1 to 15 from SK3006.ini; element 0 is not used.</summary>
    Public gudt項目Data(15) As 項目Data

    Public txt店舗From As New TextBox, txt店舗To As New TextBox
    Public txt年月From As New TextBox, txt年月To As New TextBox
    Public txt日付From As New TextBox, txt日付To As New TextBox
    Public txt大分類From As New TextBox, txt大分類To As New TextBox
    Public txt分類From As New TextBox, txt分類To As New TextBox
    Public txt部門From As New TextBox, txt部門To As New TextBox
    Public txt仕入先From As New TextBox, txt仕入先To As New TextBox
    Public txtメーカーFrom As New TextBox, txtメーカーTo As New TextBox
    Public txt商品From As New TextBox, txt商品To As New TextBox
    Public txt得意先From As New TextBox, txt得意先To As New TextBox
    Public txt担当者From As New TextBox, txt担当者To As New TextBox
    Public txtクラスFrom As New TextBox, txtクラスTo As New TextBox
    Public txt委託From As New TextBox, txt委託To As New TextBox
    Public txtレポートFrom As New TextBox, txtレポートTo As New TextBox
    Public txtレジFrom As New TextBox, txtレジTo As New TextBox
    Private WithEvents btn印刷 As New Button With {.Text = "印刷"}

    Private Sub frmプリント範囲_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim txtFrom() As TextBox = {Nothing, txt店舗From, txt年月From, txt日付From, txt大分類From, txt分類From, txt部門From, txt仕入先From, txtメーカーFrom, txt商品From, txt得意先From, txt担当者From, txtクラスFrom, txt委託From, txtレポートFrom, txtレジFrom}
        Dim txtTo() As TextBox = {Nothing, txt店舗To, txt年月To, txt日付To, txt大分類To, txt分類To, txt部門To, txt仕入先To, txtメーカーTo, txt商品To, txt得意先To, txt担当者To, txtクラスTo, txt委託To, txtレポートTo, txtレジTo}
        Dim intTop As Integer = 12

        Text = gstrPGMID & " " & gHeaderTitle
        For c = 1 To 15
            If gudt項目Data(c).mintFlag <> 1 Then Continue For
            Controls.Add(New Label With {.Text = gudt項目Data(c).mstrName, .Left = 12, .Top = intTop + 3, .AutoSize = True})
            txtFrom(c).SetBounds(120, intTop, 110, 20)
            Controls.Add(txtFrom(c))
            If gudt項目Data(c).mintToTxtFlag = 1 Then
                Controls.Add(New Label With {.Text = "から", .Left = 236, .Top = intTop + 3, .AutoSize = True})
                txtTo(c).SetBounds(276, intTop, 110, 20)
                Controls.Add(txtTo(c))
            End If
            intTop += 28
        Next
        btn印刷.SetBounds(276, intTop + 8, 110, 28)
        Controls.Add(btn印刷)
        ClientSize = New Size(400, intTop + 48)
    End Sub

    Private Sub btn印刷_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn印刷.Click
        Call sub印刷処理()
    End Sub

    ''' <summary>
    ''' Prints the report for the typed date: the periods of the date, then the data, then the
    ''' report, which reads the data when constructed. A date that is not yyyy/MM/dd is refused
    ''' with a message and nothing prints.
    ''' </summary>
    Public Sub sub印刷処理()
        Dim dtm日付 As Date
        If Not Date.TryParseExact(txt日付From.Text, "yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtm日付) Then
            MsgBox("日付は yyyy/MM/dd で入力してください。", MsgBoxStyle.Exclamation, gstrPGMID)
            Exit Sub
        End If
        gobj日付管理.sub期間設定(dtm日付)
        gobjCommDB.subデータ取得()
        Dim rpt As New RptSK3006_Out
        rpt.Run()
        rpt.Document.Print(False, False)
        gcntFP.Hide()
    End Sub
End Class
