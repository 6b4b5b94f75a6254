' Stand-in for the host program's business layer: grid columns, help, string extensions, the ids of the open
' drawing and its selection, and the report window.
Imports System.Runtime.CompilerServices
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.XMLStructure

Namespace ISH.BLL
    Public Class FMCommon
        Public Shared Sub AddTextboxColumnToDG(grid As DataGridView, name As String, header As String, dataProperty As String,
                                               maxInputLength As Integer, width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode,
                                               isReadOnly As Boolean, visible As Boolean, Optional format As String = "",
                                               Optional alignment As DataGridViewContentAlignment = DataGridViewContentAlignment.MiddleLeft,
                                               Optional style As DataGridViewCellStyle = Nothing)
            Dim col As New DataGridViewTextBoxColumn With {.MaxInputLength = maxInputLength}
            AddColumn(grid, col, name, header, dataProperty, width, autoSizeMode, isReadOnly, visible)
            If style IsNot Nothing Then col.DefaultCellStyle = style
            col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
        End Sub

        Public Shared Sub AddCheckboxColumnToDG(grid As DataGridView, name As String, header As String, dataProperty As String,
                                                width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode,
                                                isReadOnly As Boolean, visible As Boolean, threeState As Boolean)
            AddColumn(grid, New DataGridViewCheckBoxColumn With {.ThreeState = threeState}, name, header, dataProperty, width, autoSizeMode, isReadOnly, visible)
        End Sub

        Private Shared Sub AddColumn(grid As DataGridView, col As DataGridViewColumn, name As String, header As String, dataProperty As String,
                                     width As Integer, autoSizeMode As DataGridViewAutoSizeColumnsMode, isReadOnly As Boolean, visible As Boolean)
            col.Name = name
            col.HeaderText = header
            col.DataPropertyName = dataProperty
            col.Width = width
            col.AutoSizeMode = CType(autoSizeMode, DataGridViewAutoSizeColumnMode)
            col.ReadOnly = isReadOnly
            col.Visible = visible
            grid.Columns.Add(col)
        End Sub
    End Class

    Public Class ISHHelpProvider
        Inherits HelpProvider

        Public Sub InitializeHelpNamespaceFromType(t As Type)
            HelpNamespace = t.FullName
        End Sub
    End Class
End Namespace

Namespace ISH.BLL.Extensions
    Public Module StringExtensions
        ''' <summary>The alternative where the string is empty.</summary>
        <Extension>
        Public Function IfEmpty(value As String, alternative As String) As String
            Return If(String.IsNullOrEmpty(value), alternative, value)
        End Function
    End Module
End Namespace

Namespace ISH.BLL.Common
    ''' <summary>Ids of the open drawing's objects; an RKV id is LLLLLL-OOO-GGG-RRR-III (property, object, floor, room, item).</summary>
    Public Class ObjectKeyProvider
        Private Shared Function Keys(objects As IEnumerable(Of ISHGBase), length As Integer) As String()
            Return objects.Where(Function(o) o.RKVId.Length >= length).Select(Function(o) o.RKVId.Substring(0, length)).Distinct().ToArray()
        End Function

        Private Shared Function AllObjects() As IEnumerable(Of ISHGBase)
            Dim doc = XMLDoc.CurrentXMLDoc.GraphDoc
            Return If(doc Is Nothing, New List(Of ISHGBase), doc.GraphObjects)
        End Function

        Private Shared Function SQLIn(ids As String()) As String
            Return String.Join(",", ids.Select(Function(id) "'" & id.Replace("'", "''") & "'"))
        End Function

        Public Shared Function GetLiegIds_FromROOMs_Arr() As String()
            Return Keys(AllObjects(), 6)
        End Function

        Public Shared Function GetObjIds_FromROOMs_Arr() As String()
            Return Keys(AllObjects(), 10)
        End Function

        Public Shared Function GetFloorIds_FromROOMs_SQLIn() As String
            Return SQLIn(Keys(AllObjects(), 14))
        End Function

        ''' <summary>The drawing stand-in has no layers: every selected object counts.</summary>
        Public Shared Function GetRKVIds_FromCurrentSel_SQLIn(layer As String) As String
            Dim doc = XMLDoc.CurrentXMLDoc.GraphDoc
            If doc Is Nothing Then Return ""
            Return SQLIn(doc.Selection.Cast(Of ISHGBase)().Select(Function(o) o.RKVId).ToArray())
        End Function
    End Class
End Namespace

Namespace ISH.BLL.LROOE
    ''' <summary>The host's report window: shows the objects and floors it is given.</summary>
    Public Class FReports
        Inherits Form
        Public Property ID As Guid = Guid.NewGuid()
        Public Event ArrangeRequested As EventHandler
        Public Event MinimizeRequested As EventHandler
        Public Event RestoreRequested As EventHandler

        Private ReadOnly m_Info As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .Name = "txtInfo"}
        Private m_SelectedObjects As String = ""
        Private m_ObjectList As String() = {}

        Public Sub New(providedName As String)
            Text = "Berichte " & providedName
            Size = New Size(480, 320)
            Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 30}
            bar.Controls.Add(NewButton("cmdArrange", "Anordnen", Sub() RaiseEvent ArrangeRequested(Me, EventArgs.Empty)))
            bar.Controls.Add(NewButton("cmdMinimize", "Alle minimieren", Sub() RaiseEvent MinimizeRequested(Me, EventArgs.Empty)))
            bar.Controls.Add(NewButton("cmdRestore", "Alle wiederherstellen", Sub() RaiseEvent RestoreRequested(Me, EventArgs.Empty)))
            Controls.Add(m_Info)
            Controls.Add(bar)
        End Sub

        Private Shared Function NewButton(name As String, text As String, onClick As Action) As Button
            Dim cmd As New Button With {.Name = name, .Text = text, .AutoSize = True}
            AddHandler cmd.Click, Sub() onClick()
            Return cmd
        End Function

        Public Property SelectedObjects As String
            Get
                Return m_SelectedObjects
            End Get
            Set(value As String)
                m_SelectedObjects = value
                ShowInfo()
            End Set
        End Property

        Public Property ObjectList As String()
            Get
                Return m_ObjectList
            End Get
            Set(value As String())
                m_ObjectList = value
                ShowInfo()
            End Set
        End Property

        Private Sub ShowInfo()
            m_Info.Text = "Auswahl: " & m_SelectedObjects & vbCrLf & "Geschosse: " & String.Join(",", m_ObjectList)
        End Sub
    End Class
End Namespace
