' Stand-in for the host program's search: the base of a search provider, its parameters and its result.
Namespace ISH.Search
    Public Interface ISearchParameter
        ReadOnly Property Name As String
        ReadOnly Property DisplayName As String
        Property Value As Object
    End Interface

    Public Class SearchParameter
        Implements ISearchParameter
        Public ReadOnly Property Name As String Implements ISearchParameter.Name
        Public ReadOnly Property DisplayName As String Implements ISearchParameter.DisplayName
        Public Property Value As Object Implements ISearchParameter.Value
        Public ReadOnly Property ParameterType As Type

        Public Sub New(name As String, displayName As String, parameterType As Type)
            Me.Name = name
            Me.DisplayName = displayName
            Me.ParameterType = parameterType
        End Sub
    End Class

    Public Interface IAttachedBase
        ReadOnly Property Text As String
    End Interface

    ''' <summary>Attached to a result entry: goes to the drawing object with this RKV id.</summary>
    Public Class RKVElement
        Implements IAttachedBase
        Public ReadOnly Property Text As String Implements IAttachedBase.Text
        Public ReadOnly Property RKVId As String

        Public Sub New(text As String, rkvId As String)
            Me.Text = text
            Me.RKVId = rkvId
        End Sub
    End Class

    Public Class SearchResultColumn
        Public ReadOnly Property Name As String
        Public ReadOnly Property DisplayName As String
        Public ReadOnly Property ColumnType As Type

        Public Sub New(name As String, displayName As String, columnType As Type)
            Me.Name = name
            Me.DisplayName = displayName
            Me.ColumnType = columnType
        End Sub
    End Class

    Public Class SearchResultEntryForDataRow
        Public ReadOnly Property Row As DataRow
        Public ReadOnly Property Attached As IAttachedBase()

        Public Sub New(row As DataRow, Optional attached As IAttachedBase() = Nothing)
            Me.Row = row
            Me.Attached = If(attached, New IAttachedBase() {})
        End Sub
    End Class

    Public Interface ISearchResultList
        ReadOnly Property Columns As List(Of SearchResultColumn)
        ReadOnly Property Entries As List(Of SearchResultEntryForDataRow)
    End Interface

    Public Class SearchResult
        Implements ISearchResultList
        Public ReadOnly Property Columns As New List(Of SearchResultColumn) Implements ISearchResultList.Columns
        Public ReadOnly Property Entries As New List(Of SearchResultEntryForDataRow) Implements ISearchResultList.Entries

        Public Sub InsertResultEntry(entry As SearchResultEntryForDataRow, index As Integer)
            Entries.Insert(index, entry)
        End Sub
    End Class

    Public MustInherit Class SearchProviderBase
        Protected m_Id As Guid
        Protected m_Name As String
        Protected m_DisplayName As String
        Protected m_Description As String
        Protected m_Parameters As List(Of ISearchParameter)

        Public ReadOnly Property Id As Guid
            Get
                Return m_Id
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return m_DisplayName
            End Get
        End Property

        Public ReadOnly Property Parameters As List(Of ISearchParameter)
            Get
                Return m_Parameters
            End Get
        End Property

        Public MustOverride Function Search(Parameter As List(Of ISearchParameter)) As ISearchResultList

        ''' <summary>The parameter that a free search string stands for; the default pair where none.</summary>
        Public Overridable Function SearchStringMatchesSearchPattern(searchString As String) As KeyValuePair(Of String, String())
            Return Nothing
        End Function
    End Class
End Namespace
