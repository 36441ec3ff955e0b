''' <summary>
''' Globals of SK3006 and its start. sub初期処理 reads SK3006.ini and creates the objects that a
''' print uses; Sub Main then opens the print-range form.
''' </summary>
Public Module modSK3006

    ''' <summary>From and To of one search condition, as typed in the print-range form.</summary>
    Public Structure FromToData
        Dim strFrom As String
        Dim strTo As String
    End Structure

    ''' <summary>One print-range item (ITEMn in SK3006.ini): name, shown flag, label slot, To box flag.</summary>
    Public Structure 項目Data
        Dim mstrName As String
        Dim mintFlag As Integer
        Dim mintIndex As Integer
        Dim mintToTxtFlag As Integer
    End Structure

    ''' <summary>Column header names of the report (HEADER1 to HEADER23 in SK3006.ini).</summary>
    Public Structure 帳票ヘッダー項目Data
        Dim mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5, mstrHeaderNm6 As String
        Dim mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10, mstrHeaderNm11, mstrHeaderNm12 As String
        Dim mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15, mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18 As String
        Dim mstrHeaderNm19, mstrHeaderNm20, mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23 As String
    End Structure

    Public gdtbMain As DataTable            '店舗別売上(TENPO 99999 は全店合計)
    Public gdtbTenpoTotal As DataTable      '店舗別売上合計(主キー TENPO)
    Public gintIniTotalPage As Integer      '1: 通しページのみ印字
    Public gintSK3006Flag As Integer        '1: レジプラス用
    Public gstrPGMID As String = "SK3006"
    Public gstrVER As String = GetType(modSK3006).Assembly.GetName.Version.ToString
    Public gHeaderTitle As String
    Public gobjCommDB As clsCommDB
    Public gcntFP As cntFP
    Public gobj日付管理 As cls日付管理
    Public gFrmプリント範囲 As frmプリント範囲
    ''' <summary>Entry 1 is used.</summary>
    Public gudt帳票ヘッダー項目Data(1) As 帳票ヘッダー項目Data

    Public Sub Main()
        Application.EnableVisualStyles()
        Call sub初期処理(IO.Path.Combine(Application.StartupPath, "SK3006.ini"))
        Application.Run(gFrmプリント範囲)
    End Sub

    ''' <summary>
    ''' Reads the KEY=VALUE lines of the settings file into the globals and creates the objects of a
    ''' print. DATAFILE and TENPOFILE are taken relative to the settings file's folder.
    ''' </summary>
    Public Sub sub初期処理(ByVal strIniPath As String)
        Dim dicIni As New Dictionary(Of String, String)
        For Each strLine In IO.File.ReadAllLines(strIniPath)
            Dim intPos = strLine.IndexOf("="c)
            If intPos > 0 Then dicIni(strLine.Substring(0, intPos).Trim) = strLine.Substring(intPos + 1).Trim
        Next
        Dim fnc設定値 = Function(strKey As String) If(dicIni.ContainsKey(strKey), dicIni(strKey), "")

        gHeaderTitle = fnc設定値("TITLE")
        gintIniTotalPage = CInt(Val(fnc設定値("TOTALPAGE")))
        gintSK3006Flag = CInt(Val(fnc設定値("SK3006FLAG")))
        ' Boxed once, so that SetValue fills this one copy.
        Dim objHeader As ValueType = New 帳票ヘッダー項目Data
        For n = 1 To 23
            GetType(帳票ヘッダー項目Data).GetField("mstrHeaderNm" & n).SetValue(objHeader, fnc設定値("HEADER" & n))
        Next
        gudt帳票ヘッダー項目Data(1) = CType(objHeader, 帳票ヘッダー項目Data)

        Dim strFolder = IO.Path.GetDirectoryName(IO.Path.GetFullPath(strIniPath))
        gobjCommDB = New clsCommDB(IO.Path.Combine(strFolder, fnc設定値("DATAFILE")), IO.Path.Combine(strFolder, fnc設定値("TENPOFILE")))
        gcntFP = New cntFP
        gobj日付管理 = New cls日付管理
        gFrmプリント範囲 = New frmプリント範囲
        For c = 1 To 15
            Dim strItem() As String = (fnc設定値("ITEM" & c) & ",,,").Split(","c)
            gFrmプリント範囲.gudt項目Data(c).mstrName = strItem(0)
            gFrmプリント範囲.gudt項目Data(c).mintFlag = CInt(Val(strItem(1)))
            gFrmプリント範囲.gudt項目Data(c).mintIndex = CInt(Val(strItem(2)))
            gFrmプリント範囲.gudt項目Data(c).mintToTxtFlag = CInt(Val(strItem(3)))
        Next
    End Sub

    ''' <summary>The store's name from the store file; "" for a code that the file lacks.</summary>
    Public Function gFnc店舗名称取得(ByVal intTenpo As Integer) As String
        Dim strName As String = Nothing
        gobjCommDB.mdic店舗名称.TryGetValue(intTenpo, strName)
        Return If(strName, "")
    End Function

End Module
