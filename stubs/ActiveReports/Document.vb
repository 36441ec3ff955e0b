' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), which no package
' registry serves: the printed document. Its "printer" writes each page as plain text to
' standard output.

Imports System.Text

''' <summary>The pages a run has laid out, and the bookmarks with their page numbers.</summary>
Public Class Document
    Friend ReadOnly Pages As New List(Of Page)
    Friend ReadOnly Bookmarks As New List(Of String)

    ''' <summary>
    ''' Writes every page to standard output: a line that starts the page, then its text lines,
    ''' each led by "#" where a shaded section lies and by a space elsewhere; at the end each
    ''' bookmark with its page number. No dialog is shown, whatever the arguments say.
    ''' </summary>
    Public Sub Print(ByVal blnShowPrintDialog As Boolean, ByVal blnShowPrintProgressDialog As Boolean)
        For n = 0 To Pages.Count - 1
            Console.WriteLine("==== page " & (n + 1) & " ====")
            For Each strLine In Pages(n).fncLines()
                Console.WriteLine(strLine)
            Next
        Next
        For Each strBookmark In Bookmarks
            Console.WriteLine("bookmark: " & strBookmark)
        Next
        Console.Out.Flush()
    End Sub
End Class

''' <summary>
''' One page: the text of each placed control at its position in inches, and the shaded rows.
''' A text row is 0.2 inch high, a column 0.1 inch wide.
''' </summary>
Friend Class Page
    Friend Const ROWS_PER_INCH As Single = 5
    Friend Const COLUMNS_PER_INCH As Single = 10
    Friend ReadOnly Items As New List(Of PageItem)
    Private ReadOnly mhsShaded As New HashSet(Of Integer)

    Friend Sub subShade(ByVal sngTop As Single, ByVal sngHeight As Single)
        For intRow = fncRow(sngTop) To Math.Max(fncRow(sngTop), fncRow(sngTop + sngHeight) - 1)
            mhsShaded.Add(intRow)
        Next
    End Sub

    Private Shared Function fncRow(ByVal sngTop As Single) As Integer
        Return CInt(Math.Floor(sngTop * ROWS_PER_INCH + 0.01))
    End Function

    ''' <summary>
    ''' The page as text lines, down to the last row that holds text or shading. Texts on one row
    ''' go left to right; one that would overlap the text before it moves right past it.
    ''' </summary>
    Friend Function fncLines() As List(Of String)
        Dim lstLines As New List(Of String)
        Dim lstItems = Items.Select(Function(i) New With {.intRow = fncRow(i.sngTop), i.sngLeft, .strText = i.funcText()}).Where(Function(i) i.strText <> "").ToList
        Dim lkpRows = lstItems.ToLookup(Function(i) i.intRow)
        Dim intLast = lstItems.Select(Function(i) i.intRow).Concat(mhsShaded).DefaultIfEmpty(-1).Max
        For intRow = 0 To intLast
            Dim sb As New StringBuilder
            For Each objItem In lkpRows(intRow).OrderBy(Function(i) i.sngLeft)
                Dim intColumn = CInt(objItem.sngLeft * COLUMNS_PER_INCH)
                sb.Append(" "c, Math.Max(If(sb.Length = 0, 0, 1), intColumn - sb.Length))
                sb.Append(objItem.strText)
            Next
            lstLines.Add(If(mhsShaded.Contains(intRow), "#", " ") & " " & sb.ToString.TrimEnd)
        Next
        Return lstLines
    End Function
End Class

Friend Class PageItem
    Public sngLeft As Single
    Public sngTop As Single
    Public funcText As Func(Of String)
End Class
