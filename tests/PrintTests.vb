Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Each test writes its own settings and data files, starts the program's objects as Sub Main
''' does, fills the print-range form and prints as its print button does, then reads what
''' Document.Print writes to standard output. Sales: store 1 in two rows, store 3 with no sales.
''' </summary>
Public Class PrintTests

    Private Shared ReadOnly mstrData() As String = {
        "TENPO,D_KOSU,D_URKEI,D_DKEI,D_UKEI,ZD_URKEI,D_ARAKIN,W_KOSU,W_URKEI,W_DKEI,W_UKEI,ZW_URKEI,W_ARAKIN,M_KOSU,M_URKEI,M_DKEI,M_UKEI,ZM_URKEI,M_ARAKIN",
        "2,40,120000,1500,800,100000,30000,260,780000,9000,5000,800000,195000,1100,3300000,40000,21000,3000000,825000",
        "1,25,80000,1000,500,80000,-4000,180,540000,6000,3500,500000,120000,750,2250000,25000,14000,2500000,540000",
        "3,0,0,0,0,50000,0,12,30000,300,100,0,0,0,0,0,0,160000,0",
        "1,15,50000,600,200,40000,12000,90,270000,3000,1500,300000,70000,400,1200000,13000,7000,1100000,290000"}

    ''' <summary>Writes the files and starts the objects as Sub Main does; strIni lines override the defaults.</summary>
    Private Shared Sub sub起動(ByVal strIni() As String, ByVal strData() As String)
        Dim strDir = Path.Combine(Path.GetTempPath(), "SK3006Tests", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        File.WriteAllLines(Path.Combine(strDir, "uriage.csv"), strData)
        File.WriteAllLines(Path.Combine(strDir, "tenpo.csv"), {"TENPO,TENPO_NM", "1,本店", "2,駅前店", "3,郊外店"})
        File.WriteAllLines(Path.Combine(strDir, "SK3006.ini"), {"TITLE=店舗別売上日報", "DATAFILE=uriage.csv", "TENPOFILE=tenpo.csv", "ITEM1=*店舗,1,1,1", "ITEM3=*日付,1,2,0"}.Concat(strIni))
        sub初期処理(Path.Combine(strDir, "SK3006.ini"))
    End Sub

    ''' <summary>Types the store range 1 to 3 and strDate and prints; returns the printed text.</summary>
    Private Shared Function fnc印刷(ByVal strDate As String) As String
        gFrmプリント範囲.txt店舗From.Text = "1"
        gFrmプリント範囲.txt店舗To.Text = "3"
        gFrmプリント範囲.txt日付From.Text = strDate
        Dim objOut = Console.Out
        Dim sw As New StringWriter
        Console.SetOut(sw)
        Try
            gFrmプリント範囲.sub印刷処理()
        Finally
            Console.SetOut(objOut)
        End Try
        Return sw.ToString
    End Function

    <Fact>
    Public Sub 起動_設定と印刷範囲画面()
        sub起動({"ITEM4=大分類,0,3,1"}, mstrData)
        gFrmプリント範囲.Show()
        Dim lstControls = gFrmプリント範囲.Controls.Cast(Of Control).ToList
        gFrmプリント範囲.Close()
        Assert.Contains("店舗別売上日報", gFrmプリント範囲.Text)
        Assert.Equal({"*店舗", "から", "*日付"}, lstControls.OfType(Of Label).Select(Function(l) l.Text))
        Assert.Contains(gFrmプリント範囲.txt店舗To, lstControls)
        Assert.DoesNotContain(gFrmプリント範囲.txt日付To, lstControls)
        Assert.DoesNotContain(gFrmプリント範囲.txt大分類From, lstControls)
    End Sub

    <Fact>
    Public Sub 見出し_項目名と日付と期間()
        sub起動({"HEADER1=コード", "HEADER4=見出し4", "HEADER7=売上金額", "HEADER23=粗利率"}, mstrData)
        Dim strOut = fnc印刷("2026/02/01")
        Assert.Matches("2026/02/01 +2026/01/26-2026/02/01 +2026/02/01-2026/02/28", strOut)
        Assert.Matches("(?m)^ +コード .*売上金額", strOut)
        Assert.Contains("粗利率", strOut)
        Assert.DoesNotContain("見出し4", strOut)
    End Sub

    <Fact>
    Public Sub 明細と店舗小計()
        sub起動({}, mstrData)
        Dim strOut = fnc印刷("2026/12/15")
        ' Store 1's first row: share of the all-store sales, ratio to last year, a negative margin.
        Assert.Matches("1 +本店 +25 +80,000 +32\.00% +180 +540,000 +33\.33% +750 +2,250,000 +33\.33%\r?\n" &
                       "# +100\.00% +-4,000 +-5\.00% +108\.00% +120,000 +22\.22% +90\.00% +540,000 +24\.00%\r?\n" &
                       "# +1,000 +500 +6,000 +3,500", strOut)
        ' Its subtotal sums both rows and recomputes the ratio and the margin from the sums.
        Assert.Matches("＜店舗計＞ +40 +130,000 +270 +810,000 +1,150 +3,450,000\r?\n" &
                       " +108\.33% +8,000 +6\.15% +101\.25% +190,000 +23\.46% +95\.83% +830,000 +24\.06%\r?\n" &
                       " +1,600 +700 +9,000 +5,000 +38,000 +21,000", strOut)
        Assert.Matches("店舗: +店舗合計", strOut)
        Assert.Matches("99999 +80 +250,000 +100\.00% +542 +1,620,000 +100\.00% +2,250 +6,750,000 +100\.00%", strOut)
    End Sub

    <Fact>
    Public Sub ゼロ売上_比率は0()
        sub起動({}, mstrData)
        Dim strOut = fnc印刷("2026/12/15")
        ' Store 3: no day or month sales, no week sales last year, no week gross profit.
        Assert.Matches("3 +郊外店 +0 +0 +0\.00% +12 +30,000 +1\.85% +0 +0 +0\.00%\r?\n" &
                       "# +0\.00% +0 +0\.00% +0\.00% +0 +0\.00% +0\.00% +0 +0\.00%", strOut)
        Assert.Matches("＜店舗計＞ +0 +0 +12 +30,000 +0 +0\r?\n" &
                       " +0\.00% +0 +0\.00% +0\.00% +0 +0\.00% +0\.00% +0 +0\.00%", strOut)
    End Sub

    <Fact>
    Public Sub 検索条件_項目とレジプラス()
        sub起動({}, mstrData)
        Assert.Matches("(?m)^ +店舗 +1 +から +3 +日付 +2026/12/15$", fnc印刷("2026/12/15"))
        ' Without a To box the store shows From only, unless the RegiPlus flag shows slot 1's range.
        sub起動({"ITEM1=*店舗,1,1,0"}, mstrData)
        Assert.Matches("(?m)^ +店舗 +1 +日付 +2026/12/15$", fnc印刷("2026/12/15"))
        sub起動({"ITEM1=*店舗,1,1,0", "SK3006FLAG=1"}, mstrData)
        Assert.Matches("(?m)^ +店舗 +1 +から +3 +日付 +2026/12/15$", fnc印刷("2026/12/15"))
    End Sub

    <Fact>
    Public Sub ページ番号_店舗内と通し()
        ' Eight rows of store 1 fill two pages.
        Dim strData = mstrData.Take(2).Concat(Enumerable.Repeat(mstrData(2), 8)).ToArray
        Dim fncPages = Function(strOut As String) Regex.Matches(strOut, "SEQ: \d+ +(.+)").Cast(Of Match).Select(Function(m) Regex.Replace(m.Groups(1).Value, " +", " "))
        sub起動({}, strData)
        Assert.Equal({"1 / 2 頁", "2 / 2 頁", "1 / 1 頁", "1 / 1 頁"}, fncPages(fnc印刷("2026/12/15")))
        sub起動({"TOTALPAGE=1"}, strData)
        Assert.Equal({"1 頁", "2 頁", "3 頁", "4 頁"}, fncPages(fnc印刷("2026/12/15")))
    End Sub

    <Fact>
    Public Sub ヘッダー_プログラムと印字連番と日時()
        sub起動({}, mstrData)
        Dim strOut = fnc印刷("2026/12/15")
        Assert.Contains("店舗別売上日報", strOut)
        Assert.Contains("PGMID: SK3006   VER: " & GetType(frmプリント範囲).Assembly.GetName.Version.ToString & "   SEQ: 1 ", strOut)
        Dim dtm印字 = Date.ParseExact(Regex.Match(strOut, "印字日時 : (\S+ \S+)").Groups(1).Value, "yyyy年MM月dd日 HH:mm:ss", Nothing)
        Assert.InRange(dtm印字, Now.AddMinutes(-1), Now)
        Assert.Contains("SEQ: 2 ", fnc印刷("2026/12/15"))
        gobjCommDB.mintPrintSEQ_999 = 999
        Assert.Contains("SEQ: 1 ", fnc印刷("2026/12/15"))
    End Sub

    <Fact>
    Public Sub しおり_明細行ごと()
        sub起動({}, mstrData)
        Dim lstBookmarks = fnc印刷("2026/12/15").Split({vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("bookmark: "))
        Assert.Equal({"bookmark: (店舗：1)本店  page 1", "bookmark: (店舗：1)本店  page 1", "bookmark: (店舗：2)駅前店  page 2",
                      "bookmark: (店舗：3)郊外店  page 3", "bookmark: (店舗：99999)  page 4"}, lstBookmarks)
    End Sub

    <Fact>
    Public Sub 網掛け_一行おきに店舗ごと()
        sub起動({}, mstrData)
        Dim strOut = fnc印刷("2026/12/15")
        Assert.Matches("(?m)^# 1 +本店 +25 ", strOut)
        Assert.Matches("(?m)^  1 +本店 +15 ", strOut)
        Assert.Matches("(?m)^# 2 +駅前店 ", strOut)
        Assert.Matches("(?m)^# 3 +郊外店 ", strOut)
    End Sub

    <Fact>
    Public Sub 進捗_行数まで()
        sub起動({}, mstrData)
        fnc印刷("2026/12/15")
        Dim pgbBar = CType(gcntFP.Controls(0), ProgressBar)
        Assert.Equal(5, pgbBar.Maximum)
        Assert.Equal(5, pgbBar.Value)
        Assert.False(gcntFP.Visible)
    End Sub
End Class
