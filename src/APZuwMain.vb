' A plug-in panel that lets the user give drawing workplace points (elements with GewerkID 196) a
' Klappe and a PC name, and lists them in a grid. On load it builds the header and the grid
' columns, binds the data source, and registers a draw delegate and a search provider. Selecting a
' single such element shows its room and its stored values in the text boxes. A document change or
' cmdLoadAlle fills m_List with every such element's RKVId, and LoadData then queries them, shows
' the rows with perstype 10 in m_dtAP and publishes properties for every row. Both save paths go
' through Speichern and then reload, while report windows opened from the header are kept in
' m_ReportWindows and managed as a group.
Imports ISH
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.ISH2DEngine.ISHDocuments
Imports ISH.XMLStructure
Imports ISH.XMLStructure.XMLDocument
Imports ISH.BLL
Imports ISH.BLL.Extensions
Imports ISH.PlugInLib
Imports ISH.ISHGeometrics
Imports ISH.RKVView.CommonUIControls.Tools
''' <summary>
''' Both attributes use ProvidedName, so the plug-in name and the security key are one value, and
''' the constructor reads its policy under that same name.
''' </summary>
<PlugInInfo(APZuwMain.ProvidedName, False, APZuwMain.ProvidedName),
 SecurityInfo({APZuwMain.ProvidedName})>
Public Class APZuwMain

    Inherits AbstractPlugInUC

#Region "Declarations"
    Public Const DOC_CAT As Integer = 1450
    Public Const DOC_WID_ITEM As Integer = 10
    ''' <summary>
    ''' Used for the plug-in attribute, the inherited security policy and the FReports windows.
    ''' </summary>
    Public Const ProvidedName As String = "KlappeZuAP"
    ''' <summary>
    ''' Security name for the project-dependent policy that XMLDocChanged reads for the drawing's
    ''' id.
    ''' </summary>
    Public Const ProvNamePlanung As String = "Belegungsmanagement_Planung"
#End Region

#Region "Properties"
    Private m_SelectedGraphNode As XMLStructure.ISHGraphNode = Nothing

    Private m_EventsEnabled As Boolean = True
    ''' <summary>
    ''' Every query in this class runs on this source; it is set in the constructor and replaced
    ''' only when CheckDataSource finds the configured source in the active project.
    ''' </summary>
    Private m_datasource As ISHDataSource
    ''' <summary>
    ''' Its AllowRead decides whether the header shows the reports button.
    ''' </summary>
    Private m_SecPolicy As LROOESecurityPolicy
    ''' <summary>
    ''' Set only when the drawing yields a non-empty id; otherwise the policy from the previous
    ''' drawing stays.
    ''' </summary>
    Private m_SecPolicyPlan As LROOESecurityPolicy
    Private m_Header As ucHeader

    ''' <summary>
    ''' Grid table filtered to perstype 10; cmdSaveDT_Click reads the RowState of its rows, so it
    ''' must be the table bound to dgArbeitsplatz.
    ''' </summary>
    Dim m_dtAP As DataTable
    Private m_pluginmanager As PlugInLib.PlugInManager
    ''' <summary>
    ''' Images keyed by RKVId; ExternalDraw looks up each object of m_SelectCache here with Item, so
    ''' every cached object needs an entry or the lookup throws.
    ''' </summary>
    Private m_ImageCache As New Dictionary(Of String, Image)
    Private m_SelectCache As New List(Of ISHGBase)
    ''' <summary>
    ''' Current user's ID, passed to every save and to the assignment dialog.
    ''' </summary>
    Private m_uid As Integer
    Private m_rkvID As String
    ''' <summary>
    ''' Keeps the previous drawing's value when the new drawing returns no ids.
    ''' </summary>
    Private m_drawingliegid As String = ""

    Private m_EnableEvents As Boolean = True

    ''' <summary>
    ''' RKVIds that LoadData queries: a single id after a selection, or all GewerkID 196 ids after a
    ''' document change or cmdLoadAlle.
    ''' </summary>
    Dim m_List As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Row id remembered on a right-click in the grid, used by the zoom menu item.
    ''' </summary>
    Dim m_RkvIDAP As String
#End Region

    ''' <summary>
    ''' The policy, user and data source are read before Load; AutoGenerateColumns is off so only
    ''' the columns added in LoadStrukturAP appear.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_SecPolicy = LROOESecurityProvider.GetInheritedSecPolicy(ProvidedName)
        m_uid = LROOESecurityProvider.CurrentUser.ID
        hlp.InitializeHelpNamespaceFromType(GetType(APZuwMain))
        m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
        dgArbeitsplatz.AutoGenerateColumns = False
    End Sub

