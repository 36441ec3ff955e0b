''' <summary>
''' Data access. Reads the sales file into gdtbMain and gdtbTenpoTotal and the store file into the
''' store names, and counts the print sequence.
''' </summary>
Public Class clsCommDB
    ''' <summary>Print sequence number: up by one with each print, 1 to 999, then 1 again.</summary>
    Public mintPrintSEQ_999 As Integer
    ''' <summary>Store names by store code, from the store file.</summary>
    Public ReadOnly mdic店舗名称 As New Dictionary(Of Integer, String)
    Private ReadOnly mstrDataFile As String
    Private ReadOnly mstrTenpoFile As String

    Public Sub New(ByVal strDataFile As String, ByVal strTenpoFile As String)
        mstrDataFile = strDataFile
        mstrTenpoFile = strTenpoFile
    End Sub

    ''' <summary>
    ''' Loads the data of one print. gdtbMain: the sales rows (TENPO Integer, the rest Decimal)
    ''' sorted by TENPO, then the row TENPO 99999 that sums every column. gdtbTenpoTotal: the sums of
    ''' D_URKEI, W_URKEI and M_URKEI by TENPO, the 99999 row among them.
    ''' </summary>
    Public Sub subデータ取得()
        Dim strLines() As String = fncCsv読込(mstrDataFile)
        Dim dtbData As New DataTable
        For Each strColumn In strLines(0).Split(","c)
            dtbData.Columns.Add(strColumn.Trim, If(strColumn.Trim = "TENPO", GetType(Integer), GetType(Decimal)))
        Next
        For Each strLine In strLines.Skip(1)
            dtbData.Rows.Add(strLine.Split(","c))
        Next
        gdtbMain = New DataView(dtbData, "", "TENPO", DataViewRowState.CurrentRows).ToTable
        Dim dtrTotal = gdtbMain.NewRow
        For Each dtcColumn As DataColumn In gdtbMain.Columns
            dtrTotal(dtcColumn) = 0
            For Each dtrRow As DataRow In gdtbMain.Rows
                dtrTotal(dtcColumn) += dtrRow(dtcColumn)
            Next
        Next
        dtrTotal("TENPO") = 99999
        gdtbMain.Rows.Add(dtrTotal)

        Dim strTotalColumns() As String = {"D_URKEI", "W_URKEI", "M_URKEI"}
        gdtbTenpoTotal = New DataTable
        gdtbTenpoTotal.Columns.Add("TENPO", GetType(Integer))
        For Each strColumn In strTotalColumns
            gdtbTenpoTotal.Columns.Add(strColumn, GetType(Decimal))
        Next
        gdtbTenpoTotal.PrimaryKey = {gdtbTenpoTotal.Columns("TENPO")}
        For Each dtrRow As DataRow In gdtbMain.Rows
            Dim dtrTenpo = gdtbTenpoTotal.Rows.Find(dtrRow("TENPO"))
            If dtrTenpo Is Nothing Then dtrTenpo = gdtbTenpoTotal.Rows.Add(dtrRow("TENPO"), 0D, 0D, 0D)
            For Each strColumn In strTotalColumns
                dtrTenpo(strColumn) += dtrRow(strColumn)
            Next
        Next

        mdic店舗名称.Clear()
        For Each strLine In fncCsv読込(mstrTenpoFile).Skip(1)
            Dim strItem() As String = strLine.Split(","c)
            mdic店舗名称(CInt(strItem(0))) = strItem(1).Trim
        Next

        mintPrintSEQ_999 = mintPrintSEQ_999 Mod 999 + 1
    End Sub

    ''' <summary>The non-blank lines of a UTF-8 CSV file, its header line first.</summary>
    Private Shared Function fncCsv読込(ByVal strFile As String) As String()
        Return IO.File.ReadAllLines(strFile, Text.Encoding.UTF8).Where(Function(l) l.Trim <> "").ToArray
    End Function
End Class
