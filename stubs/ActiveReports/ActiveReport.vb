' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), which no package
' registry serves: loads a layout, runs the report's data loop, binds fields, sums groups and
' pages, and "prints" the pages as plain text to standard output. Only the members SK3006 calls.

Imports System.Globalization

''' <summary>
''' A report. LoadLayout builds the sections and their controls from an embedded XML layout; Run
''' raises DataInitialize once and FetchData until EOF, printing group headers, detail and footers
''' onto the pages of Document.
''' </summary>
Public Class ActiveReport
    Public ReadOnly Property Sections As New SectionCollection
    Public ReadOnly Property Fields As New FieldCollection
    Public ReadOnly Property Document As New Document

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    ''' <summary>EOF starts True: a handler sets it False for each row it fills.</summary>
    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean = True
    End Class

    Private msngPageHeight As Single    'ページの印字高さ(インチ)
    Private msngUsed As Single          '現在ページの使用済み高さ
    Private msngBodyTop As Single       'ページヘッダーの下端
    Private mobjPage As Page
    Private ReadOnly mobjReportRun As New PageRun
    Private ReadOnly mlstRows As New List(Of Dictionary(Of String, Object))

    ''' <summary>
    ''' Reads the layout named strName from objType's assembly: the root's PaperHeight and Margin,
    ''' then each section element (its name is the section's type) with its control elements (each
    ''' named by its type), every attribute setting the property of the same name.
    ''' </summary>
    Public Sub LoadLayout(ByVal objType As Type, ByVal strName As String)
        Dim xdoc As XDocument
        Using objStream = objType.Assembly.GetManifestResourceStream(strName)
            If objStream Is Nothing Then Throw New IO.FileNotFoundException("Layout resource not found", strName)
            xdoc = XDocument.Load(objStream)
        End Using
        msngPageHeight = CSng(Val(xdoc.Root.@PaperHeight)) - 2 * CSng(Val(xdoc.Root.@Margin))
        For Each xSection In xdoc.Root.Elements
            Dim objSection = CType(fncCreate(xSection), Section)
            For Each xControl In xSection.Elements
                objSection.Controls.Add(CType(fncCreate(xControl), ARControl))
            Next
            Sections.Add(objSection)
        Next
    End Sub

    Private Shared Function fncCreate(ByVal xElement As XElement) As Object
        Dim objType = GetType(Section).Assembly.GetType("DataDynamics.ActiveReports." & xElement.Name.LocalName, True)
        Dim obj = Activator.CreateInstance(objType)
        For Each xAttr In xElement.Attributes
            Dim objProp = objType.GetProperty(xAttr.Name.LocalName)
            objProp.SetValue(obj, If(objProp.PropertyType.IsEnum,
                                     [Enum].Parse(objProp.PropertyType, xAttr.Value),
                                     Convert.ChangeType(xAttr.Value, objProp.PropertyType, CultureInfo.InvariantCulture)))
        Next
        Return obj
    End Function

    ''' <summary>
    ''' Runs the report. A group breaks when its DataField's value changes, outer groups first;
    ''' footers close inner first, with the values of the group's last row, and all close at the end.
    ''' </summary>
    Public Sub Run()
        Dim lstHeaders = Sections.OfType(Of GroupHeader).ToList
        ' The footer of the innermost header comes first in the layout.
        Dim lstFooters = Sections.OfType(Of GroupFooter).Reverse.ToList
        Dim objDetail = Sections.OfType(Of Detail).FirstOrDefault
        Dim dicPrev As Dictionary(Of String, Object) = Nothing

        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        subNewPage(Nothing)
        subPrint(Sections.OfType(Of ReportHeader).FirstOrDefault, Nothing)
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            Dim dicRow = Fields.ToDictionary(Function(f) f.Name, Function(f) f.Value)
            Dim intBreak = 0
            If dicPrev IsNot Nothing Then
                intBreak = lstHeaders.Count
                For n = lstHeaders.Count - 1 To 0 Step -1
                    If Not Equals(fncValue(dicRow, lstHeaders(n).DataField), fncValue(dicPrev, lstHeaders(n).DataField)) Then intBreak = n
                Next
                subCloseGroups(lstHeaders, lstFooters, intBreak, dicPrev)
            End If
            For n = intBreak To lstHeaders.Count - 1
                lstHeaders(n).mintStartRow = mlstRows.Count
                If lstHeaders(n).NewPage = NewPage.Before AndAlso msngUsed > msngBodyTop Then subNewPage(dicRow)
                lstHeaders(n).mobjRun = New PageRun
                subPrint(lstHeaders(n), dicRow)
            Next
            mlstRows.Add(dicRow)
            subPrint(objDetail, dicRow)
            dicPrev = dicRow
        Loop
        If dicPrev IsNot Nothing Then subCloseGroups(lstHeaders, lstFooters, 0, dicPrev)
        subPrint(Sections.OfType(Of ReportFooter).FirstOrDefault, dicPrev)
        subPageFooter(dicPrev)
    End Sub

    Private Sub subCloseGroups(ByVal lstHeaders As List(Of GroupHeader), ByVal lstFooters As List(Of GroupFooter), ByVal intFrom As Integer, ByVal dicRow As Dictionary(Of String, Object))
        For n = lstHeaders.Count - 1 To intFrom Step -1
            If n < lstFooters.Count Then subPrint(lstFooters(n), dicRow)
            lstHeaders(n).mobjRun = Nothing
        Next
    End Sub

    Private Sub subPageFooter(ByVal dicRow As Dictionary(Of String, Object))
        Dim objFooter = Sections.OfType(Of PageFooter).FirstOrDefault
        msngUsed = msngPageHeight - If(objFooter Is Nothing, 0, objFooter.Height)
        subPrint(objFooter, dicRow)
    End Sub

    ''' <summary>
    ''' Ends the current page, if any, and starts the next: page header, then the headers of the
    ''' open groups that repeat on each page.
    ''' </summary>
    Private Sub subNewPage(ByVal dicRow As Dictionary(Of String, Object))
        If mobjPage IsNot Nothing Then subPageFooter(dicRow)
        mobjPage = New Page
        Document.Pages.Add(mobjPage)
        msngUsed = 0
        msngBodyTop = Single.MaxValue
        subPrint(Sections.OfType(Of PageHeader).FirstOrDefault, dicRow)
        msngBodyTop = msngUsed
        For Each objHeader In Sections.OfType(Of GroupHeader)
            If objHeader.RepeatStyle = RepeatStyle.OnPage AndAlso objHeader.mobjRun IsNot Nothing AndAlso objHeader.mobjRun.intStart > 0 Then subPrint(objHeader, dicRow)
        Next
    End Sub

    ''' <summary>
    ''' Prints one section: binds its controls, fills its SubTotal and GrandTotal boxes, raises
    ''' Format and, if the section is then Visible, places it on the page.
    ''' </summary>
    Private Sub subPrint(ByVal objSection As Section, ByVal dicRow As Dictionary(Of String, Object))
        If objSection Is Nothing Then Exit Sub
        For Each objControl In objSection.Controls
            Dim txt = TryCast(objControl, TextBox)
            Dim strFormat = If(txt Is Nothing, "", txt.OutputFormat)
            If txt IsNot Nothing AndAlso (txt.SummaryType = SummaryType.SubTotal OrElse txt.SummaryType = SummaryType.GrandTotal) Then
                Dim intFrom = If(txt.SummaryType = SummaryType.SubTotal, CType(Sections(txt.SummaryGroup), GroupHeader).mintStartRow, 0)
                txt.Text = fncText(mlstRows.Skip(intFrom).Select(Function(r) fncValue(r, txt.DataField)).Where(Function(v) IsNumeric(v)).Sum(Function(v) CDec(v)), strFormat)
            ElseIf objControl.DataField <> "" Then
                objControl.Text = fncText(fncValue(dicRow, objControl.DataField), strFormat)
            End If
        Next
        objSection.OnFormat()
        If objSection.Visible Then subPlace(objSection)
        objSection.mlstBookmarks.Clear()
    End Sub

    ''' <summary>
    ''' Places a formatted section below the last one, on a new page when it does not fit, and
    ''' fills its PageCount boxes: SummaryRunning All the page number of the report, Group the page
    ''' number within the SummaryGroup's group, None the number of pages of that group (of the report
    ''' where none is named), known only when the report has run.
    ''' </summary>
    Private Sub subPlace(ByVal objSection As Section)
        If msngUsed + objSection.Height > msngPageHeight AndAlso msngUsed > msngBodyTop Then subNewPage(mlstRows.LastOrDefault)
        Dim intPage = Document.Pages.Count
        For Each objRun In Sections.OfType(Of GroupHeader).Select(Function(h) h.mobjRun).Concat({mobjReportRun})
            If objRun Is Nothing Then Continue For
            If objRun.intStart = 0 Then objRun.intStart = intPage
            objRun.intEnd = intPage
        Next
        For Each objControl In objSection.Controls.Where(Function(c) c.Visible)
            Dim strText = If(TypeOf objControl Is Line, New String("-"c, CInt(objControl.Width * Page.COLUMNS_PER_INCH)), objControl.Text)
            Dim funcText As Func(Of String) = Function() strText
            Dim txt = TryCast(objControl, TextBox)
            If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                Dim objRun = If(txt.SummaryGroup = "", mobjReportRun, CType(Sections(txt.SummaryGroup), GroupHeader).mobjRun)
                Select Case txt.SummaryRunning
                    Case SummaryRunning.All : strText = CStr(intPage)
                    Case SummaryRunning.Group : strText = CStr(intPage - objRun.intStart + 1)
                    Case Else : funcText = Function() CStr(objRun.intEnd - objRun.intStart + 1)
                End Select
            End If
            mobjPage.Items.Add(New PageItem With {.sngLeft = objControl.Left, .sngTop = msngUsed + objControl.Top, .funcText = funcText})
        Next
        If Not objSection.BackColor.IsEmpty Then mobjPage.subShade(msngUsed, objSection.Height)
        For Each strBookmark In objSection.mlstBookmarks
            Document.Bookmarks.Add(strBookmark & "  page " & intPage)
        Next
        msngUsed += objSection.Height
    End Sub

    Private Shared Function fncValue(ByVal dicRow As Dictionary(Of String, Object), ByVal strField As String) As Object
        Dim objValue As Object = Nothing
        If dicRow IsNot Nothing AndAlso strField <> "" Then dicRow.TryGetValue(strField, objValue)
        Return objValue
    End Function

    Private Shared Function fncText(ByVal objValue As Object, ByVal strFormat As String) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return ""
        If strFormat <> "" AndAlso IsNumeric(objValue) Then Return Format(CDec(objValue), strFormat)
        Return CStr(objValue)
    End Function
End Class

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class FieldCollection
    Inherits KeyedCollection(Of String, Field)

    Public Overloads Sub Add(ByVal strName As String)
        Add(New Field With {.Name = strName})
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
        Return item.Name
    End Function
End Class