#Region "LoadElements"

    ''' <summary>
    ''' InitializeControlState must run first because it uses ContainerForm; m_pluginmanager is
    ''' captured here because PublishInfo publishes through it.
    ''' </summary>
    Public Sub LIGMan_OnLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyClass.Load
        'Handle any initialization needed to run the control inside the ISH PlugIn framework
        InitializeControlState()
        m_pluginmanager = PlugInManager

        AddHandler ContainerForm.FormClosing, AddressOf ContainerFormClosing
        ' A project change only rebinds m_datasource; the grid is not reloaded.
        AddHandler XMLProject.ActiveProjectChanged, AddressOf ActiveProjectChanged

        LoadHeader()
        LoadStrukturAP()
        lbRKVID.Text = "noch kein Arbeitsplatz ausgewählt"
        ' At this point m_List is still empty, so LoadData queries nothing and only the data
        ' source, rights and draw delegate are set up.
        LoadForm()
        ' When a drawing is already open, the document-change logic runs at once to fill m_List
        ' and the grid.
        If (Not XMLDoc.CurrentXMLDoc.DWGPath Is Nothing) Then
            XMLDocChanged(XMLDoc.CurrentXMLDoc)
        End If
        RegisterSearchProvider()
    End Sub
    ''' <summary>
    ''' Help is hidden although its click handler is attached; reports are shown only with read
    ''' rights.
    ''' </summary>
    Private Sub LoadHeader()
        m_Header = New ucHeader
        panTop.Controls.Add(m_Header)
        m_Header.Title = "Klappe zu Arbeitsplatz"
        m_Header.ShowReports = m_SecPolicy.AllowRead
        m_Header.ShowHelp = False
        AddHandler m_Header.HelpClicked, AddressOf cmdHelp_Click
        AddHandler m_Header.ReportClicked, AddressOf Reports_Click

        m_Header.Dock = DockStyle.Fill
    End Sub


    ''' <summary>
    ''' Nothing is loaded or registered when the active project lacks the configured data source.
    ''' </summary>
    Private Sub LoadForm()
        If CheckDataSource() = True Then
            ApplyRights()
            LoadData()
            RegisterExternalDelegate()

        End If
    End Sub
    Private Sub ApplyRights()
    End Sub
    Private Sub InitializeControlState()
        Me.SuspendLayout()

        'Container Form Style
        Me.ContainerFormMenu.Visible = False
        ' The host form's minimum size is this control's minimum plus 10 pixels wide and 30 high.
        Me.ContainerForm.MinimumSize = New Size(Me.MinimumSize.Width + 10, Me.MinimumSize.Height + 30)
        Me.ContainerForm.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)

        Me.panKUInv.Visible = True
        ' panKUInv is moved into panMain and, after the layout resumes, docked to fill it.
        Me.panMain.Controls.Add(panKUInv)
        Me.ResumeLayout(True)
        Me.panMain.Width = Me.Width - panMain.Left
        Me.panMain.Height = Me.Height - panMain.Top
        Me.panKUInv.Dock = DockStyle.Fill

    End Sub
#End Region

    ''' <summary>
    ''' The shared Instance is created only while it is Nothing, so the provider is registered once
    ''' and keeps the data source it was created with.
    ''' </summary>
    Private Sub RegisterSearchProvider()

        If (Not PlugInManager Is Nothing) Then
            If (KlappeSearchProvider.Instance Is Nothing) Then
                KlappeSearchProvider.Instance = New KlappeSearchProvider(m_datasource)
                PlugInManager.SearchProviders.Add(KlappeSearchProvider.Instance.Id, KlappeSearchProvider.Instance)
            End If
        End If
    End Sub
    Private Sub ContainerFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Report windows are closed together with the host form.
        CloseAllReportWindows()
    End Sub
    Private Sub ActiveProjectChanged(ByVal sender As Object, ByVal e As XMLStructure.ActiveProjectChangedEventArgs)
        CheckDataSource()

    End Sub
    ''' <summary>
    ''' Returns False and leaves m_datasource as it was when there is no active project or the
    ''' configured source is missing.
    ''' </summary>
    Private Function CheckDataSource() As Boolean
        If (Not XMLProject.ActiveProject Is Nothing) Then
            If (Not XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource) Is Nothing) Then
                m_datasource = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Verarbeiten der selektierten Grafikelemente
    ''' </summary>
    ''' <param name="Elements"></param>
    ''' <remarks></remarks>
    Public Overrides Sub SelectedGraphElementsChanged(ByVal Elements As ISHCollections.ISHHashArrayList)

        ' Each selection change disposes the cached images, clears both caches and updates the
        ' report windows; the rest runs only for exactly one selected element, so an empty or
        ' multiple selection leaves label, text boxes and m_List unchanged.
        Try
            'dispose objects
            For Each value As Image In m_ImageCache.Values
                value.Dispose()
            Next
            m_ImageCache.Clear()
            m_SelectCache.Clear()
            UpdateReportWindows()
            If Not Elements Is Nothing AndAlso Elements.Count = 1 Then
                For Each Element As ISHGBase In Elements
                    ' For any other GewerkID only the label changes; lbRKVID.Tag and the text
                    ' boxes keep the previous workplace's values.
                    If (Element.GewerkID = 196) Then
                        Dim sql As String = ""
                        ' The inner select takes the value after the 11-character marker
                        ' ZU_RAUM_ID: up to the next two-character sequence \n in ATTRIBUTES; for
                        ' "ZU_RAUM_ID:R1\n..." the marker starts at 1, the value at 12, \n sits at
                        ' 14, so 14 - 12 = 2 characters give R1. Without the marker the value is
                        ' empty and no room matches.
                        sql += " select RKV_ID,NUTZUNG,TUERSNR,RAUMBUCHNUMMER from QRR_RAUM where RKV_ID in (" + vbNewLine
                        sql += "	select   CASE charindex('ZU_RAUM_ID:',pt.ATTRIBUTES,0)" + vbNewLine
                        sql += "	WHEN 0 THEN ''" + vbNewLine
                        sql += "	ELSE" + vbNewLine
                        sql += "	SUBSTRING(pt.ATTRIBUTES, charindex('ZU_RAUM_ID:',pt.ATTRIBUTES,0)  + 11 ," + vbNewLine
                        sql += "	charindex('\n',pt.ATTRIBUTES, charindex('ZU_RAUM_ID:',pt.ATTRIBUTES,0)  + 11) -" + vbNewLine
                        sql += "	(charindex('ZU_RAUM_ID:',pt.ATTRIBUTES,0)  + 11))" + vbNewLine
                        sql += "	END  as zu_raum_id" + vbNewLine
                        sql += "	from t_items_point pt" + vbNewLine
                        ' Apostrophes in the id are doubled before it is placed in the SQL text.
                        sql += "	where GEWERK_ID = 196 and END_DATE is null and RKV_ID ='" + Replace(Element.RKVId, "'", "''") + "')" + vbNewLine

                        Dim dt As DataTable = m_datasource.RunQuery(sql)

                        ' cmdSave_Click uses this Tag as the workplace key.
                        lbRKVID.Tag = Element.RKVId
                        ' When several rooms match, only the first row's TUERSNR and Nutzung are
                        ' shown.
                        If (dt.Rows.Count > 0) Then
                            lbRKVID.Text = Element.RKVId + "   TSNR:" + dt.Rows(0)("tuersnr").ToString + "   Nutzung:" + dt.Rows(0)("nutzung").ToString
                        Else
                            lbRKVID.Text = "Kein Raum gefunden"
                        End If

                        tbKlappe.Enabled = True
                        cmdSave.Enabled = True
                        ' From now on LoadData shows only this workplace, for example after a save
                        ' or after the assignment dialog.
                        m_List.Clear()
                        m_List.Add(Element.RKVId)
                        LoadKlappeByRKVId(Element.RKVId)
                        ' Filling the text boxes raises TextChanged, which enables cmdSave, so it
                        ' is disabled again here and turns on only after a user edit.
                        cmdSave.Enabled = False

                    Else
                        lbRKVID.Text = "Kein Arbeitsplatz ausgewählt"
                    End If

                Next
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Called on load and on every document change so the current graph document draws through
    ''' ExternalDraw under the key KUM; a missing GraphDoc means no registration, and exceptions are
    ''' discarded.
    ''' </summary>
    Private Sub RegisterExternalDelegate()
        Try
            If Not XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then

                ' Delegates registrieren
                Dim del As New ISHGDocument.ExternalDrawObjects(AddressOf ExternalDraw)
                XMLDoc.CurrentXMLDoc.GraphDoc.SetExternalDrawObjectsDelegate("KUM", del, 99)
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Hier wird gezeichnet. Ggf ist das ein anderes Image, es ist aber das gleiche.
    Private Sub ExternalDraw(sender As Object, e As ExternalDrawObjectsEventArgs)
        ' Draws a framed image next to each object in m_SelectCache; nothing is drawn when the
        ' cache is empty.
        If Not e.Graphics Is Nothing AndAlso m_SelectCache.Count > 0 Then
            Dim graphDoc As ISHGDocument = XMLDoc.CurrentXMLDoc.GraphDoc

            For Each graphObj As ISHGBase In m_SelectCache

                Dim img As Image = m_ImageCache.Item(graphObj.RKVId)
                Dim point As PointF = graphDoc.TransformPoint(graphObj)
                ' matrix gets the rotation, while matrix2 is an unrotated copy that restores the
                ' transform after each object so the next one starts from the original.
                Dim matrix As Drawing2D.Matrix = e.Graphics.Transform.Clone
                Dim matrix2 As Drawing2D.Matrix = e.Graphics.Transform.Clone

                Dim width As Integer = CInt(graphDoc.TransformDist2d(2.5, 0))
                ' The height keeps the image's aspect ratio: a 200 x 100 pixel image is 2.5
                ' drawing units wide and 2.5 / 200 * 100 = 1.25 units high before transformation.
                Dim height As Integer = CInt(graphDoc.TransformDist2d((2.5 / img.Width * img.Height), 0))
                ' The image is shifted 0.3 drawing units right and down from the object's point.
                Dim offset As Integer = CInt(graphDoc.TransformDist2d(0.3, 0))
                point.X += offset
                point.Y += offset
                ' Rotation is treated as radians and turned into degrees with 3.14, so 1.57 gives
                ' 90 degrees, rotating about the shifted point.
                matrix.RotateAt(CSng(graphDoc.Rotation / 3.14 * 180), New PointF(point.X, point.Y))
                e.Graphics.Transform = matrix

                Dim x As Integer = 1

                ' Five nested rectangles, each 1 pixel further inside, form a 5-pixel frame. The
                ' outer one is width + 10 wide, and each later fill covers the inner part of the
                ' previous one.
                e.Graphics.FillRectangle(Brushes.Brown, point.X - 5 * x, point.Y - 5 * x, width + 10 * x, height + 10 * x)

                e.Graphics.FillRectangle(Brushes.BurlyWood, point.X - 4 * x, point.Y - 4 * x, width + 8 * x, height + 8 * x)

                e.Graphics.FillRectangle(Brushes.LightYellow, point.X - 3 * x, point.Y - 3 * x, width + 6 * x, height + 6 * x)

                e.Graphics.FillRectangle(Brushes.BurlyWood, point.X - 2 * x, point.Y - 2 * x, width + 4 * x, height + 4 * x)

                e.Graphics.FillRectangle(Brushes.Brown, point.X - 1 * x, point.Y - 1 * x, width + 2 * x, height + 2 * x)

                ' The image covers the innermost Brown fill, leaving the five one-pixel rings
                ' around it.
                e.Graphics.DrawImage(img, point.X, point.Y, width, height)
                e.Graphics.Transform = matrix2
            Next
        End If
    End Sub

#Region "Treeview"
    ''' <summary>
    ''' Each column's data property must match a column name returned by GetDataSQL, such as rkv_id,
    ''' klappeMitName or pcname, or the cell stays empty.
    ''' </summary>
    Private Sub LoadStrukturAP()

        Try

            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colRKVID", "RKVID", "rkv_id", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colTuersnr", "TUERSNR", "tuersnr", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, True)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colNutzung", "Nutzung", "nutzung", 10, 150, DataGridViewAutoSizeColumnsMode.None, True, True)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colKlappe", "Klappe", "klappe", 10, 150, DataGridViewAutoSizeColumnsMode.None, False, False)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colKlappeMitName", "Klappe", "klappeMitName", 10, 150, DataGridViewAutoSizeColumnsMode.None, False, True)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colAnmerkung", "Name manuell", "Anmerkung", 250, 180, DataGridViewAutoSizeColumnsMode.None, False, True)
            Call FMCommon.AddTextboxColumnToDG(dgArbeitsplatz, "colPCName", "PC-Name", "pcname", 250, 180, DataGridViewAutoSizeColumnsMode.None, False, True)

            ' Link column bound to the constant Auswahl column of the query;
            ' dgArbeitsplatz_CellClick opens the assignment dialog from it.
            Dim btnauswahl As New ISH_LinkColumn()

            btnauswahl.Name = "colAuswahl"
            btnauswahl.DataPropertyName = "auswahl"
            btnauswahl.Width = 80
            btnauswahl.HeaderText = ""

            dgArbeitsplatz.Columns.Add(btnauswahl)


        Catch ex As Exception
            LogHandler.LogError(GetType(APZuwMain), "Fehler beim Laden der Struktur", ex)
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Builds a quoted, comma-separated list from m_List: ids A and B'1 give 'A','B''1' after the
    ''' trailing comma is trimmed.
    ''' </summary>
    Private Sub LoadData()
        Try
            Dim item As String = ""
            For Each i As String In m_List
                item += "'" + Replace(i, "'", "''") + "',"
            Next
            item = item.TrimEnd(",")
            ' With an empty m_List no query runs and the grid keeps its previous rows.
            If Not item = String.Empty Then
                Dim sql As String = GetDataSQL(item)
                Dim dt_Daten As DataTable = m_datasource.RunQuery(sql, New System.Data.Common.DbParameter() _
                                                                          {
                                                                  m_datasource.GetNewParameter("rkvid", item)
                                                                          })


                Dim dv As DataView = New DataView(dt_Daten)
                ' Rows whose perstype is null or not 10 are left out of the grid, but PublishInfo
                ' still gets every row.
                dv.RowFilter = "perstype = 10"
                m_dtAP = dv.ToTable()
                Call DataGridViewServiceProvider.Fill(dgArbeitsplatz, m_dtAP)
                ' All rows become Unchanged after binding, so only later user edits are Modified
                ' and saved by cmdSaveDT_Click.
                m_dtAP.AcceptChanges()
                Me.PublishInfo(dt_Daten)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler beim Laden der Personendaten!" + vbNewLine + ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Joins each point to its room with the same ZU_RAUM_ID extraction as the selection query,
    ''' then to the assignment of the version whose rkv_id is the point id's first 10 characters
    ''' (T-SQL substring from 0 with length 11 gives 10, for example ABCDEFGHIJK gives ABCDEFGHIJ),
    ''' then to employees by Klappe and persons by pnr. Because these are left joins, one point can
    ''' yield several rows.
    ''' </summary>
    Private Shared Function GetDataSQL(ByVal rkvids As String) As String
        Return String.Format(" select pt1.rkv_id,qrr_raum.RKV_ID,NUTZUNG,TUERSNR,RAUMBUCHNUMMER,zuw.klappe,IsNull(zuw.klappe,'') + ' - ' + IsNull(erw.vorname,'') + ' ' + IsNull(erw.nachname,'') as klappeMitName,zuw.pcname,zuw.anmerkung, zuw.autoid as zuwautoid,'Auswahl' as Auswahl, fms.perstype 
		  from T_ITEMS_POINT pt1
		  left join QRR_RAUM on QRR_RAUM.RKV_ID =  CASE charindex('ZU_RAUM_ID:',pt1.ATTRIBUTES,0)
			WHEN 0 THEN ''	ELSE
			SUBSTRING(pt1.ATTRIBUTES, charindex('ZU_RAUM_ID:',pt1.ATTRIBUTES,0)  + 11 ,
			charindex('\n',pt1.ATTRIBUTES, charindex('ZU_RAUM_ID:',pt1.ATTRIBUTES,0)  + 11) -
			(charindex('ZU_RAUM_ID:',pt1.ATTRIBUTES,0)  + 11))
			END
			 left join T_FM_BELEG_APKLAPPEN_ZUWEISUNG zuw on zuw.RKV_ID = pt1.rkv_id  and zuw.version_id= (select id from T_FM_VERSION where rkv_id =substring(pt1.RKV_ID,0,11) and ber_id=2)
		  left join T_telvz_vwMitarbeiterErw erw on erw.Klappe = zuw.Klappe and zuw.Klappe is not null and len(erw.Klappe) >0
		 left join t_fms_person fms on fms.pnr =erw.id
		 where pt1.gewerk_id = 196 and end_date is null
		and pt1.RKV_ID in ({0})
		order by qrr_raum.tuersnr,pt1.rkv_id,PersType desc ", rkvids)
    End Function
    ''' <summary>
    ''' Shows the first stored assignment row for the id, or empty boxes when there is none; errors
    ''' are only logged.
    ''' </summary>
    Private Sub LoadKlappeByRKVId(ByVal rkvid As String)
        Try
            Dim sql As String = "select * from t_fm_beleg_apklappen_zuweisung where rkv_id='" + Replace(rkvid, "'", "''") + "'"
            Dim dt_Daten As DataTable = m_datasource.RunQuery(sql)

            If dt_Daten.Rows.Count > 0 Then
                tbKlappe.Text = dt_Daten.Rows(0)("klappe").ToString
                tbPCName.Text = dt_Daten.Rows(0)("pcname").ToString
            Else
                tbKlappe.Text = ""
                tbPCName.Text = ""
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(APZuwMain), "Fehler beim Laden der Klappe", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Counts positions equal to the one-character Match: "a-b-c" with "-" gives 2; an empty string
    ''' returns the default 0, and a longer Match never matches.
    ''' </summary>
    Private Function CharCount(ByVal Str As String, ByVal Match As String) As Integer
        Dim C As Integer

        If Not Str = String.Empty Then
            Dim Nr As Integer

            For C = 0 To Str.Length() - 1
                If Str.Substring(C, 1) = Match Then Nr = Nr + 1
            Next C

            CharCount = Nr
        End If
    End Function

#Region "MAC"
    ''' <summary>
    ''' Only the link column reacts, and header clicks (index -1) are ignored; the grid is reloaded
    ''' after the modal dialog closes, whatever its result.
    ''' </summary>
    Private Sub dgArbeitsplatz_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgArbeitsplatz.CellClick
        Try
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                If dgArbeitsplatz.Columns(e.ColumnIndex).Name = "colAuswahl" Then
                    Dim frm As New FKlappenZuweisung(m_datasource, m_uid, dgArbeitsplatz.Rows(e.RowIndex).Cells("colrkvid").Value)

                    frm.StartPosition = FormStartPosition.CenterParent

                    frm.ShowDialog()

                    LoadData()

                End If

            End If

        Catch ex As Exception

        End Try
    End Sub
    Private Sub dgArbeitsplatz_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgArbeitsplatz.CellValueChanged
        ' Any cell edit or key press in the grid enables the grid save button.
        cmdSaveDT.Enabled = True
    End Sub
    Private Sub dgArbeitsplatz_KeyDown(sender As Object, e As KeyEventArgs) Handles dgArbeitsplatz.KeyDown
        cmdSaveDT.Enabled = True
    End Sub
    ''' <summary>
    ''' A right-click on the header row (RowIndex -1) raises an exception that the empty Catch
    ''' discards, leaving m_RkvIDAP unchanged.
    ''' </summary>
    Private Sub dgArbeitsplatz_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgArbeitsplatz.CellMouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                m_RkvIDAP = dgArbeitsplatz.Rows(e.RowIndex).Cells("colRKVID").Value
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Fires for both text boxes, including programmatic changes from LoadKlappeByRKVId.
    ''' </summary>
    Private Sub tbKlappe_TextChanged(sender As Object, e As EventArgs) Handles tbKlappe.TextChanged, tbPCName.TextChanged
        cmdSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Saves the id from lbRKVID.Tag with an empty Anmerkung; when Speichern fails it has already
    ''' shown the error, and the empty Catch skips the success message and reload.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            Speichern(lbRKVID.Tag, tbKlappe.Text, tbPCName.Text, "")
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            LoadData()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Exceptions are shown and rethrown, so callers skip their success message and reload.
    ''' </summary>
    Private Sub Speichern(ByVal RKVID As String, ByVal Klappe As String, ByVal PcName As String, ByVal Anmerkung As String)
        Try
            ' The current user's ID is passed along with every assignment written.
            DBLayer.InsertUpdateAPZuweisung(m_datasource, RKVID, Klappe, m_uid, PcName, Anmerkung)
            cmdSave.Enabled = False
        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler beim Speichern", ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Saves only rows marked Modified. If one save fails the loop stops: rows before it stay
    ''' saved, later rows are not saved, and the button stays enabled without a reload. With three
    ''' modified rows and a failure on the second, only the first is written.
    ''' </summary>
    Private Sub cmdSaveDT_Click(sender As Object, e As EventArgs) Handles cmdSaveDT.Click
        Try
            For Each dr As DataRow In m_dtAP.Rows
                Select Case dr.RowState
                    Case DataRowState.Modified
                        Speichern(dr("rkv_id").ToString, dr("klappe").ToString, dr("Pcname").ToString, dr("anmerkung").ToString)

                End Select

            Next
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)
            cmdSaveDT.Enabled = False
            LoadData()
        Catch ex As Exception
        End Try

    End Sub

