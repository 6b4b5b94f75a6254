' Stand-in for the host program's project structure: the active project with its data sources (run on the
' PostgreSQL stand-in through Npgsql) and the open drawing.
Imports System.Data.Common
Imports System.Globalization
Imports ISH.ISH2DEngine.ISHDocuments
Imports ISH.ISH2DEngine.ISHGraphObjects
Imports Npgsql

Namespace ISH.XMLStructure

    Public Class ISHGraphNode
    End Class

    Public Class ActiveProjectChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Project As XMLProject

        Public Sub New(project As XMLProject)
            Me.Project = project
        End Sub
    End Class

    Public Class XMLProject
        Private Shared s_Active As XMLProject
        Public Shared Event ActiveProjectChanged(sender As Object, e As ActiveProjectChangedEventArgs)

        Public ReadOnly Property Name As String
        Private ReadOnly m_DataSources As New Dictionary(Of String, ISHDataSource)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(name As String, ParamArray dataSourceNames As String())
            Me.Name = name
            For Each dsName In dataSourceNames
                m_DataSources(dsName) = New ISHDataSource(dsName, ISHDataSource.ConnectionSetting)
            Next
        End Sub

        Public Shared Property ActiveProject As XMLProject
            Get
                Return s_Active
            End Get
            Set(value As XMLProject)
                s_Active = value
                RaiseEvent ActiveProjectChanged(Nothing, New ActiveProjectChangedEventArgs(value))
            End Set
        End Property

        ''' <summary>Nothing for a name that the project does not hold.</summary>
        Public Function GetDataSource(name As String) As ISHDataSource
            Dim ds As ISHDataSource = Nothing
            m_DataSources.TryGetValue(If(name, ""), ds)
            Return ds
        End Function
    End Class

    Public Class ISHDataSource
        ''' <summary>The setting ISH_DB, else the database that stubs/db/start.sh serves on this machine.</summary>
        Public Shared ReadOnly Property ConnectionSetting As String =
            If(Environment.GetEnvironmentVariable("ISH_DB"), "Host=127.0.0.1;Port=55432;Username=postgres;Database=ishfm")

        Public ReadOnly Property Name As String
        Private ReadOnly m_Connection As String

        Public Sub New(name As String, connection As String)
            Me.Name = name
            m_Connection = connection
        End Sub

        Public Function RunQuery(sql As String) As DataTable
            Return RunQuery(sql, Nothing)
        End Function

        Public Function RunQuery(sql As String, parameters As DbParameter()) As DataTable
            Using con As New NpgsqlConnection(m_Connection), cmd As New NpgsqlCommand(sql, con), da As New NpgsqlDataAdapter(cmd)
                If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End Using
        End Function

        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            Return New NpgsqlParameter(name, If(value, DBNull.Value))
        End Function

        Public Function ExcecuteNonQuery(sql As String) As Integer
            Using con As New NpgsqlConnection(m_Connection), cmd As New NpgsqlCommand(sql, con)
                con.Open()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class XMLDoc
        ''' <summary>With no drawing open, DWGPath and GraphDoc are Nothing.</summary>
        Public Shared Property CurrentXMLDoc As New XMLDoc
        Public Property DWGPath As String
        Public Property GraphDoc As ISHGDocument

        ''' <summary>A drawing file lists one object a line: RKV id;Gewerk;X;Y. Other lines are skipped.</summary>
        Public Shared Function Open(path As String) As XMLDoc
            Dim doc As New ISHGDocument
            For Each line In IO.File.ReadAllLines(path)
                Dim f = line.Split(";"c)
                If f.Length = 4 AndAlso Not line.StartsWith("#") Then
                    doc.GraphObjects.Add(New ISHGBase(doc, f(0).Trim(), CInt(f(1)),
                        Single.Parse(f(2), CultureInfo.InvariantCulture), Single.Parse(f(3), CultureInfo.InvariantCulture)))
                End If
            Next
            Return New XMLDoc With {.DWGPath = path, .GraphDoc = doc}
        End Function
    End Class
End Namespace
