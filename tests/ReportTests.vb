Imports ISH.BLL.LROOE

Public Class ReportTests
    Inherits PlugInTest

    ''' <summary>
    ''' Each click opens one report window; every FReports the application has open is returned, not
    ''' only the new ones.
    ''' </summary>
    Private Function OpenReports(count As Integer) As List(Of FReports)
        For i = 1 To count
            Find(Of Button)(Plug, "cmdReports").PerformClick()
        Next
        Return Application.OpenForms.OfType(Of FReports)().ToList()
    End Function

    <Fact>
    Public Sub ReportWindowsAreArrangedFollowTheSelectionAndCloseWithTheContainer()
        Dim reports = OpenReports(2)
        Assert.Equal(2, reports.Count)
        Find(Of Button)(reports(1), "cmdArrange").PerformClick()
        ' Arranging two windows puts them side by side, each half the screen's working width
        ' (integer division), at left 0 and at that half.
        Dim width = Screen.FromHandle(reports(0).Handle).WorkingArea.Width \ 2
        Assert.Equal({0, width}, reports.Select(Function(r) r.Left).OrderBy(Function(x) x))
        Assert.All(reports, Sub(r) Assert.Equal(width, r.Width))
        SelectInView("900001-001-001-001-001")
        ' A selection reaches every open report: SelectedObjects holds the quoted id, and
        ' ObjectList holds the id's first three groups, quoted.
        Assert.All(reports, Sub(r) Assert.Equal("'900001-001-001-001-001'", r.SelectedObjects))
        Assert.All(reports, Sub(r) Assert.Equal({"'900001-001-001'"}, r.ObjectList))
        Plug.ContainerForm.Close()
        Assert.All(reports, Sub(r) Assert.True(r.IsDisposed))
    End Sub

    <Fact>
    Public Sub AClosedReportWindowLeavesTheArrangement()
        Dim reports = OpenReports(2)
        ' A closed window drops out of the arrangement, so the remaining one gets the whole
        ' working width.
        reports(0).Close()
        Find(Of Button)(reports(1), "cmdArrange").PerformClick()
        Assert.Equal(Screen.FromHandle(reports(1).Handle).WorkingArea.Width, reports(1).Width)
    End Sub
End Class