#End Region
    Public Overrides Sub GraphDocChanged(ByVal GraphDoc As ISHGDocument)
        'No code to handle the graphDoc change
    End Sub

    Public Overrides Sub InitializeContainerForm()
    End Sub

    ''' <summary>
    ''' Has no body, so it returns False.
    ''' </summary>
    Public Overrides Function InitializePlugIn(ByVal GraphDoc As ISHGDocument, ByVal CurrXMLDoc As XMLDoc) As Boolean
    End Function
    Public Overrides Function ShutDownPlugIn() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Replaces m_List with the RKVId of every GewerkID 196 object in the current graph document,
    ''' duplicates included; a missing document shows an error.
    ''' </summary>
    Private Sub SetAlleTuerenInList()
        Try
            m_List.Clear()
            For Each pt As ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If pt.GewerkID = 196 Then
                    m_List.Add(pt.RKVId)
                End If
            Next

        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler " + vbNewLine + ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Order matters: caches are cleared, the draw delegate is registered on the new document,
    ''' reports are updated, ids are collected, the planning policy is read, and only then is the
    ''' grid loaded.
    ''' </summary>
    Public Overrides Sub XMLDocChanged(ByVal CurrXMLDoc As XMLDoc)
        Try
            'Aufraeumen
            m_SelectCache.Clear()
            m_ImageCache.Clear()

            'Delegates registrieren
            RegisterExternalDelegate()
            UpdateReportWindows()
            SetAlleTuerenInList()
            ' Rechte
            Dim RKVID As String() = BLL.Common.ObjectKeyProvider.GetLiegIds_FromROOMs_Arr
            Dim objs As String() = BLL.Common.ObjectKeyProvider.GetObjIds_FromROOMs_Arr
            If Not RKVID Is Nothing AndAlso RKVID.Length > 0 Then
                m_drawingliegid = RKVID(0)
            End If

            'ACL aendern, wenn man zu der Zeichnung
            m_rkvID = m_drawingliegid
            If m_rkvID <> String.Empty Then
                m_SecPolicyPlan = LROOESecurityProvider.GetInheritedSecPolicyProjectDependend(ProvNamePlanung, m_rkvID)
            End If
            ' For a drawing without GewerkID 196 objects the grid is not reloaded and keeps its
            ' previous rows.
            If m_List.Count > 0 Then
                LoadData()
            End If
        Catch ex As Exception
            MsgBox("Fehler beim XMLDocChanged " + ex.Message)
        End Try
    End Sub

