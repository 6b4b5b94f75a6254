' Stand-in for the host program's drawing engine: the drawing's objects, their selection, the transform from
' drawing units to the view and the external draw delegates. It renders nothing.
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports ISH.ISHCollections

Namespace ISH.ISHCollections
    ''' <summary>The host's selection: a list of graph objects.</summary>
    Public Class ISHHashArrayList
        Inherits ArrayList
    End Class
End Namespace

Namespace ISH.ISH2DEngine.ISHGraphObjects
    Public Class ISHGBase
        Public ReadOnly Property Document As ISH2DEngine.ISHDocuments.ISHGDocument
        Public ReadOnly Property RKVId As String
        Public ReadOnly Property GewerkID As Integer
        Public ReadOnly Property X As Single
        Public ReadOnly Property Y As Single

        Public Sub New(document As ISH2DEngine.ISHDocuments.ISHGDocument, rkvId As String, gewerkId As Integer, x As Single, y As Single)
            Me.Document = document
            Me.RKVId = rkvId
            Me.GewerkID = gewerkId
            Me.X = x
            Me.Y = y
        End Sub

        Public Sub SelectMe(addToSelection As Boolean)
            Document.SelectObjects({Me}, addToSelection)
        End Sub
    End Class
End Namespace

Namespace ISH.ISH2DEngine.ISHDocuments
    Public Class ExternalDrawObjectsEventArgs
        Inherits EventArgs
        Public ReadOnly Property Graphics As Graphics

        Public Sub New(graphics As Graphics)
            Me.Graphics = graphics
        End Sub
    End Class

    Public Class ISHGDocument
        Public Delegate Sub ExternalDrawObjects(sender As Object, e As ExternalDrawObjectsEventArgs)

        Public ReadOnly Property GraphObjects As New List(Of ISHGBase)
        Public ReadOnly Property Selection As New ISHHashArrayList
        ''' <summary>The external draw delegates by key, with their order.</summary>
        Public ReadOnly Property ExternalDrawDelegates As New Dictionary(Of String, KeyValuePair(Of Integer, ExternalDrawObjects))
        Public Property Rotation As Double
        ''' <summary>View pixels per drawing unit.</summary>
        Public Property Scale As Single = 10

        Public Event SelectionChanged As EventHandler

        Public Sub SetExternalDrawObjectsDelegate(key As String, del As ExternalDrawObjects, order As Integer)
            ExternalDrawDelegates(key) = New KeyValuePair(Of Integer, ExternalDrawObjects)(order, del)
        End Sub

        Public Function TransformPoint(obj As ISHGBase) As PointF
            Return New PointF(obj.X * Scale, obj.Y * Scale)
        End Function

        Public Function TransformDist2d(x As Double, y As Double) As Double
            Return Math.Sqrt(x * x + y * y) * Scale
        End Function

        ''' <summary>Replaces the selection (or adds to it) and raises SelectionChanged when it changed.</summary>
        Public Sub SelectObjects(objects As IEnumerable(Of ISHGBase), addToSelection As Boolean)
            Dim wanted = If(addToSelection, Selection.Cast(Of ISHGBase)().Union(objects), objects).ToList()
            If wanted.SequenceEqual(Selection.Cast(Of ISHGBase)()) Then Return
            Selection.Clear()
            Selection.AddRange(wanted)
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
