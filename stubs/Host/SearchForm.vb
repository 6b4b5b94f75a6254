' Stand-in for the host program's search: the registered providers' parameters with a value each, one free
' search string that a provider maps to a parameter, and the result whose links go to the workplace.
Imports ISH.PlugInLib
Imports ISH.Search
Imports ISH.XMLStructure

Public Class SearchForm
    Inherits Form

    Private ReadOnly m_Manager As PlugInManager
    Public ReadOnly Property SearchText As New TextBox With {.Name = "txtSearch", .Width = 220}
    Public ReadOnly Property ParameterGrid As New DataGridView With {.Name = "dgParameter", .Dock = DockStyle.Left, .Width = 260,
        .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Public ReadOnly Property ResultGrid As New DataGridView With {.Name = "dgResult", .Dock = DockStyle.Fill, .ReadOnly = True,
        .AllowUserToAddRows = False, .RowHeadersVisible = False}
    Public ReadOnly Property ResultLabel As New Label With {.Name = "lbResult", .AutoSize = True}

    Public Sub New(manager As PlugInManager)
        m_Manager = manager
        Text = "Suche"
        Size = New Size(1000, 420)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
        Dim cmdSearch As New Button With {.Name = "cmdSearch", .Text = "Suchen"}
        AddHandler cmdSearch.Click, Sub() RunSearch()
        bar.Controls.AddRange(New Control() {New Label With {.Text = "Suchbegriff", .AutoSize = True}, SearchText, cmdSearch, ResultLabel})
        ParameterGrid.Columns.Add("colParameter", "Parameter")
        ParameterGrid.Columns.Add("colWert", "Wert")
        ParameterGrid.Columns(0).ReadOnly = True
        For Each provider In manager.SearchProviders.Values
            For Each p In provider.Parameters
                ParameterGrid.Rows(ParameterGrid.Rows.Add(p.DisplayName, "")).Tag = p
            Next
        Next
        AddHandler ResultGrid.CellContentClick, AddressOf ResultGrid_CellContentClick
        Controls.Add(ResultGrid)
        Controls.Add(ParameterGrid)
        Controls.Add(bar)
    End Sub

    ''' <summary>Runs every provider that gets a value and lists what they find.</summary>
    Public Sub RunSearch()
        ResultGrid.Rows.Clear()
        ResultGrid.Columns.Clear()
        For Each provider In m_Manager.SearchProviders.Values
            Dim values = ParameterGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) provider.Parameters.Contains(DirectCast(r.Tag, ISearchParameter)) AndAlso CStr(r.Cells(1).Value) <> "").
                ToDictionary(Function(r) DirectCast(r.Tag, ISearchParameter).Name, Function(r) CStr(r.Cells(1).Value))
            Dim match = provider.SearchStringMatchesSearchPattern(SearchText.Text)
            If SearchText.Text <> "" AndAlso match.Key IsNot Nothing Then values(match.Key) = SearchText.Text
            If values.Count = 0 Then Continue For
            For Each p In provider.Parameters
                p.Value = If(values.ContainsKey(p.Name), values(p.Name), Nothing)
            Next
            Dim result = provider.Search(provider.Parameters)
            If result IsNot Nothing Then ShowResult(result)
        Next
        ResultLabel.Text = ResultGrid.Rows.Count & " Treffer"
    End Sub

    Private Sub ShowResult(result As ISearchResultList)
        For Each c In result.Columns.Where(Function(col) Not ResultGrid.Columns.Contains(col.Name))
            ResultGrid.Columns.Add(c.Name, c.DisplayName)
        Next
        If Not ResultGrid.Columns.Contains("colGoto") Then ResultGrid.Columns.Add(New DataGridViewLinkColumn With {.Name = "colGoto", .Width = 300})
        For Each entry In result.Entries
            Dim row = ResultGrid.Rows(ResultGrid.Rows.Add())
            For Each c In result.Columns
                If entry.Row.Table.Columns.Contains(c.Name) Then row.Cells(c.Name).Value = entry.Row(c.Name).ToString()
            Next
            Dim target = entry.Attached.OfType(Of RKVElement)().FirstOrDefault()
            If target IsNot Nothing Then row.Cells("colGoto").Value = target.Text
            row.Tag = target
        Next
    End Sub

    Private Sub ResultGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 AndAlso ResultGrid.Columns(e.ColumnIndex).Name = "colGoto" Then [GoTo](DirectCast(ResultGrid.Rows(e.RowIndex).Tag, RKVElement))
    End Sub

    ''' <summary>Zooms to the workplace of an RKVElement in the open drawing.</summary>
    Public Sub [GoTo](target As RKVElement)
        Dim element = XMLDoc.CurrentXMLDoc.GraphDoc?.GraphObjects.FirstOrDefault(Function(o) o.RKVId = target?.RKVId)
        If element IsNot Nothing Then m_Manager.ZoomOnElement(element, 10)
    End Sub
End Class
