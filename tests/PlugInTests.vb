Imports ISH
Imports ISH.PlugInLib
Imports ISH.XMLStructure
Imports ISHPlugIn
Imports LROOESecure

Public Class PlugInTests
    Inherits PlugInTest

    Private Function Header() As ucHeader
        ' The ucHeader is looked up as the only one inside the panTop panel, so Single throws if
        ' either is missing or doubled.
        Return Plug.Controls.Find("panTop", True).Single().Controls.OfType(Of ucHeader)().Single()
    End Function

    <Fact>
    Public Sub OpenShowsHeaderColumnsAndRowsAndJoinsTheHost()
        ' With DeniedRead empty, as Dispose leaves it after every test, the header shows the
        ' reports button.
        Assert.Equal("Klappe zu Arbeitsplatz", Header().Title)
        Assert.True(Header().ShowReports)
        Assert.Equal({"colRKVID", "colTuersnr", "colNutzung", "colKlappe", "colKlappeMitName", "colAnmerkung", "colPCName", "colAuswahl"},
                     Grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.Name))
        Assert.Equal("noch kein Arbeitsplatz ausgewählt", Find(Of Label)(Plug, "lbRKVID").Text)
        ' Only these two workplaces are listed at first; 900001-001-001-001-002 shows up only once
        ' an assignment row exists for it (see the save and load-all tests).
        Assert.Equal({"900001-001-001-001-001", "900001-001-001-002-001"}, GridIds())
        Assert.True(XMLDoc.CurrentXMLDoc.GraphDoc.ExternalDrawDelegates.ContainsKey("KUM"))
        ' The published properties also hold 900001-001-001-009-001, which the grid does not list.
        Assert.True(Host.Manager.Published("ISHPlugIn.LROOEDataCollector").ContainsKey("900001-001-001-009-001"))
        ' Loading the plug-in type a second time is expected to leave a single search provider
        ' registered.
        Host.Manager.LoadPlugIn(GetType(APZuwMain))
        Assert.Single(Host.Manager.SearchProviders)
    End Sub

    <Fact>
    Public Sub WithoutReadRightTheReportsButtonIsHidden()
        ' The stub's GetInheritedSecPolicy gives AllowRead False for a name in DeniedRead, so the
        ' plug-in is closed and loaded again to build its header under that denial.
        LROOESecurityProvider.DeniedRead.Add(APZuwMain.ProvidedName)
        Plug.ContainerForm.Close()
        Plug = DirectCast(Host.Manager.LoadPlugIn(GetType(APZuwMain)), APZuwMain)
        Assert.False(Header().ShowReports)
    End Sub

    <Fact>
    Public Sub SaveInsertsThenUpdatesTheSelectedWorkplace()
        ' This workplace has no assignment row yet, so the first save is expected to insert one.
        SelectInView("900001-001-001-001-002")
        Find(Of TextBox)(Plug, "tbKlappe").Text = "9714"
        Find(Of TextBox)(Plug, "tbPCName").Text = "PC-B"
        ' WithDialogs records the message box text and presses its OK button, so the save does not
        ' block on the modal box.
        Assert.Equal({"Speichern erfolgreich"}, WithDialogs(Sub() Find(Of Button)(Plug, "cmdSave").PerformClick(), Press("OK")))
        ' After the save the grid is expected to list only the saved workplace.
        Assert.Equal({"900001-001-001-001-002"}, GridIds())
        Find(Of TextBox)(Plug, "tbKlappe").Text = "9711"
        WithDialogs(Sub() Find(Of Button)(Plug, "cmdSave").PerformClick(), Press("OK"))
        Dim rows = Query("select version_id, klappe, pcname, geaendert_von from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-001-002'").Rows
        ' A single row is expected: the second save updated the first one, keeping PC-B and
        ' writing geaendert_von 1, which is the stub CurrentUser's ID.
        Assert.Equal({"902", "9711", "PC-B", "1"}, rows.Cast(Of DataRow)().Single().ItemArray.Select(Function(v) v.ToString()))
        ' Once the save succeeds, Save is disabled again until the next edit.
        Assert.False(Find(Of Button)(Plug, "cmdSave").Enabled)
        ' A Klappe of 51 characters is expected to make the save fail and show Fehler beim
        ' Speichern.
        Find(Of TextBox)(Plug, "tbKlappe").Text = New String("9"c, 51)
        Assert.Equal({"Fehler beim Speichern"}, WithDialogs(Sub() Find(Of Button)(Plug, "cmdSave").PerformClick(), Press("OK")))
    End Sub

    <Fact>
    Public Sub AWorkplaceWithoutRoomIsSavedUnderItsOwnId()
        ' A workplace with no room is saved under its own RKV id, so the row is looked up by
        ' 900001-001-001-009-001.
        SelectInView("900001-001-001-009-001")
        Assert.Equal("Kein Raum gefunden", Find(Of Label)(Plug, "lbRKVID").Text)
        Find(Of TextBox)(Plug, "tbKlappe").Text = "9715"
        WithDialogs(Sub() Find(Of Button)(Plug, "cmdSave").PerformClick(), Press("OK"))
        Assert.Equal("9715", Query("select klappe from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-009-001'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub GridEditsAreSavedAndReloaded()
        ' Editing through the editing control and then moving CurrentCell to row 0 ends the edit
        ' in DataGridView and commits the text to row 1's cell.
        Grid.CurrentCell = Grid.Rows(1).Cells("colPCName")
        Grid.BeginEdit(False)
        Grid.EditingControl.Text = "PC-NEU"
        Grid.CurrentCell = Grid.Rows(0).Cells("colPCName")
        Assert.True(Find(Of Button)(Plug, "cmdSaveDT").Enabled)
        Assert.Equal({"Speichern erfolgreich"}, WithDialogs(Sub() Find(Of Button)(Plug, "cmdSaveDT").PerformClick(), Press("OK")))
        ' Only the edited row 1 changes; row 0 keeps PC-A. After the save the grid is reloaded,
        ' and cmdSaveDT is disabled again.
        Assert.Equal("PC-NEU", Query("select pcname from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-002-001'").Rows(0)(0))
        Assert.Equal("PC-A", Query("select pcname from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-001-001'").Rows(0)(0))
        Assert.Equal("PC-NEU", Grid.Rows(1).Cells("colPCName").Value)
        Assert.False(Find(Of Button)(Plug, "cmdSaveDT").Enabled)
    End Sub

    <Fact>
    Public Sub LoadAllBringsEveryWorkplaceOfTheDrawing()
        ' A row inserted straight into the table appears after cmdLoadAlle, which lists all three
        ' workplaces in id order.
        Query("insert into T_FM_BELEG_APKLAPPEN_ZUWEISUNG (rkv_id, version_id, klappe) values ('900001-001-001-001-002', 902, '9714')")
        Find(Of Button)(Plug, "cmdLoadAlle").PerformClick()
        Assert.Equal({"900001-001-001-001-001", "900001-001-001-001-002", "900001-001-001-002-001"}, GridIds())
    End Sub

    ''' <summary>
    ''' Clicks the Auswahl cell of grid row 0 (900001-001-001-001-001) to open the Klappenzuweisung
    ''' dialog, ticks the person whose colident equals the name, and presses OK on any message box
    ''' that follows; it returns the texts of those message boxes.
    ''' </summary>
    Private Function PickEmployee(employee As String) As List(Of String)
        Return WithDialogs(Sub() ClickCell(Grid, "colAuswahl", 0),
                           Sub(dlg)
                               Assert.Equal("Klappenzuweisung", dlg.Text)
                               Dim persons = Find(Of DataGridView)(dlg, "dgpers")
                               ' Single throws unless exactly one person row carries this name.
                               Dim row = persons.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("colident").Value) = employee)
                               ClickCell(persons, "colAuswahl", row.Index)
                               Find(Of Button)(dlg, "cmdClose").PerformClick()
                           End Sub, Press("OK"))
    End Function

    <Fact>
    Public Sub PickingAnEmployeeAssignsHisKlappe()
        Assert.Equal({"Speichern erfolgreich"}, PickEmployee("Dora Zwei"))
        Assert.Equal("9714", Query("select klappe from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-001-001'").Rows(0)(0))
        ' The combined column shows the Klappe, then " - ", then the employee name.
        Assert.Equal("9714 - Dora Zwei", Grid.Rows(0).Cells("colKlappeMitName").Value)
    End Sub

    <Fact>
    Public Sub AnEmployeeWithoutKlappeSavesNothing()
        ' An employee without a Klappe gives no message box, and the workplace keeps 9711.
        Assert.Empty(PickEmployee("Clara Ohne"))
        Assert.Equal("9711", Query("select klappe from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '900001-001-001-001-001'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub TickedAssignmentsOfGoneWorkplacesAreDeletedAfterYes()
        Dim gone = "900001-001-001-002-009"
        Dim listed As String() = Nothing
        ' The handlers take the modal forms in the order they open: the Stammdaten dialog, then No
        ' to the first delete question, Yes to the second, and OK to the success box.
        Dim texts = WithDialogs(Sub() Find(Of Button)(Plug, "cmdVerwaltung").ContextMenuStrip.Items("cmnuAP").PerformClick(),
                                Sub(dlg)
                                    Dim list = Find(Of DataGridView)(dlg, "dgStammdaten")
                                    ' ids reads the list again on each call, so it sees the list
                                    ' as it stands after every delete.
                                    Dim ids = Function() list.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colRKVID").Value)).ToArray()
                                    Assert.Contains(gone, ids())
                                    ' The list holds assignments whose workplace is not in the
                                    ' drawing: the gone id is listed, while a workplace that is
                                    ' drawn is not.
                                    Assert.DoesNotContain("900001-001-001-001-001", ids())
                                    ' Deleting with every row ticked is answered No, so the gone
                                    ' id must still be listed.
                                    list.ContextMenuStrip.Items("cmnuAlle").PerformClick()
                                    Find(Of Button)(dlg, "cmdLoeschen").PerformClick()
                                    Assert.Contains(gone, ids())
                                    ' Unticks every row and ticks only the gone one before
                                    ' deleting again, this time answered Yes.
                                    list.ContextMenuStrip.Items("cmnuKeine").PerformClick()
                                    list.Rows(Array.IndexOf(ids(), gone)).Cells("colChk").Value = True
                                    Find(Of Button)(dlg, "cmdLoeschen").PerformClick()
                                    listed = ids()
                                    Find(Of Button)(dlg, "cmdClose").PerformClick()
                                End Sub, Press("No"), Press("Yes"), Press("OK"))
        ' Only the message boxes carry msgbox_text, so the dialog itself adds no text: two
        ' questions and the success message.
        Assert.Equal({"Wollen Sie die Zuweisungen wirklich löschen?", "Wollen Sie die Zuweisungen wirklich löschen?", "Löschen erfolgreich"}, texts)
        Assert.DoesNotContain(gone, listed)
        Assert.Equal(0, Query("select * from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = '" & gone & "'").Rows.Count)
        ' The other assignments under 900001- are expected to remain, three in all.
        Assert.Equal(3, Query("select * from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id like '900001-%'").Rows.Count)
    End Sub

    Private Function Search(name As String, value As String) As ISH.Search.ISearchResultList
        ' Sets the named parameter and clears all the others to Nothing, so each search filters on
        ' one field only, and then passes the provider its own parameter list.
        Dim provider = Host.Manager.SearchProviders.Values.Single()
        For Each p In provider.Parameters
            p.Value = If(p.Name = name, value, Nothing)
        Next
        Return provider.Search(provider.Parameters)
    End Function

    <Fact>
    Public Sub SearchFiltersWithWildcardAndNeedsReadRight()
        ' The trailing asterisk works as a wildcard. The match includes 900001-002-001-001-001,
        ' which is not in the open drawing.
        Dim result = Search("Klappe", "971*")
        Assert.Equal({"900001-001-001-001-001", "900001-001-001-002-001", "900001-002-001-001-001"},
                     result.Entries.Select(Function(e) CStr(e.Row("rkv_id"))).OrderBy(Function(id) id))
        ' Each entry carries exactly one RKVElement, whose id equals the row's rkv_id; the
        ' smallest of these is 900001-001-001-001-001.
        Assert.Equal("900001-001-001-001-001", result.Entries.Select(Function(e) e.Attached.OfType(Of ISH.Search.RKVElement)().Single().RKVId).Min())
        Assert.Equal(8, result.Columns.Count)
        ' Without the asterisk, 971 must match a Klappe exactly, so nothing is found.
        Assert.Empty(Search("Klappe", "971").Entries)
        Assert.Equal("900001-001-001-001-001", Search("PCName", "PC-A").Entries.Single().Row("rkv_id"))
        Dim provider = Host.Manager.SearchProviders.Values.Single()
        ' A string shaped like an RKV id maps to the rkvid parameter, while a name matches no
        ' pattern and gives the default pair, whose Key is Nothing.
        Assert.Equal("rkvid", provider.SearchStringMatchesSearchPattern("900001-001").Key)
        Assert.Null(provider.SearchStringMatchesSearchPattern("Anna").Key)
        ' With the read right withdrawn, Search returns Nothing rather than an empty list.
        LROOESecurityProvider.DeniedRead.Add(APZuwMain.ProvidedName)
        Assert.Null(Search("Klappe", "971*"))
    End Sub

    <Fact>
    Public Sub PublishesPropertiesWithPlaceholdersAndTheViewShowsThem()
        Dim published = Host.Manager.Published("ISHPlugIn.LROOEDataCollector")
        ' published maps an RKV id to a set of named properties; value reads one property's Value.
        Dim value = Function(id As String, name As String) published(id)(name).Value
        Assert.Equal({"9711", "PC-A", "Anna Test"}, {value("900001-001-001-001-001", "Klappe"), value("900001-001-001-001-001", "pcname"), value("900001-001-001-001-001", "Mitarbeiter")})
        ' A missing PC name gives the placeholder Kein PC, while the OhnePlatzhalter variant gives
        ' an empty string.
        Assert.Equal({"Kein PC", ""}, {value("900001-001-001-002-001", "pcname"), value("900001-001-001-002-001", "pcnameOhnePlatzhalter")})
        ' 900001-001-001-001-002 has no assignment, so all three values are placeholders and all
        ' three OhnePlatzhalter values are empty.
        Assert.Equal({"Kein Telefon", "Kein PC", "Kein Mitarbeiter", "", "", ""},
                     {"Klappe", "pcname", "Mitarbeiter", "KlappeOhnePlatzhalter", "pcnameOhnePlatzhalter", "MitarbeiterOhnePlatzhalter"}.Select(Function(n) value("900001-001-001-001-002", n)))
        ' The view item text joins Klappe, PC name and employee with " | ".
        Assert.Contains("9711 | PC-A | Anna Test", Host.DrawingView.Items(0).ToString())
        Query("insert into T_telvz_vwMitarbeiterErw values ('9006', 'Franz', 'Extern', 'Labor', '9716', '0.01', 'Gäste')")
        Query("insert into T_FM_BELEG_APKLAPPEN_ZUWEISUNG (rkv_id, version_id, klappe) values ('900001-001-001-001-002', 902, '9716')")
        Find(Of Button)(Plug, "cmdLoadAlle").PerformClick()
        ' After cmdLoadAlle the published Klappe follows the inserted 9716, while Mitarbeiter is
        ' expected to stay Kein Mitarbeiter despite the new employee row.
        Assert.Equal({"9716", "Kein Mitarbeiter"}, {value("900001-001-001-001-002", "Klappe"), value("900001-001-001-001-002", "Mitarbeiter")})
    End Sub

    <Fact>
    Public Sub GetDWFPathReplacesTheDrawingExtension()
        ' Both the .rkvv and the .gzip extensions are removed before .dwf is added: plan.rkvv.gzip
        ' gives plan.dwf.
        Assert.Equal("C:\plaene\plan.dwf", Plug.GetDWFPath("C:\plaene\plan.rkvv.gzip"))
    End Sub
End Class
