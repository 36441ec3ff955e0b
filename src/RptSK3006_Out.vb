' Prints a per-store report of day, week and month figures with ActiveReports in unbound mode,
' reading rows by index from the shared table gdtbMain instead of from a bound data source.
' DataInitialize sets the page-number options, the search-condition and heading labels, and the
' field list. FetchData then copies one row per call into those fields until it signals EOF,
' formatting counts and amounts and deriving share, 前年比 and 粗利益率 percentages. Detail_Format
' bookmarks and shades each printed row, and GrpFTENPO_Format recomputes the same percentages from
' each store footer's totals and restarts the shading. The row cursor mintI and the shading
' counter mint網掛けCnt are the state these events share.
Imports System.Data.OracleClient
Imports ActiveReports
Imports ActiveReports.Interop

''' <summary>
''' No DataSource is set in this class, so the engine asks FetchData for every record, and the
''' Format events below run once per detail row and once per store footer.
''' </summary>
Public Class RptSK3006_Out
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' Index of the next gdtbMain row that FetchData will read. It starts at 0 only when the
    ''' instance is built, and DataInitialize does not reset it, so an instance feeds its rows
    ''' through a single run.
    ''' </summary>
    Dim mintI As Integer = 0        'gdtbMain の処理件数
    ''' <summary>
    ''' Parity counter for row shading. The 1 set here is replaced by 0 in DataInitialize and again
    ''' after every store footer, so even counts, including the first row of each block, get the
    ''' shaded colour.
    ''' </summary>
    Dim mint網掛けCnt As Integer = 1
    Dim mintGyo As Integer      '現在の行を数える
    Dim mintDataMax As Integer  '最大レコード数(店舗)
    ''' <summary>
    ''' Read once from gdtbMain.Rows.Count when the instance is created, before the constructor body
    ''' calls InitializeReport. gdtbMain must already be filled, and not Nothing, by then, and rows
    ''' added later are never fetched. Example: with 3 rows FetchData reads indexes 0, 1 and 2 and
    ''' reports EOF on the fourth call.
    ''' </summary>
    Dim mintDitailMax As Integer = gdtbMain.Rows.Count   'Detail行数
    Dim mintMaxPage As Integer  'プリント最終ページ
    Dim mintPage As Integer     '現在のページ
    Dim mbln1LinePrint As Boolean   '1行印字フラグ
    ''' <summary>
    ''' Holds the TENPO value of the row FetchData read most recently; the value passes through an
    ''' implicit conversion to Integer on assignment.
    ''' </summary>
    Dim mintTenpo As Integer        '店舗保存
