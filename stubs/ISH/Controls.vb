' Stand-in for the host program's common controls, theme and error log.
Namespace ISH
    Public Class LogHandler
        Public Shared Sub LogError(source As Type, message As String, ex As Exception)
            Console.Error.WriteLine("{0:s} {1}: {2} {3}", DateTime.Now, source.Name, message, If(ex Is Nothing, "", ex.ToString()))
        End Sub

        ''' <summary>Writes the log line and shows the message.</summary>
        Public Shared Sub ShowError(source As Type, message As String, ex As Exception)
            LogError(source, message, ex)
            MessageBox.Show(message, source.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    Public Class ISH_DataGridView
        Inherits DataGridView
    End Class

    Public Class ISH_LinkColumn
        Inherits DataGridViewLinkColumn
    End Class

    ''' <summary>A title with a reports and a help button.</summary>
    Public Class ucHeader
        Inherits UserControl
        Public Event HelpClicked As EventHandler
        Public Event ReportClicked As EventHandler

        Private ReadOnly m_Title As New Label With {.Dock = DockStyle.Fill, .Font = New Font("Arial", 14.0!), .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly m_Reports As New Button With {.Name = "cmdReports", .Text = "Berichte", .Dock = DockStyle.Right}
        Private ReadOnly m_Help As New Button With {.Name = "cmdHelp", .Text = "?", .Dock = DockStyle.Right, .Width = 30}

        Public Sub New()
            Controls.Add(m_Title)
            Controls.Add(m_Reports)
            Controls.Add(m_Help)
            AddHandler m_Reports.Click, Sub(s, e) RaiseEvent ReportClicked(Me, e)
            AddHandler m_Help.Click, Sub(s, e) RaiseEvent HelpClicked(Me, e)
        End Sub

        Public Property Title As String
            Get
                Return m_Title.Text
            End Get
            Set(value As String)
                m_Title.Text = value
            End Set
        End Property

        Public Property ShowReports As Boolean
            Get
                Return m_Reports.Visible
            End Get
            Set(value As Boolean)
                m_Reports.Visible = value
            End Set
        End Property

        Public Property ShowHelp As Boolean
            Get
                Return m_Help.Visible
            End Get
            Set(value As Boolean)
                m_Help.Visible = value
            End Set
        End Property
    End Class

    ''' <summary>A text box that filters the rows of its grid's table and shows their count in its label.</summary>
    Public Class DataGridFilterBox
        Inherits UserControl
        Private WithEvents m_Text As New TextBox With {.Dock = DockStyle.Fill, .Name = "txtFilter"}
        Private WithEvents m_Timer As New Timer
        Private WithEvents m_Grid As DataGridView

        Public Property ExcludeColumns As String() = {}
        Public Property FilterLabel As Label
        Public Property FilterPrefix As String
        Public Property FilterPrefixOr As Boolean
        Public Property ManualFilter As String
        Public Property ManualFilterOr As Boolean

        Public Sub New()
            Controls.Add(m_Text)
        End Sub

        Public Property Datagrid As DataGridView
            Get
                Return m_Grid
            End Get
            Set(value As DataGridView)
                m_Grid = value
            End Set
        End Property

        Public Property FilterDelay As Integer
            Get
                Return m_Timer.Interval
            End Get
            Set(value As Integer)
                m_Timer.Interval = value
            End Set
        End Property

        Public Property SetFiltertext As String
            Get
                Return m_Text.Text
            End Get
            Set(value As String)
                m_Text.Text = value
            End Set
        End Property

        Private Sub m_Text_TextChanged(sender As Object, e As EventArgs) Handles m_Text.TextChanged
            m_Timer.Stop()
            m_Timer.Start()
        End Sub

        Private Sub m_Timer_Tick(sender As Object, e As EventArgs) Handles m_Timer.Tick
            m_Timer.Stop()
            ApplyFilter()
        End Sub

        Private Sub m_Grid_DataSourceChanged(sender As Object, e As EventArgs) Handles m_Grid.DataSourceChanged
            ApplyFilter()
        End Sub

        Private Sub ApplyFilter()
            Dim table = TryCast(m_Grid?.DataSource, DataTable)
            If table Is Nothing Then Return
            Dim text = m_Text.Text.Replace("'", "''").Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]")
            Dim columns = m_Grid.Columns.Cast(Of DataGridViewColumn)().Where(
                Function(c) c.Visible AndAlso table.Columns.Contains(c.DataPropertyName) AndAlso Not ExcludeColumns.Contains(c.Name))
            table.DefaultView.RowFilter = If(text = "", "", String.Join(" OR ",
                columns.Select(Function(c) String.Format("Convert([{0}], 'System.String') LIKE '%{1}%'", c.DataPropertyName, text))))
            If FilterLabel IsNot Nothing Then
                FilterLabel.Text = If(table.DefaultView.Count = 0, "keine Daten gefunden!", "Anzahl: " & table.DefaultView.Count)
            End If
        End Sub
    End Class
End Namespace

Namespace ISH.ISH_Theming
    Public Class Theme
        Public Property TextColor As Color = Color.Black
        Public Property AccentColor As Color = Color.SteelBlue
    End Class

    Public Class Theming
        Public Shared Property CurrentTheme As New Theme
    End Class
End Namespace

Namespace ISH.RKVView.CommonUIControls.Tools
    Public Class DataGridViewServiceProvider
        ''' <summary>Binds the table to the grid.</summary>
        Public Shared Sub Fill(grid As DataGridView, table As DataTable)
            grid.DataSource = table
        End Sub

        ''' <summary>Lets the grid's cells be copied.</summary>
        Public Shared Sub Register(grid As DataGridView)
            grid.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        End Sub
    End Class
End Namespace