#Region "Reports"
    ''' <summary>
    ''' Open report windows keyed by their ID; the report handlers below work on this collection.
    ''' </summary>
    Dim m_ReportWindows As New Dictionary(Of Guid, BLL.LROOE.FReports)
#End Region
    ''' <summary>
    ''' Answers to the Click event of the reports control in the toolbar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Reports_Click(sender As Object, e As EventArgs)
        ' Each click opens a new window; UpdateReportWindows runs before Show so the window starts
        ' with the current selection and floors.
        Dim frm As New BLL.LROOE.FReports(ProvidedName)
        m_ReportWindows.Add(frm.ID, frm)
        AddHandler frm.FormClosing, AddressOf ReportFormClosing
        AddHandler frm.ArrangeRequested, AddressOf ArrangeReportWindows
        AddHandler frm.MinimizeRequested, AddressOf MinimizeWindows
        AddHandler frm.RestoreRequested, AddressOf RestoreWindows
        UpdateReportWindows()
        frm.Show()
    End Sub


    ''' <summary>
    ''' answers to the closing event of each report window
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ReportFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim frm As BLL.LROOE.FReports = DirectCast(sender, BLL.LROOE.FReports)
            Dim id As Guid = frm.ID
            ' CloseAllReportWindows tags windows IGNORE before closing them, so this handler does
            ' not remove entries while that loop enumerates the dictionary.
            If m_ReportWindows.ContainsKey(id) AndAlso frm.Tag <> "IGNORE" Then
                m_ReportWindows.Remove(id)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Closes all opened report windows
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseAllReportWindows()
        Try
            For Each frm As BLL.LROOE.FReports In m_ReportWindows.Values
                frm.Tag = "IGNORE"
                frm.Close()
                frm.Dispose()
            Next
            ' The dictionary is emptied only after the loop, because removing entries during the
            ' For Each would break the enumeration.
            m_ReportWindows.Clear()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' updates all opened reports by setting the references to the current graphic document
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateReportWindows()
        ' Floor ids come from the SQL-IN string split at commas, and selected ids are those of the
        ' current selection for NETTOFLAECHE.
        Dim tmpFloors As String() = BLL.Common.ObjectKeyProvider.GetFloorIds_FromROOMs_SQLIn.Split(","c)
        Dim ids As String = BLL.Common.ObjectKeyProvider.GetRKVIds_FromCurrentSel_SQLIn("NETTOFLAECHE")
        For Each frm As BLL.LROOE.FReports In m_ReportWindows.Values
            frm.SelectedObjects = ids
            frm.ObjectList = tmpFloors
        Next
    End Sub
    ''' <summary>
    ''' Arranges all opened windows in the current screen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ArrangeReportWindows(sender As Object, e As EventArgs)
        ' Tiles all report windows side by side across the sender's screen: a 1920-pixel working
        ' area with three windows gives 640-pixel windows at x 0, 640 and 1280, each at full
        ' height.
        Dim reportScreen As Screen = Screen.FromHandle(DirectCast(sender, BLL.LROOE.FReports).Handle)
        Dim wid As Integer = CInt(reportScreen.WorkingArea.Width / m_ReportWindows.Count)

        Dim i As Integer = 0
        For Each frm As Form In m_ReportWindows.Values
            frm.WindowState = FormWindowState.Normal
            frm.Location = New Drawing.Point(wid * i, 0)
            frm.Size = New Drawing.Size(wid, reportScreen.WorkingArea.Height)
            i += 1
        Next
    End Sub
    ''' <summary>
    ''' Minimizes all report windows
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MinimizeWindows(sender As Object, e As EventArgs)
        ' Minimizes every tracked report window together.
        For Each frm As Form In m_ReportWindows.Values
            frm.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' restores all report windows
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RestoreWindows(sender As Object, e As EventArgs)
        ' Returns every tracked report window to its normal state.
        For Each frm As Form In m_ReportWindows.Values
            frm.WindowState = FormWindowState.Normal
        Next
    End Sub
#Region "HelpPart"
    Private Sub cmdHelp_Click(sender As Object, e As EventArgs)
    End Sub
#End Region
    ''' <summary>
    ''' Zooms with factor 10 to the first graph object whose RKVId matches the right-clicked row,
    ''' then selects it.
    ''' </summary>
    Private Sub ArbeitsplatzAnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ArbeitsplatzAnzeigenToolStripMenuItem.Click
        Try
            For Each eintrag As ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If Not eintrag Is Nothing AndAlso eintrag.RKVId = m_RkvIDAP Then
                    PlugInManager.ZoomOnElement(eintrag, 10)
                    eintrag.SelectMe(False)
                    Exit For
                End If
            Next

        Catch ex As Exception
            MsgBox("Fehler beim Zoom Raum" + ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Public Function GetDWFPath(ByVal Path As String) As String
        ' Removes each listed extension wherever it occurs and appends .dwf: plan.rkvv.gzip gives
        ' plan.dwf, and C:\x.xmlfiles\p.rkvv gives C:\xfiles\p.dwf.
        Return Path.Replace(".rkvv", "").Replace(".gzip", "").Replace(".xml", "").Replace(".rzip", "").Replace(".dwf", "") + ".dwf"
    End Function

    'Publish Information
    Public Sub PublishInfo(ByVal dt_Daten As DataTable)
        ' For every row of the unfiltered query it publishes six properties to the data collector
        ' under the row's rkv_id; each visible value falls back to placeholder text, while its
        ' OhnePlatzhalter twin keeps the raw value. Afterwards the coloring and labeling plug-ins
        ' are notified, an empty table publishes nothing, and exceptions are discarded.
        Try

            Dim Eigenschaften As Dictionary(Of String, PropertyValue)
            Dim PropVal As PropertyValue

            If dt_Daten.Rows.Count > 0 Then

                Dim nophone As String = "Kein Telefon"
                Dim nopc As String = "Kein PC"
                Dim nouser As String = "Kein Mitarbeiter"
                'Eigenschaften speichern
                For Each dr_Anzeige As DataRow In dt_Daten.Rows

                    Eigenschaften = New Dictionary(Of String, PropertyValue) ' Gesamtstruktur
                    ' Rows without a Klappe get placeholder values and empty twins without running
                    ' the employee query.
                    If Not dr_Anzeige("klappe").ToString = String.Empty Then
                        'Mitarbeiter

                        Dim sql As String = "select Vorname + ' ' + Nachname as ident,pers.ausdat from T_telvz_vwMitarbeiterErw " + vbNewLine
                        sql += "left join T_FMS_Person pers on pers.PNR = T_telvz_vwMitarbeiterErw.Id" + vbNewLine
                        ' Spaces are removed on both sides, so Klappe 12 34 matches 1234; only
                        ' employees whose ausdat is null are returned.
                        sql += " where replace(Klappe,' ','')= '" + Replace(dr_Anzeige("klappe").ToString.Replace(" ", ""), "'", "''") + "' and ausdat is null"


                        Dim dt As DataTable = m_datasource.RunQuery(sql)
                        'Eigenschaft - Klappe anfügen
                        PropVal = New PropertyValue("Klappe", dr_Anzeige("Klappe").ToString.IfEmpty(nophone), "Klappe", "Arbeitsplatz", "Klappe", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - Klappe anfügen
                        PropVal = New PropertyValue("KlappeOhnePlatzhalter", dr_Anzeige("Klappe").ToString, "Klappe (ohne Platzhalter)", "Arbeitsplatz", "Klappe", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - pcname anfügen
                        PropVal = New PropertyValue("pcname", dr_Anzeige("pcname").ToString.IfEmpty(nopc), "PC-Name ", "Arbeitsplatz", "PC-Name", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - pcname anfügen
                        PropVal = New PropertyValue("pcnameOhnePlatzhalter", dr_Anzeige("pcname").ToString, "PC-Name (ohne Platzhalter)", "Arbeitsplatz", "PC-Name", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        Dim MitarbeiterName As String = ""
                        If dt.Rows.Count > 0 Then

                            ' A name is set only for persons whose perstype equals 10, the same
                            ' value the grid filter uses; an employee without person record has none.
                            If Not IsDBNull(dr_Anzeige("perstype")) AndAlso dr_Anzeige("perstype") = 10 Then
                                If Not IsDBNull(dt.Rows(0)("ausdat")) Or dt.Rows(0)("ausdat").ToString.Length > 0 Then
                                    MitarbeiterName = dt.Rows(0)("ident").ToString + " (Austritt" & dt.Rows(0)("ausdat") & ")"
                                Else
                                    If dr_Anzeige("perstype") = 10 Then
                                        MitarbeiterName = dt.Rows(0)("ident").ToString
                                    End If
                                End If
                            End If
                        End If

                        'Eigenschaft - Mitarbeiter anfügen
                        PropVal = New PropertyValue("Mitarbeiter", MitarbeiterName.IfEmpty(nouser), "Mitarbeiter", "Arbeitsplatz", "Mitarbeiter", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - Mitarbeiter anfügen
                        PropVal = New PropertyValue("MitarbeiterOhnePlatzhalter", MitarbeiterName, "Mitarbeiter (ohne Platzhalter)", "Arbeitsplatz", "Mitarbeiter", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                    Else
                        'Eigenschaft - Klappe anfügen
                        PropVal = New PropertyValue("Klappe", nophone, "Klappe", "Arbeitsplatz", "Klappe", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)
                        'Eigenschaft - Klappe anfügen
                        PropVal = New PropertyValue("KlappeOhnePlatzhalter", "", "Klappe (ohne Platzhalter)", "Arbeitsplatz", "Klappe", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - pcname anfügen
                        PropVal = New PropertyValue("pcname", nopc, "PC-Name", "Arbeitsplatz", "PC-Name", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)
                        'Eigenschaft - pcname anfügen
                        PropVal = New PropertyValue("pcnameOhnePlatzhalter", "", "PC-Name (ohne Platzhalter)", "Arbeitsplatz", "PC-Name", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)

                        'Eigenschaft - Mitarbeiter anfügen
                        PropVal = New PropertyValue("Mitarbeiter", nouser, "Mitarbeiter", "Arbeitsplatz", "Mitarbeiter", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)
                        'Eigenschaft - Mitarbeiter anfügen
                        PropVal = New PropertyValue("MitarbeiterOhnePlatzhalter", "", "Mitarbeiter (ohne Platzhalter)", "Arbeitsplatz", "Mitarbeiter", GetType(String).FullName)
                        Eigenschaften.Add(PropVal.Name, PropVal)
                    End If

                    ' Properties are published under the row's rkv_id.
                    m_pluginmanager.PublishInformation("ISHPlugIn.LROOEDataCollector", "APZuwMain ", dr_Anzeige("rkv_id"), Eigenschaften)


                Next


                'Eigenschaftenfärbung aktualisieren             
                m_pluginmanager.PublishInformation("Eigenschaftenfärbung", "APZuwMain ", Nothing, Nothing)
                'Beschriftungen aktualisieren
                m_pluginmanager.PublishInformation("Beschriften", "APZuwMain ", Nothing, Nothing)
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists every GewerkID 196 element of the drawing, replacing a single selected workplace.
    ''' </summary>
    Private Sub cmdLoadAlle_Click(sender As Object, e As EventArgs) Handles cmdLoadAlle.Click
        Try
            SetAlleTuerenInList()
            LoadData()
        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler " + ex.Message, ex)
        End Try
    End Sub


    Private Sub cmdVerwaltung_MouseClick(sender As Object, e As MouseEventArgs) Handles cmdVerwaltung.MouseClick
        Try
            ' Opens the context menu at the click position relative to the button.
            cmsVerwaltung.Show(cmdVerwaltung, e.X, e.Y)
        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler " + ex.Message, ex)

        End Try
    End Sub

    Private Sub cmnuAP_MenuItem_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAP.Click
        Try
            ' The dialog gets the current data source and is disposed once it closes.
            Dim frmAPNV As New FAPNichtVorhanden(m_datasource)
            frmAPNV.Icon = System.Drawing.Icon.FromHandle(My.Resources.PlugInIcon.GetHicon)
            frmAPNV.ShowDialog()
            frmAPNV.Dispose()

        Catch ex As Exception
            LogHandler.ShowError(GetType(APZuwMain), "Fehler beim Öffnen " + ex.Message, ex)

        End Try
    End Sub


End Class