#Region " ActiveReports デザイナで生成されたコード "

    ''' <summary>
    ''' The field initializers above have already run when this body starts. Every section and
    ''' control reference stays Nothing until InitializeReport returns.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '注意: Microsoft Windows フォームデザイナで必要です.

        'この呼び出しを変更しないでください.
        InitializeReport()

    End Sub

#End Region

    Public Sub InitializeReport()
        ' Loads the layout from the embedded resource SK3006.RptSK3006_Out.rpx in this type's
        ' assembly. Every section and control lookup below depends on what this call creates.
        LoadLayout(Me.GetType, "SK3006.RptSK3006_Out.rpx")

        ' Sections are found by name. Assigning them to the WithEvents fields attaches the Handles
        ' Detail.Format and GrpFTENPO.Format handlers, so these assignments must be done before
        ' the report runs.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHead = CType(Me.Sections("GrpHead"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are taken by their position within each section, so these indexes must match
        ' the control order in the .rpx. Inserting or reordering controls in the designer shifts
        ' the positions: a type mismatch throws InvalidCastException, and a same-type shift
        ' silently points a field at the wrong control.
        Me.lblH8 = CType(Me.GrpHead.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.GrpHead.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.GrpHead.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.GrpHead.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.GrpHead.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.GrpHead.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.GrpHead.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.GrpHead.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.GrpHead.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.GrpHead.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.GrpHead.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.GrpHead.Controls(11), DataDynamics.ActiveReports.Label)
        Me.txtHead = CType(Me.GrpHead.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.GrpHead.Controls(13), DataDynamics.ActiveReports.Label)
        Me.Label1 = CType(Me.GrpHead.Controls(14), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.GrpHead.Controls(15), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.GrpHead.Controls(16), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.GrpHead.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.GrpHead.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.GrpHead.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtPage = CType(Me.GrpHead.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.GrpHead.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.GrpHead.Controls(22), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.GrpHead.Controls(23), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.GrpHead.Controls(24), DataDynamics.ActiveReports.Line)
        Me.Label19 = CType(Me.GrpHead.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_CD = CType(Me.GrpHead.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblH_TENPO_NM = CType(Me.GrpHead.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.GrpHead.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.GrpHead.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.GrpHead.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.GrpHead.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.GrpHead.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.GrpHead.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl1Kara = CType(Me.GrpHead.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.GrpHead.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.GrpHead.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.GrpHead.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.GrpHead.Controls(38), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.GrpHead.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.GrpHead.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.GrpHead.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.GrpHead.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.GrpHead.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.GrpHead.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.GrpHead.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.GrpHead.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.GrpHead.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.GrpHead.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.GrpHead.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.GrpHead.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.GrpHead.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.GrpHead.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.GrpHead.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.GrpHead.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.GrpHead.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.GrpHead.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.GrpHead.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.GrpHead.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.GrpHead.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.GrpHead.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.GrpHead.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.GrpHead.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.GrpHead.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.GrpHead.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.GrpHead.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.GrpHead.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.GrpHead.Controls(67), DataDynamics.ActiveReports.Label)
        Me.LineHead = CType(Me.GrpHead.Controls(68), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.GrpHead.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.GrpHead.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.GrpHead.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.GrpHead.Controls(72), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.GrpHead.Controls(73), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.GrpHead.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.GrpHead.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.GrpHead.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.GrpHead.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.GrpHead.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.GrpHead.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.GrpHead.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.GrpHead.Controls(81), DataDynamics.ActiveReports.Label)
        ' Detail controls 0 to 32. Detail_Format reads txtTENPO_CD and txtTENPO_NM from this set
        ' to build its bookmark text.
        Me.txtM_KOSU = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KINGAKU = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtM_KOUSEI = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtM_ZENNEN = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtBUMON_CD = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtBUNRI_KEY = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtDBNRI_KEY = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_KEY = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_NM = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_CD = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.TextBox2 = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.TextBox3 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.TextBox4 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.txtM_ARARI = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KOSU = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KINGAKU = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtW_KOUSEI = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtW_ZENNEN = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtW_ARARI = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.lblD_KOSU = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtD_KINKAKU = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtD_KOUSEI = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtD_ZENNEN = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtD_ARARI = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtD_DKEI = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtD_UKEI = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.TextBox)
        Me.TextBox5 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.TextBox)
        Me.TextBox6 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.TextBox7 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.TextBox10 = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.TextBox)
        Me.txtD_ARAKIN = CType(Me.Detail.Controls(30), DataDynamics.ActiveReports.TextBox)
        Me.txtW_ARAKIN = CType(Me.Detail.Controls(31), DataDynamics.ActiveReports.TextBox)
        Me.txtM_ARAKIN = CType(Me.Detail.Controls(32), DataDynamics.ActiveReports.TextBox)
        ' Store footer controls. GrpFTENPO_Format parses the Text of the kingaku, ZD/ZW/ZM_KINGAKU
        ' and ARAKIN boxes and writes the ZENNEN and ARARI boxes, so these references must point
        ' at exactly those controls.
        Me.TextBox1 = CType(Me.GrpFTENPO.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Line2 = CType(Me.GrpFTENPO.Controls(1), DataDynamics.ActiveReports.Line)
        Me.txtTENPO_ZD_KINGAKU = CType(Me.GrpFTENPO.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZW_KINGAKU = CType(Me.GrpFTENPO.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_ZM_KINGAKU = CType(Me.GrpFTENPO.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.TextBox = CType(Me.GrpFTENPO.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txttenpo_M_kingaku = CType(Me.GrpFTENPO.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txttenpo_M_ZENNEN = CType(Me.GrpFTENPO.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_M_ARARI = CType(Me.GrpFTENPO.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.TextBox9 = CType(Me.GrpFTENPO.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.txttenpo_W_kingaku = CType(Me.GrpFTENPO.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.txttenpo_W_ZENNEN = CType(Me.GrpFTENPO.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_W_ARARI = CType(Me.GrpFTENPO.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.TextBox14 = CType(Me.GrpFTENPO.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_kingaku = CType(Me.GrpFTENPO.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.txttenpo_D_ZENNEN = CType(Me.GrpFTENPO.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_D_ARARI = CType(Me.GrpFTENPO.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_D_DKEI = CType(Me.GrpFTENPO.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_D_UKEI = CType(Me.GrpFTENPO.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_W_DKEI = CType(Me.GrpFTENPO.Controls(19), DataDynamics.ActiveReports.TextBox)
        Me.txtTenpo_W_UKEI = CType(Me.GrpFTENPO.Controls(20), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_DKEI = CType(Me.GrpFTENPO.Controls(21), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_UKEI = CType(Me.GrpFTENPO.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_D_ARAKIN = CType(Me.GrpFTENPO.Controls(23), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_W_ARAKIN = CType(Me.GrpFTENPO.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.txtTENPO_M_ARAKIN = CType(Me.GrpFTENPO.Controls(25), DataDynamics.ActiveReports.TextBox)
        ' Report footer controls are wired here, but DataInitialize sets ReportFooter.Visible to
        ' False, so the txtTOTAL_* boxes do not print.
        Me.txtTOTAL_M_ZENNEN = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_M_KINGAKU = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_M_KOSU = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_ZENNEN = CType(Me.ReportFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_KINGAKU = CType(Me.ReportFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_W_KOSU = CType(Me.ReportFooter.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_ZENNEN = CType(Me.ReportFooter.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_KINGAKU = CType(Me.ReportFooter.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.txtTOTAL_D_KOSU = CType(Me.ReportFooter.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.Label7 = CType(Me.ReportFooter.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Line4 = CType(Me.ReportFooter.Controls(10), DataDynamics.ActiveReports.Line)
    End Sub

    '宣言
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    ''' <summary>
    ''' Of these sections, only Detail and GrpFTENPO have Format handlers in this class. Their
    ''' handlers attach when InitializeReport assigns the sections.
    ''' </summary>
    Public WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHead As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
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
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Label19 As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_CD As DataDynamics.ActiveReports.Label
    Private lblH_TENPO_NM As DataDynamics.ActiveReports.Label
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
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private txtM_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtM_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtM_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtBUMON_CD As DataDynamics.ActiveReports.TextBox
    Private txtBUNRI_KEY As DataDynamics.ActiveReports.TextBox
    Private txtDBNRI_KEY As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_KEY As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_NM As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_CD As DataDynamics.ActiveReports.TextBox
    Private TextBox2 As DataDynamics.ActiveReports.TextBox
    Private TextBox3 As DataDynamics.ActiveReports.TextBox
    Private TextBox4 As DataDynamics.ActiveReports.TextBox
    Private txtM_ARARI As DataDynamics.ActiveReports.TextBox
    Private txtW_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtW_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtW_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtW_ARARI As DataDynamics.ActiveReports.TextBox
    Private lblD_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtD_KINKAKU As DataDynamics.ActiveReports.TextBox
    Private txtD_KOUSEI As DataDynamics.ActiveReports.TextBox
    Private txtD_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtD_ARARI As DataDynamics.ActiveReports.TextBox
    Private txtD_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtD_UKEI As DataDynamics.ActiveReports.TextBox
    Private TextBox5 As DataDynamics.ActiveReports.TextBox
    Private TextBox6 As DataDynamics.ActiveReports.TextBox
    Private TextBox7 As DataDynamics.ActiveReports.TextBox
    Private TextBox10 As DataDynamics.ActiveReports.TextBox
    Private txtD_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtW_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtM_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private TextBox1 As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private txtTENPO_ZD_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZW_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_ZM_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private TextBox As DataDynamics.ActiveReports.TextBox
    Private txttenpo_M_kingaku As DataDynamics.ActiveReports.TextBox
    Private txttenpo_M_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_M_ARARI As DataDynamics.ActiveReports.TextBox
    Private TextBox9 As DataDynamics.ActiveReports.TextBox
    Private txttenpo_W_kingaku As DataDynamics.ActiveReports.TextBox
    Private txttenpo_W_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_W_ARARI As DataDynamics.ActiveReports.TextBox
    Private TextBox14 As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_kingaku As DataDynamics.ActiveReports.TextBox
    Private txttenpo_D_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_D_ARARI As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_D_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_D_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_W_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTenpo_W_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_DKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_UKEI As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_D_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_W_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTENPO_M_ARAKIN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_M_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_M_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_M_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_W_KOSU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_ZENNEN As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_KINGAKU As DataDynamics.ActiveReports.TextBox
    Private txtTOTAL_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label7 As DataDynamics.ActiveReports.Label
    Private Line4 As DataDynamics.ActiveReports.Line



    ''' <summary>
    ''' Runs once per run, before the first FetchData. The field list must exist before the
    ''' Fields(...).Value assignments at the end of this method and in FetchData. The two label
    ''' routines only change label text and visibility in GrpHead, so they can run first.
    ''' </summary>
    Private Sub RptSK3006_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize

        ' When gintIniTotalPage is 1, the page-number box and Label5 are hidden and Label6 is
        ' moved to Left 9.66 in the layout's units. txtTotalPage also switches to a running
        ' summary over the whole report (SummaryRunning.All) instead of one per group or page.
        If gintIniTotalPage = 1 Then
            Label6.Left = 9.66
            txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            txtPage.Visible = False
            Label5.Visible = False
        End If

        ' Fills the search-condition labels first, then the column headings; both read the
        ' print-range form gFrmプリント範囲 and shared header data.
        Call sub検索条件設定処理()

        Call subヘッダー項目設定処理()

        ' The store footer carries the per-store totals, while the report footer is suppressed for
        ' every run of this report.
        GrpFTENPO.Visible = True
        ReportFooter.Visible = False

        '------------------------------
        ' データフィールド作成・初期化
        '------------------------------
        Me.Fields.Add("PGMID")
        ' Each name used in Me.Fields(...) below or in FetchData is created here. These values are
        ' what the report reads for every fetched record.
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")
        Me.Fields.Add("H_TENPO_CD")
        Me.Fields.Add("H_TENPO_NM")
        Me.Fields.Add("BUNRI_KEY")
        Me.Fields.Add("DBNRI_KEY")
        Me.Fields.Add("TENPO_KEY")
        Me.Fields.Add("TENPO_CD")
        Me.Fields.Add("TENPO_NM")
        Me.Fields.Add("BUMON_CD")
        Me.Fields.Add("BUMON_NM")
        Me.Fields.Add("D_KOSU")
        Me.Fields.Add("D_KINGAKU")
        Me.Fields.Add("ZD_KINGAKU")
        Me.Fields.Add("D_KOUSEI")
        Me.Fields.Add("D_ZENNEN")
        Me.Fields.Add("D_DKEI")
        Me.Fields.Add("D_UKEI")
        Me.Fields.Add("D_ARARI")
        Me.Fields.Add("D_ARAKIN")
        Me.Fields.Add("W_KOSU")
        Me.Fields.Add("W_KINGAKU")
        Me.Fields.Add("ZW_KINGAKU")
        Me.Fields.Add("W_KOUSEI")
        Me.Fields.Add("W_ZENNEN")
        Me.Fields.Add("W_DKEI")
        Me.Fields.Add("W_UKEI")
        Me.Fields.Add("W_ARARI")
        Me.Fields.Add("W_ARAKIN")
        Me.Fields.Add("M_KOSU")
        Me.Fields.Add("M_KINGAKU")
        Me.Fields.Add("ZM_KINGAKU")
        Me.Fields.Add("M_KOUSEI")
        Me.Fields.Add("M_ZENNEN")
        Me.Fields.Add("M_DKEI")
        Me.Fields.Add("M_UKEI")
        Me.Fields.Add("M_ARARI")
        Me.Fields.Add("M_ARAKIN")
        Me.Fields.Add("BUNRI_CD")
        Me.Fields.Add("BUNRI_NM")
        Me.Fields.Add("DBNRI_CD")
        Me.Fields.Add("DBNRI_NM")


        ' Per-run resets. Because the shading counter starts at 0, the first detail row is shaded.
        mint網掛けCnt = 0
        mintPage = 0
        mintGyo = 0
        mbln1LinePrint = True

        Me.Fields("PGMID").Value = gstrPGMID
        Me.Fields("VER").Value = gstrVER
        ' Format "#######0" prints the sequence number with at least one digit and no grouping: 0
        ' gives "0", 1234 gives "1234".
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0")
        ' The kanji prefix, the colon and the 年/月/日 characters pass through Format as literal
        ' text; only the y, M, d, H, m and s patterns are replaced. The time is taken once per
        ' run, so every page shows the same value.
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        ' Slot 0 of gcntFP.mcntFPintPbar receives the total row count here. FetchData writes the
        ' running count into slot 1 after each row.
        gcntFP.mcntFPintPbar(0) = mintDitailMax

    End Sub

    ''' <summary>
    ''' The engine calls this repeatedly. Each call copies gdtbMain row mintI into the fields and
    ''' advances mintI, and the call after the last row sets EOF. Every URKEI, ZD/ZW/ZM_URKEI and
    ''' ARAKIN column read with CDec must hold a number, because CDec throws InvalidCastException on
    ''' DBNull.
    ''' </summary>
    Private Sub RptSK3006_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' One-element key array for Rows.Find, matching a single-column primary key.
        Dim target(0) As Object
        Dim dtrow_i As DataRow

        ' EOF is set once mintI reaches the row count. With an empty table the very first call
        ' ends the data and no detail rows print.
        If mintI > (mintDitailMax - 1) Then
            eArgs.EOF = True 'FetchEOFをTrueにすると終端と認識する
            Exit Sub
        End If
        'データテーブル格納
        Dim dtrow As DataRow = gdtbMain.Rows(mintI)
        ' TITLE is rewritten on every row with the same shared gHeaderTitle value.
        Me.Fields("TITLE").Value = gHeaderTitle

        '店舗=99999
        mintTenpo = dtrow.Item("TENPO")

        ' The row with TENPO 99999 is the all-store total. Its group heading shows a blank code
        ' and 店舗合計, while TENPO_CD and TENPO_NM below still use 99999 and the name looked up for
        ' it.
        If CInt(dtrow.Item("TENPO")) = 99999 Then
            Me.Fields("H_TENPO_CD").Value = ""
            Me.Fields("H_TENPO_NM").Value = "店舗合計"
        Else
            ' Format "####0" prints the code without padding or grouping: 123 gives "123", 99999
            ' gives "99999".
            Me.Fields("H_TENPO_CD").Value = Format(dtrow.Item("TENPO"), "####0")
            Me.Fields("H_TENPO_NM").Value = gFnc店舗名称取得(dtrow.Item("TENPO"))
        End If

        Me.Fields("TENPO_CD").Value = Format(dtrow.Item("TENPO"), "####0")
        ' gFnc店舗名称取得 is called a second time for the same TENPO, including the 99999 row.
        Me.Fields("TENPO_NM").Value = gFnc店舗名称取得(dtrow.Item("TENPO"))

        ' Counts and amounts are stored as display strings with thousands separators: 1234567
        ' gives "1,234,567", 0 gives "0", and -1234 gives "-1,234". The KINGAKU fields take the
        ' URKEI columns, and the ZD_KINGAKU field takes ZD_URKEI.
        Me.Fields("D_KOSU").Value = Format(dtrow.Item("D_KOSU"), "###,###,##0")
        Me.Fields("D_KINGAKU").Value = Format(dtrow.Item("D_URKEI"), "###,###,##0")
        Me.Fields("D_DKEI").Value = Format(dtrow.Item("D_DKEI"), "###,###,##0")
        Me.Fields("D_UKEI").Value = Format(dtrow.Item("D_UKEI"), "###,###,##0")
        Me.Fields("ZD_KINGAKU").Value = Format(dtrow.Item("ZD_URKEI"), "###,###,##0")
        ' Looks up the all-store row, key 99999, in gdtbTenpoTotal. The table needs a
        ' single-column primary key, because DataRowCollection.Find throws
        ' MissingPrimaryKeyException without one and needs one key value per key column.
        target(0) = 99999
        dtrow_i = gdtbTenpoTotal.Rows.Find(target)

        ' With no total row there is nothing to divide by, so D_KOUSEI prints 0.00%.
        If dtrow_i Is Nothing Then
            Me.Fields("D_KOUSEI").Value = (Format(0, "###0.00") & "%")
        Else
            ' Share of the all-store total: row D_URKEI / total D_URKEI × 100. A zero on either
            ' side prints 0.00%, which also keeps Decimal division from throwing on a zero
            ' divisor. Example: 2500 / 10000 × 100 = 25 gives "25.00%", and the 99999 row itself
            ' gives "100.00%". Or evaluates both sides every time.
            If (CDec(dtrow.Item("D_URKEI")) = 0) Or (CDec(dtrow_i.Item("D_URKEI")) = 0) Then
                Me.Fields("D_KOUSEI").Value = (Format(0, "###0.00") & "%")
            Else
                Me.Fields("D_KOUSEI").Value = (Format(CDec(dtrow.Item("D_URKEI")) / CDec(dtrow_i.Item("D_URKEI")) * 100, "###0.00") & "%")
            End If
        End If

        ' 前年比: current D_URKEI against prior-year ZD_URKEI. Example: 11000 / 10000 × 100 = 110
        ' gives "110.00%"; a zero on either side prints 0.00%.
        If (CDec(dtrow.Item("D_URKEI")) = 0) Or (CDec(dtrow.Item("ZD_URKEI")) = 0) Then
            Me.Fields("D_ZENNEN").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("D_ZENNEN").Value = (Format(CDec(dtrow.Item("D_URKEI")) / CDec(dtrow.Item("ZD_URKEI")) * 100, "###0.00") & "%")
        End If

        ' 粗利益率: D_ARAKIN / D_URKEI × 100. The format "###0.00" always gives two decimals and at
        ' least one integer digit. Example: 300 / 1200 × 100 = 25 gives "25.00%", and ARAKIN -50
        ' on 1000 gives "-5.00%".
        If (CDec(dtrow.Item("D_URKEI")) = 0) Or (CDec(dtrow.Item("D_ARAKIN")) = 0) Then
            Me.Fields("D_ARARI").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("D_ARARI").Value = (Format((CDec(dtrow.Item("D_ARAKIN")) / CDec(dtrow.Item("D_URKEI")) * 100), "###0.00") & "%")
        End If
        ' ARAKIN is passed through as the raw column value, not as a formatted display string like
        ' the amounts above.
        Me.Fields("D_ARAKIN").Value = dtrow.Item("D_ARAKIN")

        ' Week columns repeat the day-column steps using the W_ columns.
        Me.Fields("W_KOSU").Value = Format(dtrow.Item("W_KOSU"), "###,###,##0")
        Me.Fields("W_KINGAKU").Value = Format(dtrow.Item("W_URKEI"), "###,###,##0")
        Me.Fields("W_DKEI").Value = Format(dtrow.Item("W_DKEI"), "###,###,##0")
        Me.Fields("W_UKEI").Value = Format(dtrow.Item("W_UKEI"), "###,###,##0")
        Me.Fields("ZW_KINGAKU").Value = Format(dtrow.Item("ZW_URKEI"), "###,###,##0")
        ' Same 99999 key, so this returns the same total row as the day block.
        target(0) = 99999
        dtrow_i = gdtbTenpoTotal.Rows.Find(target)

        If dtrow_i Is Nothing Then
            Me.Fields("W_KOUSEI").Value = (Format(0, "###0.00") & "%")
        Else
            ' Week share uses the same zero guard; Example: W_URKEI 500 of total 2000 gives
            ' "25.00%".
            If (CDec(dtrow.Item("W_URKEI")) = 0) Or (CDec(dtrow_i.Item("W_URKEI")) = 0) Then
                Me.Fields("W_KOUSEI").Value = (Format(0, "###0.00") & "%")
            Else
                Me.Fields("W_KOUSEI").Value = (Format(CDec(dtrow.Item("W_URKEI")) / CDec(dtrow_i.Item("W_URKEI")) * 100, "###0.00") & "%")
            End If
        End If

        If (CDec(dtrow.Item("W_URKEI")) = 0) Or (CDec(dtrow.Item("ZW_URKEI")) = 0) Then
            Me.Fields("W_ZENNEN").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("W_ZENNEN").Value = (Format(CDec(dtrow.Item("W_URKEI")) / CDec(dtrow.Item("ZW_URKEI")) * 100, "###0.00") & "%")
        End If

        ' Same rate as the day block with the two zero tests in the opposite order. The result is
        ' unchanged because Or evaluates both tests anyway.
        If (CDec(dtrow.Item("W_ARAKIN")) = 0) Or (CDec(dtrow.Item("W_URKEI")) = 0) Then
            Me.Fields("W_ARARI").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("W_ARARI").Value = (Format(((CDec(dtrow.Item("W_ARAKIN")) / CDec(dtrow.Item("W_URKEI"))) * 100), "###0.00") & "%")
        End If
        Me.Fields("W_ARAKIN").Value = dtrow.Item("W_ARAKIN")

        ' Month columns repeat the same steps using the M_ columns.
        Me.Fields("M_KOSU").Value = Format(dtrow.Item("M_KOSU"), "###,###,##0")
        Me.Fields("M_KINGAKU").Value = Format(dtrow.Item("M_URKEI"), "###,###,##0")
        Me.Fields("M_DKEI").Value = Format(dtrow.Item("M_DKEI"), "###,###,##0")
        Me.Fields("M_UKEI").Value = Format(dtrow.Item("M_UKEI"), "###,###,##0")
        Me.Fields("ZM_KINGAKU").Value = Format(dtrow.Item("ZM_URKEI"), "###,###,##0")
        ' Same lookup again; the share for the 99999 row itself is 100.00% whenever its M_URKEI is
        ' non-zero.
        target(0) = 99999
        dtrow_i = gdtbTenpoTotal.Rows.Find(target)

        If dtrow_i Is Nothing Then
            Me.Fields("M_KOUSEI").Value = (Format(0, "###0.00") & "%")
        Else
            If (CDec(dtrow.Item("M_URKEI")) = 0) Or (CDec(dtrow_i.Item("M_URKEI")) = 0) Then
                Me.Fields("M_KOUSEI").Value = (Format(0, "###0.00") & "%")
            Else
                Me.Fields("M_KOUSEI").Value = (Format(CDec(dtrow.Item("M_URKEI")) / CDec(dtrow_i.Item("M_URKEI")) * 100, "###0.00") & "%")
            End If
        End If
        ' Month 前年比. Example: 9000 against 12000 gives 75 → "75.00%".
        If (CDec(dtrow.Item("M_URKEI")) = 0) Or (CDec(dtrow.Item("ZM_URKEI")) = 0) Then
            Me.Fields("M_ZENNEN").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("M_ZENNEN").Value = (Format(CDec(dtrow.Item("M_URKEI")) / CDec(dtrow.Item("ZM_URKEI")) * 100, "###0.00") & "%")
        End If
        ' Month 粗利益率. A zero ARAKIN gives 0.00% through the guard rather than through the
        ' division.
        If (CDec(dtrow.Item("M_ARAKIN")) = 0) Or (CDec(dtrow.Item("M_URKEI")) = 0) Then
            Me.Fields("M_ARARI").Value = (Format(0, "###0.00") & "%")
        Else
            Me.Fields("M_ARARI").Value = (Format((CDec(dtrow.Item("M_ARAKIN")) / CDec(dtrow.Item("M_URKEI")) * 100), "###0.00") & "%")
        End If
        Me.Fields("M_ARAKIN").Value = dtrow.Item("M_ARAKIN")

        ' mintI advances only after every field is set, so an exception above leaves the cursor on
        ' the same row.
        mintI = mintI + 1

        ' Publishes the number of rows processed so far against the total set in DataInitialize,
        ' then calls cntsubFP_Disp with argument 6 once per row.
        gcntFP.mcntFPintPbar(1) = mintI
        Call gcntFP.cntsubFP_Disp(6)

        eArgs.EOF = False '終端に達していないことをレポート側に知らせる

    End Sub

    ''' <summary>
    ''' Runs as each detail row is laid out, after that row's values are in place, so txtTENPO_CD
    ''' and txtTENPO_NM hold the current row. Every row adds a bookmark such as "(店舗：123)" followed
    ''' by the name, so a store with several detail rows gets several bookmark entries.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

        Me.Detail.AddBookmark("(店舗：" & txtTENPO_CD.Text & ")" & txtTENPO_NM.Text)

        'スタイル全書き直し　
        If (mint網掛けCnt Mod 2) = 0 Then
            ' Even counts get Gainsboro; odd counts get Nothing, which is Color.Empty and means no
            ' fill. The counter restarts at 0 per run and after every store footer, so each store
            ' block goes shaded, plain, shaded and so on. The same Detail section is formatted for
            ' every row, so both branches must set the colour or the previous row's colour would
            ' carry over.
            Detail.BackColor = Color.Gainsboro
        Else
            Detail.BackColor = Nothing
        End If

        mint網掛けCnt += 1

    End Sub

    ''' <summary>
    ''' Fills the column headings from entry 1 of gudt帳票ヘッダー項目Data. The exceptions are lblH4 to
    ''' lblH6, which show the date ranges in use instead of configured names.
    ''' </summary>
    Private Sub subヘッダー項目設定処理()
        Dim s As Integer = 1

        '   ヘッダー出力

        lblH1.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm1
        ' Only entry 1 is read, whatever other entries the array holds.
        lblH2.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm2
        lblH3.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm3
        ' lblH4 shows the print-range form's 日付From text exactly as typed.
        lblH4.Text = gFrmプリント範囲.txt日付From.Text
        ' The start and end values are integers. The format "0000/00/00" pads them to eight digits
        ' and inserts the slashes as literal characters: 12345678 gives "1234/56/78", and 1234567
        ' gives "0123/45/67".
        lblH5.Text = Format(gobj日付管理.mintStart週日付, "0000/00/00") & "-" & Format(gobj日付管理.mintEnd週日付, "0000/00/00")
        lblH6.Text = Format(gobj日付管理.mintStart月日付, "0000/00/00") & "-" & Format(gobj日付管理.mintEnd月日付, "0000/00/00")
        lblH7.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm7
        lblH8.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm8
        lblH9.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm9
        lblH10.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm10
        lblH11.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm11
        lblH12.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm12
        lblH13.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm13
        lblH14.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm14
        lblH15.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm15
        lblH16.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm16
        lblH17.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm17
        lblH18.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm18
        lblH19.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm19
        lblH20.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm20
        lblH21.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm21
        lblH22.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm22
        lblH23.Text = gudt帳票ヘッダー項目Data(s).mstrHeaderNm23

    End Sub

    ''' <summary>
    ''' Builds the search-condition block in GrpHead from the print-range form. It first collects
    ''' the From/To texts of the enabled items in a fixed order, then places them into at most ten
    ''' label slots chosen by each item's mintIndex.
    ''' </summary>
    Private Sub sub検索条件設定処理()
        Dim c As Integer = 0
        Dim intCount As Integer = 0     '表示対象カウント
        ' Used from index 1: slot 0 is never filled. After the first loop the array's length is
        ' the number of enabled items plus one.
        Dim FromToKensaku(0) As FromToData

        ' Items 1 to 15 map to fixed form textbox pairs: 店舗, 年月, 日付, 大分類, 分類, 部門, 仕入先, メーカー, 商品,
        ' 得意先, 担当者, クラス, 委託, レポート, レジ. Only items with mintFlag 1 are appended, so
        ' FromToKensaku(k) holds the k-th enabled item, not item k. Example: with items 1, 3 and 6
        ' enabled, slots 1, 2 and 3 hold the 店舗, 日付 and 部門 ranges.
        For c = 1 To 15
            With gFrmプリント範囲
                Select Case c
                    Case 1
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ' ReDim Preserve grows the array by one slot per enabled item and
                            ' keeps the earlier entries.
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt店舗From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt店舗To.Text
                        End If
                    Case 2
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt年月From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt年月To.Text
                        End If
                    Case 3
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt日付From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt日付To.Text
                        End If
                    Case 4
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt大分類From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt大分類To.Text
                        End If
                    Case 5
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt分類From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt分類To.Text
                        End If
                    Case 6
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt部門From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt部門To.Text
                        End If
                    Case 7
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt仕入先From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt仕入先To.Text
                        End If
                    Case 8
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txtメーカーFrom.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txtメーカーTo.Text
                        End If
                    Case 9
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt商品From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt商品To.Text
                        End If
                    Case 10
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt得意先From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt得意先To.Text
                        End If
                    Case 11
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt担当者From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt担当者To.Text
                        End If
                    Case 12
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txtクラスFrom.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txtクラスTo.Text
                        End If
                    Case 13
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txt委託From.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txt委託To.Text
                        End If
                    Case 14
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txtレポートFrom.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txtレポートTo.Text
                        End If
                    Case 15
                        If .gudt項目Data(c).mintFlag = 1 Then
                            '表示対象データのみカウント
                            intCount = intCount + 1
                            ReDim Preserve FromToKensaku(intCount)
                            FromToKensaku(intCount).strFrom = gFrmプリント範囲.txtレジFrom.Text
                            FromToKensaku(intCount).strTo = gFrmプリント範囲.txtレジTo.Text
                        End If
                End Select
            End With
        Next

        '条件表示
        For c = 1 To 15
            ' Label slot k is chosen by item c's mintIndex and always reads FromToKensaku(k),
            ' while the caption comes from item c. The caption and range match only when each
            ' enabled item's mintIndex equals its rank among the enabled items. A mintIndex above
            ' the number of enabled items throws IndexOutOfRangeException, and values outside 1 to
            ' 10 display nothing.
            With gFrmプリント範囲
                Select Case .gudt項目Data(c).mintIndex
                    Case 1
                        If .gudt項目Data(c).mintFlag = 1 Then

                            ' With mintToTxtFlag 1 the To value and its separator label are shown;
                            ' otherwise only the caption and the From value appear. Labels are
                            ' only ever made visible here, never hidden, so their starting
                            ' visibility comes from the layout.
                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl1Kara.Visible = True
                                lbl1To.Visible = True
                                lbl1To.Text = FromToKensaku(1).strTo
                            End If

                            lbl1.Visible = True
                            lbl1From.Visible = True

                            ' Asterisks are stripped from the item name before display: "*店舗"
                            ' becomes "店舗".
                            lbl1.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl1From.Text = FromToKensaku(1).strFrom

                        End If
                    ' Slots 2 to 10 repeat the slot 1 steps, each with its own labels and the
                    ' array entry of the same number.
                    Case 2
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl2Kara.Visible = True
                                lbl2To.Visible = True
                                lbl2To.Text = FromToKensaku(2).strTo
                            End If

                            lbl2.Visible = True
                            lbl2From.Visible = True

                            lbl2.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl2From.Text = FromToKensaku(2).strFrom

                        End If
                    Case 3
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl3Kara.Visible = True
                                lbl3To.Visible = True
                                lbl3To.Text = FromToKensaku(3).strTo
                            End If

                            lbl3.Visible = True
                            lbl3From.Visible = True

                            lbl3.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl3From.Text = FromToKensaku(3).strFrom

                        End If
                    Case 4
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl4Kara.Visible = True
                                lbl4To.Visible = True
                                lbl4To.Text = FromToKensaku(4).strTo
                            End If

                            lbl4.Visible = True
                            lbl4From.Visible = True

                            lbl4.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl4From.Text = FromToKensaku(4).strFrom

                        End If
                    Case 5
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl5Kara.Visible = True
                                lbl5To.Visible = True
                                lbl5To.Text = FromToKensaku(5).strTo
                            End If

                            lbl5.Visible = True
                            lbl5From.Visible = True

                            lbl5.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl5From.Text = FromToKensaku(5).strFrom

                        End If
                    Case 6
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl6Kara.Visible = True
                                lbl6To.Visible = True
                                lbl6To.Text = FromToKensaku(6).strTo
                            End If

                            lbl6.Visible = True
                            lbl6From.Visible = True

                            lbl6.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl6From.Text = FromToKensaku(6).strFrom

                        End If
                    Case 7
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl7Kara.Visible = True
                                lbl7To.Visible = True
                                lbl7To.Text = FromToKensaku(7).strTo
                            End If

                            lbl7.Visible = True
                            lbl7From.Visible = True

                            lbl7.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl7From.Text = FromToKensaku(7).strFrom

                        End If
                    Case 8
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl8Kara.Visible = True
                                lbl8To.Visible = True
                                lbl8To.Text = FromToKensaku(8).strTo
                            End If

                            lbl8.Visible = True
                            lbl8From.Visible = True

                            lbl8.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl8From.Text = FromToKensaku(8).strFrom

                        End If
                    Case 9
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl9Kara.Visible = True
                                lbl9To.Visible = True
                                lbl9To.Text = FromToKensaku(9).strTo
                            End If

                            lbl9.Visible = True
                            lbl9From.Visible = True

                            lbl9.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl9From.Text = FromToKensaku(9).strFrom

                        End If
                    Case 10
                        If .gudt項目Data(c).mintFlag = 1 Then

                            If .gudt項目Data(c).mintToTxtFlag = 1 Then
                                lbl10Kara.Visible = True
                                lbl10To.Visible = True
                                lbl10To.Text = FromToKensaku(10).strTo
                            End If

                            lbl10.Visible = True
                            lbl10From.Visible = True

                            lbl10.Text = Replace(.gudt項目Data(c).mstrName, "*", "")
                            lbl10From.Text = FromToKensaku(10).strFrom

                        End If
                End Select
            End With
        Next

        '-----------------------------------------------------------------------------
        ' レジプラス用処理
        If gintSK3006Flag = 1 Then
            ' When gintSK3006Flag is 1, slot 1 is forced visible with both From and To, whatever
            ' the flags above say. lbl1's caption is not set here, so it keeps the text from the
            ' loop or from the layout. At least one item must be enabled, since FromToKensaku(1)
            ' does not exist otherwise.
            lbl1Kara.Visible = True
            lbl1To.Visible = True
            lbl1To.Text = FromToKensaku(1).strTo
            lbl1.Visible = True
            lbl1From.Visible = True
            lbl1From.Text = FromToKensaku(1).strFrom
        End If

    End Sub

    ''' <summary>
    ''' Runs as each store's footer is laid out. It parses the footer's total boxes with CDec and
    ''' overwrites the ZENNEN and ARARI boxes with rates computed from those totals, rather than
    ''' from any per-row percentage. Each parsed Text must be a number CDec accepts; an empty string
    ''' throws InvalidCastException.
    ''' </summary>
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format

        '----------------------------------------------------------------
        ' 前年比：当年・・・D,W,M列
        '----------------------------------------------------------------
        If (CDec(txtTENPO_D_kingaku.Text) = 0) Or (CDec(txtTENPO_ZD_KINGAKU.Text) = 0) Then
            txttenpo_D_ZENNEN.Text = (Format(0, "###0.00") & "%")
        Else
            ' Store 前年比 from the totals. Example: a store total of 11000 against a prior-year
            ' total of 10000 gives "110.00%".
            txttenpo_D_ZENNEN.Text = (Format((CDec(txtTENPO_D_kingaku.Text) / CDec(txtTENPO_ZD_KINGAKU.Text) * 100), "###0.00") & "%")
        End If

        If (CDec(txttenpo_W_kingaku.Text) = 0) Or (CDec(txtTENPO_ZW_KINGAKU.Text) = 0) Then
            txttenpo_W_ZENNEN.Text = (Format(0, "###0.00") & "%")
        Else
            txttenpo_W_ZENNEN.Text = (Format((CDec(txttenpo_W_kingaku.Text) / CDec(txtTENPO_ZW_KINGAKU.Text) * 100), "###0.00") & "%")
        End If

        If (CDec(txttenpo_M_kingaku.Text) = 0) Or (CDec(txtTENPO_ZM_KINGAKU.Text) = 0) Then
            txttenpo_M_ZENNEN.Text = (Format(0, "###0.00") & "%")
        Else
            txttenpo_M_ZENNEN.Text = (Format((CDec(txttenpo_M_kingaku.Text) / CDec(txtTENPO_ZM_KINGAKU.Text) * 100), "###0.00") & "%")
        End If

        '----------------------------------------------------------------
        '粗利益率：D
        '----------------------------------------------------------------

        '店舗別粗利益率　日
        If (CDec(txtTENPO_D_kingaku.Text) = 0) Or (CDec(txtTENPO_D_ARAKIN.Text) = 0) Then
            txtTenpo_D_ARARI.Text = (Format(0, "###0.00") & "%")
        Else
            ' Store 粗利益率 from the totals: ARAKIN total / amount total × 100. Example: 300 / 1200
            ' gives "25.00%"; a zero on either side gives 0.00%.
            txtTenpo_D_ARARI.Text = (Format((CDec(txtTENPO_D_ARAKIN.Text) / CDec(txtTENPO_D_kingaku.Text) * 100), "###0.00") & "%")
        End If

        '----------------------------------------------------------------
        '粗利益率：W
        '----------------------------------------------------------------

        '店舗別粗利益率　週
        If (CDec(txttenpo_W_kingaku.Text) = 0) Or (CDec(txtTENPO_W_ARAKIN.Text) = 0) Then
            txtTenpo_W_ARARI.Text = (Format(0, "###0.00") & "%")
        Else
            ' Week rate for the store, computed from the week totals in the same way.
            txtTenpo_W_ARARI.Text = (Format((CDec(txtTENPO_W_ARAKIN.Text) / CDec(txttenpo_W_kingaku.Text) * 100), "###0.00") & "%")
        End If


        '----------------------------------------------------------------
        '粗利益率：M
        '----------------------------------------------------------------

        '店舗別粗利益率　月
        If (CDec(txttenpo_M_kingaku.Text) = 0) Or (CDec(txtTENPO_M_ARAKIN.Text) = 0) Then
            txtTenpo_M_ARARI.Text = (Format(0, "###0.00") & "%")
        Else
            ' Month rate for the store, computed from the month totals in the same way.
            txtTenpo_M_ARARI.Text = (Format((CDec(txtTENPO_M_ARAKIN.Text) / CDec(txttenpo_M_kingaku.Text) * 100), "###0.00") & "%")
        End If

        ' Restarts the shading so the first detail row of the next store block is shaded again.
        mint網掛けCnt = 0

    End Sub

End Class
