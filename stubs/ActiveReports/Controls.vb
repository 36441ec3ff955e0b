' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), which no package
' registry serves: the controls that a layout places on a section, with only the members SK3006
' and its layout use.

Public Enum SummaryType
    None
    SubTotal
    GrandTotal
    PageCount
End Enum

Public Enum SummaryRunning
    None
    Group
    All
End Enum

''' <summary>
''' A control of a section. Left, Top, Width and Height are in inches; Top counts from the top of
''' its section. A control with a DataField takes its Text from that field when the section prints.
''' </summary>
Public MustInherit Class ARControl
    Public Property Name As String
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
    Public Property Left As Single
    Public Property Top As Single
    Public Property Width As Single
    Public Property Height As Single
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits ARControl
End Class

''' <summary>
''' A text box: OutputFormat formats a numeric value. A summary box (SummaryType other than None)
''' sums its DataField over the group that SummaryGroup names (SubTotal) or the whole report
''' (GrandTotal), or counts pages (PageCount).
''' </summary>
Public Class TextBox
    Inherits ARControl
    Public Property OutputFormat As String = ""
    Public Property SummaryType As SummaryType
    Public Property SummaryRunning As SummaryRunning
    Public Property SummaryGroup As String = ""
End Class

''' <summary>A horizontal rule; it prints as a row of "-" over its Width.</summary>
Public Class Line
    Inherits ARControl
End Class
