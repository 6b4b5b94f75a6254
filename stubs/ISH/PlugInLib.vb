' Stand-in for the host program's plug-in library: the plug-in base class, its attributes, the published
' properties and the plug-in manager that joins a plug-in to its container form, the drawing and the search.
Imports System.Reflection
Imports ISH.ISH2DEngine.ISHDocuments
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.ISHCollections
Imports ISH.Search
Imports ISH.XMLStructure

Namespace ISH.PlugInLib

    <AttributeUsage(AttributeTargets.Class)>
    Public Class PlugInInfoAttribute
        Inherits Attribute
        Public ReadOnly Property ProvidedName As String
        Public ReadOnly Property MultiInstance As Boolean
        Public ReadOnly Property SecurityName As String

        Public Sub New(providedName As String, multiInstance As Boolean, securityName As String)
            Me.ProvidedName = providedName
            Me.MultiInstance = multiInstance
            Me.SecurityName = securityName
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class SecurityInfoAttribute
        Inherits Attribute
        Public ReadOnly Property Keys As String()

        Public Sub New(keys As String())
            Me.Keys = keys
        End Sub
    End Class

    Public MustInherit Class AbstractPlugInUC
        Inherits UserControl

        Public Property ContainerForm As Form
        Public Property ContainerFormMenu As MenuStrip
        Public Property PlugInManager As PlugInManager

        Public MustOverride Sub SelectedGraphElementsChanged(Elements As ISHHashArrayList)
        Public MustOverride Sub XMLDocChanged(CurrXMLDoc As XMLDoc)
        Public MustOverride Sub GraphDocChanged(GraphDoc As ISHGDocument)
        Public MustOverride Sub InitializeContainerForm()
        Public MustOverride Function InitializePlugIn(GraphDoc As ISHGDocument, CurrXMLDoc As XMLDoc) As Boolean
        Public MustOverride Function ShutDownPlugIn() As Boolean
    End Class

    Public Class PropertyValue
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property Category As String
        Public ReadOnly Property Description As String
        Public ReadOnly Property TypeName As String

        Public Sub New(name As String, value As Object, displayName As String, category As String, description As String, typeName As String)
            Me.Name = name
            Me.Value = value
            Me.DisplayName = displayName
            Me.Category = category
            Me.Description = description
            Me.TypeName = typeName
        End Sub
    End Class

    Public Class PlugInManager
        Public ReadOnly Property SearchProviders As New Dictionary(Of Guid, SearchProviderBase)
        Public ReadOnly Property PlugIns As New List(Of AbstractPlugInUC)
        ''' <summary>Published properties: per key, per object (the RKV id).</summary>
        Public ReadOnly Property Published As New Dictionary(Of String, Dictionary(Of Object, Dictionary(Of String, PropertyValue)))

        ''' <summary>Raised for a key that carries no object, such as "Beschriften": the drawing view relabels.</summary>
        Public Event InformationPublished(key As String)
        Public Event ZoomRequested(element As ISHGBase, zoom As Integer)

        ''' <summary>The class of the assembly that carries the PlugInInfo attribute.</summary>
        Public Shared Function FindPlugIn(asm As Assembly) As Type
            Return asm.GetTypes().First(Function(t) t.GetCustomAttributes(GetType(PlugInInfoAttribute), False).Length > 0)
        End Function

        ''' <summary>Creates the plug-in in its container form, joins it to the open drawing and shows it.</summary>
        Public Function LoadPlugIn(plugInType As Type) As AbstractPlugInUC
            Dim info = DirectCast(plugInType.GetCustomAttributes(GetType(PlugInInfoAttribute), False)(0), PlugInInfoAttribute)
            Dim frm As New Form With {.Text = info.ProvidedName}
            Dim menu As New MenuStrip
            Dim uc = DirectCast(Activator.CreateInstance(plugInType), AbstractPlugInUC)
            uc.ContainerForm = frm
            uc.ContainerFormMenu = menu
            uc.PlugInManager = Me
            uc.Dock = DockStyle.Fill
            frm.ClientSize = New Size(uc.Width, uc.Height + menu.Height)
            frm.Controls.Add(uc)
            frm.Controls.Add(menu)
            frm.MainMenuStrip = menu
            uc.InitializeContainerForm()
            uc.InitializePlugIn(XMLDoc.CurrentXMLDoc.GraphDoc, XMLDoc.CurrentXMLDoc)
            PlugIns.Add(uc)
            AddHandler frm.FormClosed, Sub()
                                           uc.ShutDownPlugIn()
                                           PlugIns.Remove(uc)
                                       End Sub
            frm.Show()
            Return uc
        End Function

        ''' <summary>Opens a drawing as the current document and tells every plug-in.</summary>
        Public Sub OpenDrawing(path As String)
            XMLDoc.CurrentXMLDoc = XMLDoc.Open(path)
            AddHandler XMLDoc.CurrentXMLDoc.GraphDoc.SelectionChanged, AddressOf GraphSelectionChanged
            For Each uc In PlugIns.ToArray()
                uc.XMLDocChanged(XMLDoc.CurrentXMLDoc)
                uc.GraphDocChanged(XMLDoc.CurrentXMLDoc.GraphDoc)
            Next
        End Sub

        Private Sub GraphSelectionChanged(sender As Object, e As EventArgs)
            For Each uc In PlugIns.ToArray()
                uc.SelectedGraphElementsChanged(DirectCast(sender, ISHGDocument).Selection)
            Next
        End Sub

        Public Sub ZoomOnElement(element As ISHGBase, zoom As Integer)
            RaiseEvent ZoomRequested(element, zoom)
            element.SelectMe(False)
        End Sub

        Public Sub PublishInformation(key As String, source As String, obj As Object, properties As Dictionary(Of String, PropertyValue))
            If obj Is Nothing Then
                RaiseEvent InformationPublished(key)
                Return
            End If
            If Not Published.ContainsKey(key) Then Published(key) = New Dictionary(Of Object, Dictionary(Of String, PropertyValue))
            Published(key)(obj) = properties
        End Sub
    End Class
End Namespace
