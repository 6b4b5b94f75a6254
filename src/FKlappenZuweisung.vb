' Shows a grid of staff rows from an employee view and stores a row's Klappe value as the
' assignment for the rkvid passed to the constructor, together with the user id. On load, the grid
' columns are built first and the query result is bound afterwards. The link column's
' DataPropertyName names the query's "auswahl" alias, and the text columns name the other aliases.
' A click on the link column passes that row's Klappe to Speichern, which hands it to DBLayer and
' reports the outcome in a message box.
Imports ISH.BLL
Imports ISH.XMLStructure
Imports ISH.RKVView.CommonUIControls
Public Class FKlappenZuweisung
    Private m_ds As ISHDataSource
    Private m_uid As Integer
    Private m_Pers As DataTable
    Private m_rkvid As String

    Sub New(ByVal ds As ISHDataSource, uid As Integer, rkvid As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ds = ds
        m_uid = uid
        m_rkvid = rkvid

    End Sub

    Private Sub FKlappenZuweisung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With auto-generation off, only the columns added in LoadStruktur appear, not one per
        ' DataTable column.
        dgpers.AutoGenerateColumns = False

        Tools.DataGridViewServiceProvider.Register(dgpers)
        ' Columns must exist before LoadDaten sets the DataSource so the binding fills them
        ' through their DataPropertyName values.
        LoadStruktur()
        LoadDaten()
    End Sub

    Private Sub LoadStruktur()
        Try

            FMCommon.AddTextboxColumnToDG(dgpers, "colpnr", "PNR", "pnr", 10, 70, DataGridViewAutoSizeColumnsMode.None, True, False, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgpers, "colident", "Name", "ident", 10, 180, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgpers, "colHaupnr", "Hauptnr.", "hauptnrbez", 10, 120, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgpers, "colKlappe", "Klappe", "klappe", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

            FMCommon.AddTextboxColumnToDG(dgpers, "colZimmer", "Zimmer", "zimmer", 10, 80, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)
            FMCommon.AddTextboxColumnToDG(dgpers, "colAbteilung", "Abteilung", "abteilung", 10, 100, DataGridViewAutoSizeColumnsMode.None, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)


            'Auswahl hinzufügen
            Dim colAuswahl As New ISH.ISH_LinkColumn
            colAuswahl.Name = "colAuswahl"
            ' The query returns the constant 'Auswahl' in this column for every row, so each row
            ' shows the same link text.
            colAuswahl.DataPropertyName = "auswahl"
            colAuswahl.Width = 80
            colAuswahl.HeaderText = ""

            dgpers.Columns.Add(colAuswahl)


        Catch ex As Exception
            ' Errors are only logged, so the form still opens with whatever columns were added
            ' before the failure.
            ISH.LogHandler.LogError(GetType(APZuwMain), "Fehler beim Laden der Struktur", ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Dim sSQL As String = "SELECT erw.Id as pnr, erw.Vorname + ' ' + erw.Nachname as ident, erw.HauptNrBez,erw.Klappe,erw.Zimmer,erw.Abteilung,'Auswahl' as auswahl  FROM T_telvz_vwMitarbeiterErw erw order by ident"

        m_Pers = m_ds.RunQuery(sSQL)

        dgpers.DataSource = m_Pers
    End Sub

    Private Function CharCount(ByVal Str As String, ByVal Match As String) As Integer
        ' For an empty string the function exits early and returns the Integer default 0;
        ' otherwise it counts one-character matches, e.g. "a;b;c" with ";" gives 2.
        If Str = String.Empty Then Exit Function
        Dim LoopCount As Integer = 0
        For X As Integer = 0 To Str.Length() - 1
            If Str.Substring(X, 1) = Match Then LoopCount += 1
        Next
        Return LoopCount
    End Function

    Private Sub dgpers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgpers.CellClick
        Try


            ' Header clicks arrive with index -1 and are ignored here.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

                Dim row As DataGridViewRow = dgpers.Rows(e.RowIndex)
                If dgpers.Columns(e.ColumnIndex).Name = "colAuswahl" Then
                    ' PC name and remark are always passed empty; a DBNull Klappe makes CStr
                    ' throw, which ends in the catch below.
                    Speichern(m_rkvid, CStr(row.Cells("colKlappe").Value), String.Empty, String.Empty)

                End If

            End If

        Catch ex As Exception
            ISH.LogHandler.LogError(GetType(APZuwMain), "Fehler dgpers_CellClick ", ex)
        End Try
    End Sub

    Private Sub Speichern(ByVal RKVID As String, ByVal Klappe As String, ByVal PCName As String, ByVal Anmerkung As String)
        Try
            ' The user id from the constructor is saved alongside the rkvid and Klappe; the form
            ' stays open afterwards.
            DBLayer.InsertUpdateAPZuweisung(m_ds, RKVID, Klappe, m_uid, PCName, Anmerkung)
            ' Shown only when the save call returns without an exception; failures are shown as an error.
            MsgBox("Speichern erfolgreich", MsgBoxStyle.Information)

        Catch ex As Exception
            ISH.LogHandler.ShowError(GetType(APZuwMain), "Fehler beim Speichern", ex)

        End Try
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
