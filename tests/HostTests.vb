Imports Host
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.XMLStructure
Imports ISHPlugIn

Public Class HostTests
    Inherits PlugInTest

    ''' <summary>
    ''' Reads the plug-in's lbRKVID label, which the tests below use to see which workplace the
    ''' plug-in shows after a selection.
    ''' </summary>
    Private ReadOnly Property Label As String
        Get
            Return Find(Of Label)(Plug, "lbRKVID").Text
        End Get
    End Property

    <Fact>
    Public Sub SelectingAWorkplaceShowsItsRoomAndAssignment()
        ' The label is expected to join the RKV id, TSNR and Nutzung, with three spaces after the
        ' id; the two text boxes then hold that workplace's Klappe and PC name.
        SelectInView("900001-001-001-001-001")
        Assert.Equal("900001-001-001-001-001   TSNR:0.01   Nutzung:Büro", Label)
        Assert.Equal({"9711", "PC-A"}, {Find(Of TextBox)(Plug, "tbKlappe").Text, Find(Of TextBox)(Plug, "tbPCName").Text})
        ' Save starts disabled after a selection and is enabled only once a field is edited.
        Assert.False(Find(Of Button)(Plug, "cmdSave").Enabled)
        Find(Of TextBox)(Plug, "tbPCName").Text = "PC-X"
        Assert.True(Find(Of Button)(Plug, "cmdSave").Enabled)
        ' SelectInView clears the view's selection first, so only this second id is selected, and
        ' the label leaves the edited workplace.
        SelectInView("900001-001-001-001-900")
        Assert.Equal("Kein Arbeitsplatz ausgewählt", Label)
    End Sub

    <Fact>
    Public Sub WorkplaceWithoutRoomOrSeveralObjects()
        SelectInView("900001-001-001-009-001")
        Assert.Equal("Kein Raum gefunden", Label)
        Assert.Equal("", Find(Of TextBox)(Plug, "tbKlappe").Text)
        Dim doc = XMLDoc.CurrentXMLDoc.GraphDoc
        ' Selects the first two objects on the graph document itself rather than through the view;
        ' with two objects selected, the label is expected to keep reading Kein Raum gefunden.
        doc.SelectObjects(doc.GraphObjects.Take(2), False)
        Assert.Equal("Kein Raum gefunden", Label)
    End Sub

    <Fact>
    Public Sub ShowWorkplaceZoomsToAndSelectsIt()
        ' RightClickCell raises OnCellMouseDown with the right button on grid row 1, which the
        ' opening grid fills with 900001-001-001-002-001; the context-menu item then acts on that
        ' row.
        RightClickCell(Grid, "colRKVID", 1)
        Grid.ContextMenuStrip.Items("ArbeitsplatzAnzeigenToolStripMenuItem").PerformClick()
        Dim selected = XMLDoc.CurrentXMLDoc.GraphDoc.Selection.Cast(Of ISHGBase)().Single()
        Assert.Equal("900001-001-001-002-001", selected.RKVId)
        ' The view's selected item follows the same "id plus space" text prefix that SelectInView
        ' matches on.
        Assert.StartsWith("900001-001-001-002-001 ", Host.DrawingView.SelectedItem.ToString())
        Assert.StartsWith("900001-001-001-002-001   TSNR:0.02", Label)
    End Sub

    <Fact>
    Public Sub HostSearchGoesFromTypedTextToTheWorkplace()
        Dim search As New SearchForm(Host.Manager)
        search.Show()
        search.SearchText.Text = "900001-001-001-002-001"
        search.RunSearch()
        Dim row = search.ResultGrid.Rows.Cast(Of DataGridViewRow)().Single()
        Assert.Equal("9712", row.Cells("Klappe").Value)
        ' The goto cell is expected to join "Gehe zum Arbeitsplatz" directly to the id, with no
        ' space between them.
        Assert.Equal("Gehe zum Arbeitsplatz900001-001-001-002-001", row.Cells("colGoto").Value)
        ' ClickCell would raise OnCellClick by default, so the handler name is given to raise
        ' OnCellContentClick instead.
        ClickCell(search.ResultGrid, "colGoto", 0, "OnCellContentClick")
        Assert.StartsWith("900001-001-001-002-001   TSNR:0.02", Label)
    End Sub

    <Fact>
    Public Sub AnotherDrawingIsLoadedAndGetsTheDrawDelegate()
        ' Opening a second drawing replaces the grid with that drawing's single workplace, and the
        ' new graph document gets the KUM draw delegate again.
        Host.OpenDrawing(Path("test2.rkvv"))
        Assert.Equal({"900001-002-001-001-001"}, GridIds())
        Assert.True(XMLDoc.CurrentXMLDoc.GraphDoc.ExternalDrawDelegates.ContainsKey("KUM"))
    End Sub

    <Fact>
    Public Sub AnotherActiveProjectGivesTheDataSourceAnew()
        ' Field reads the plug-in's private m_datasource by reflection.
        Dim before = Field(Of ISHDataSource)(Plug, "m_datasource")
        ' Setting ActiveProject raises ActiveProjectChanged, yet the plug-in is expected to keep
        ' its old data source at this point; only Host.ReloadProject makes it take the one the
        ' active project gives for Host.DataSourceName.
        XMLProject.ActiveProject = New XMLProject("ohne Datenquelle")
        Assert.Same(before, Field(Of ISHDataSource)(Plug, "m_datasource"))
        Host.ReloadProject()
        Assert.Same(XMLProject.ActiveProject.GetDataSource(Host.DataSourceName), Field(Of ISHDataSource)(Plug, "m_datasource"))
        Assert.NotSame(before, Field(Of ISHDataSource)(Plug, "m_datasource"))
    End Sub
End Class
