' Stand-in for the host program: sets the active project with the data source that the plug-in's setting names,
' opens a drawing, loads the plug-in found by its PlugInInfo attribute into its container form, and shows the
' drawing's objects with their published labels in a plain drawing view (a list), where they are selected.
Imports System.Configuration
Imports System.Reflection
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.PlugInLib
Imports ISH.XMLStructure

Public Class HostForm
    Inherits Form

    <STAThread>
    Public Shared Sub Main(args As String())
        Application.EnableVisualStyles()
        Application.Run(New HostForm(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "demo.rkvv"))))
    End Sub

    Public ReadOnly Property Manager As New PlugInManager
    Public ReadOnly Property DrawingView As New ListBox With {.Name = "lstDrawing", .Dock = DockStyle.Fill, .SelectionMode = SelectionMode.MultiExtended, .IntegralHeight = False}
    Public Property PlugIn As AbstractPlugInUC
    ''' <summary>The data source that the plug-in's setting names.</summary>
    Public ReadOnly Property DataSourceName As String
    Private ReadOnly m_PlugInType As Type
    Private m_Updating As Boolean

    ''' <summary>A drawing object in the view, with the labels published for it.</summary>
    Private Class ViewItem
        Public Element As ISHGBase
        Public Label As String

        Public Overrides Function ToString() As String
            Return String.Format("{0}   Gewerk {1}   {2}", Element.RKVId, Element.GewerkID, Label)
        End Function
    End Class

    Public Sub New(drawingPath As String, Optional plugInPath As String = Nothing)
        Dim asm = Assembly.LoadFrom(If(plugInPath, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ISHPlugIn.dll")))
        m_PlugInType = PlugInManager.FindPlugIn(asm)
        Dim settings = asm.GetTypes().First(Function(t) GetType(ApplicationSettingsBase).IsAssignableFrom(t))
        DataSourceName = CStr(DirectCast(settings.GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)("DataSource"))
        ReloadProject()
        Size = New Size(480, 520)
        Dim menu As New MenuStrip
        menu.Items.Add("Zeichnung öffnen...", Nothing, Sub() OpenDrawingDialog())
        menu.Items.Add("Suchen...", Nothing, Sub() ShowSearch())
        menu.Items.Add("Projekt neu laden", Nothing, Sub() ReloadProject())
        Controls.Add(DrawingView)
        Controls.Add(menu)
        AddHandler Manager.InformationPublished, Sub(key) If key = "Beschriften" Then ShowObjects()
        AddHandler Manager.ZoomRequested, Sub(el, zoom) DrawingView.TopIndex = IndexOf(el)
        AddHandler DrawingView.SelectedIndexChanged, AddressOf ViewSelectionChanged
        OpenDrawing(drawingPath)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        PlugIn = Manager.LoadPlugIn(m_PlugInType)
        PlugIn.ContainerForm.Location = New Point(Right, Top)
    End Sub

    ''' <summary>A new active project with the plug-in's data source.</summary>
    Public Sub ReloadProject()
        XMLProject.ActiveProject = New XMLProject("Demo", DataSourceName)
    End Sub

    Public Sub OpenDrawing(path As String)
        Manager.OpenDrawing(path)
        AddHandler XMLDoc.CurrentXMLDoc.GraphDoc.SelectionChanged, Sub() ShowSelection()
        Text = "Host - " & IO.Path.GetFileName(path)
        ShowObjects()
    End Sub

    Private Sub OpenDrawingDialog()
        Using dlg As New OpenFileDialog With {.Filter = "Zeichnungen (*.rkvv)|*.rkvv|Alle Dateien|*.*"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then OpenDrawing(dlg.FileName)
        End Using
    End Sub

    Private Sub ShowSearch()
        Dim frm As New SearchForm(Manager)
        frm.Show(Me)
    End Sub

    Private Function IndexOf(element As ISHGBase) As Integer
        Return XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.IndexOf(element)
    End Function

    ''' <summary>Lists the drawing's objects with their labels and its selection.</summary>
    Public Sub ShowObjects()
        DrawingView.BeginUpdate()
        DrawingView.Items.Clear()
        For Each el In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
            Dim labels = Manager.Published.Values.Where(Function(d) d.ContainsKey(el.RKVId)).SelectMany(Function(d) d(el.RKVId).Values).
                Where(Function(p) Not p.Name.EndsWith("OhnePlatzhalter")).Select(Function(p) CStr(p.Value))
            DrawingView.Items.Add(New ViewItem With {.Element = el, .Label = String.Join(" | ", labels)})
        Next
        DrawingView.EndUpdate()
        ShowSelection()
    End Sub

    ''' <summary>Marks the drawing's selection in the view; the list and its scroll position stay.</summary>
    Private Sub ShowSelection()
        Dim selection = XMLDoc.CurrentXMLDoc.GraphDoc.Selection
        m_Updating = True
        For i = 0 To DrawingView.Items.Count - 1
            DrawingView.SetSelected(i, selection.Contains(DirectCast(DrawingView.Items(i), ViewItem).Element))
        Next
        m_Updating = False
    End Sub

    Private Sub ViewSelectionChanged(sender As Object, e As EventArgs)
        If m_Updating Then Return
        XMLDoc.CurrentXMLDoc.GraphDoc.SelectObjects(DrawingView.SelectedItems.Cast(Of ViewItem)().Select(Function(i) i.Element).ToList(), False)
    End Sub
End Class
