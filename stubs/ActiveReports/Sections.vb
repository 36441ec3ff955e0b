' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), which no package
' registry serves: the sections of a report, with only the members SK3006 and its layout use.

Public Enum NewPage
    None
    Before
End Enum

Public Enum RepeatStyle
    None
    OnPage
End Enum

''' <summary>
''' A band of the report. Before it prints, its bound controls are filled and Format is raised;
''' it is placed on the page only while Visible. A BackColor other than Empty shades its lines.
''' </summary>
Public MustInherit Class Section
    Public Property Name As String
    Public ReadOnly Property Controls As New List(Of ARControl)
    Public Property Visible As Boolean = True
    Public Property BackColor As Color
    Public Property Height As Single
    Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>Bookmarks added while this section formats; they take the page it lands on.</summary>
    Friend ReadOnly mlstBookmarks As New List(Of String)

    Friend Sub OnFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

''' <summary>
''' Opens a group each time the value of DataField changes. NewPage Before starts the group on a
''' new page; RepeatStyle OnPage prints the header again at the top of each page the group goes on.
''' </summary>
Public Class GroupHeader
    Inherits Section
    Public Property DataField As String = ""
    Public Property NewPage As NewPage
    Public Property RepeatStyle As RepeatStyle

    ''' <summary>Index of the group's first fetched row; SubTotal sums from there.</summary>
    Friend mintStartRow As Integer
    ''' <summary>The pages of the open group; Nothing once its footer has printed.</summary>
    Friend mobjRun As PageRun
End Class

Public Class Detail
    Inherits Section

    Public Sub AddBookmark(ByVal strText As String)
        mlstBookmarks.Add(strText)
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

Public Class SectionCollection
    Inherits KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
        Return item.Name
    End Function
End Class

''' <summary>First and last page of a group, or of the whole report.</summary>
Friend Class PageRun
    Public intStart As Integer
    Public intEnd As Integer
End Class
