Imports System.Reflection
Imports Host
Imports ISH.XMLStructure
Imports ISHPlugIn
Imports LROOESecure

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts the host with the plug-in on the test drawing, on freshly loaded test data, and closes all and
''' removes its data at its end.
''' </summary>
Public MustInherit Class PlugInTest
    Implements IDisposable

    Protected ReadOnly Host As HostForm
    Protected Plug As APZuwMain
    Protected Shared ReadOnly Db As New ISHDataSource("test", ISHDataSource.ConnectionSetting)

    Protected Sub New()
        Db.ExcecuteNonQuery(IO.File.ReadAllText(Path("testdata.sql")))
        KlappeSearchProvider.Instance = Nothing
        Host = New HostForm(Path("test.rkvv"), GetType(APZuwMain).Assembly.Location)
        Host.Show()
        Plug = DirectCast(Host.PlugIn, APZuwMain)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LROOESecurityProvider.DeniedRead.Clear()
        Db.ExcecuteNonQuery(String.Join(vbLf, IO.File.ReadLines(Path("testdata.sql")).Where(Function(l) l.StartsWith("delete"))))
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub

    Protected Shared Function Path(file As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file)
    End Function

    ''' <summary>A control of the plug-in (or of a dialog) by its name.</summary>
    Protected Shared Function Find(Of T As Control)(parent As Control, name As String) As T
        Return DirectCast(parent.Controls.Find(name, True).Single(), T)
    End Function

    Protected ReadOnly Property Grid As DataGridView
        Get
            Return Find(Of DataGridView)(Plug, "dgArbeitsplatz")
        End Get
    End Property

    Protected Function GridIds() As String()
        Return Grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("colRKVID").Value)).ToArray()
    End Function

    ''' <summary>Selects these objects in the host's drawing view, as a user clicks them.</summary>
    Protected Sub SelectInView(ParamArray rkvIds As String())
        Host.DrawingView.ClearSelected()
        For i = 0 To Host.DrawingView.Items.Count - 1
            Dim item = Host.DrawingView.Items(i).ToString()
            If rkvIds.Any(Function(id) item.StartsWith(id & " ")) Then Host.DrawingView.SetSelected(i, True)
        Next
    End Sub

    Protected Shared Function Query(sql As String) As DataTable
        Return Db.RunQuery(sql)
    End Function

    ''' <summary>Raises a grid's cell event (a click by default) as a user's click does.</summary>
    Protected Shared Sub ClickCell(g As DataGridView, column As String, row As Integer, Optional handler As String = "OnCellClick")
        Invoke(g, handler, New DataGridViewCellEventArgs(g.Columns(column).Index, row))
    End Sub

    Protected Shared Sub RightClickCell(g As DataGridView, column As String, row As Integer)
        Invoke(g, "OnCellMouseDown", New DataGridViewCellMouseEventArgs(g.Columns(column).Index, row, 1, 1, New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)))
    End Sub

    Protected Shared Function Field(Of T)(target As Object, name As String) As T
        Return DirectCast(target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    Private Shared Sub Invoke(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Runs action; each modal form that opens meanwhile goes to the next handler (else it is closed). Returns the
    ''' texts of the message boxes shown. A busy timer does not tick under Mono, so each handler gets a new one that
    ''' watches for the dialogs it opens.
    ''' </summary>
    Protected Shared Function WithDialogs(action As Action, ParamArray handlers As Action(Of Form)()) As List(Of String)
        Dim texts As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(handlers)
        Dim handled As New HashSet(Of Form)
        Dim timers As New List(Of Timer)
        Dim watch As Action = Nothing
        watch = Sub()
                    Dim timer As New Timer With {.Interval = 100}
                    timers.Add(timer)
                    AddHandler timer.Tick, Sub()
                                               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso Not handled.Contains(x)).ToList()
                                                   handled.Add(f)
                                                   Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                   If text IsNot Nothing Then texts.Add(CStr(text.GetValue(f)))
                                                   watch()
                                                   If pending.Count > 0 Then pending.Dequeue()(f) Else f.Close()
                                               Next
                                           End Sub
                    timer.Start()
                End Sub
        watch()
        Try
            action()
        Finally
            timers.ForEach(Sub(t) t.Dispose())
        End Try
        Return texts
    End Function

    ''' <summary>Presses the dialog's button with this text.</summary>
    Protected Shared Function Press(text As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function
End Class
