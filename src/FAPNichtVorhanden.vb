' Lists the assignment rows whose RKV_ID has no active point and deletes the rows the user ticks.
' The constructor turns off automatic columns. Load then builds the two columns and binds the
' query result, in that order. Any cell edit enables the delete button. A delete removes each
' ticked RKV_ID and reloads the grid.
Option Explicit On

Imports ISH
Imports ISH.XMLStructure
Public Class FAPNichtVorhanden
    Private m_ds As ISHDataSource
    ''' <summary>
    ''' Holds the current query result bound to the grid; it is replaced on each reload.
    ''' </summary>
    Private m_dt As DataTable

    Public Sub New(ds As ISHDataSource)
        InitializeComponent()

        m_ds = ds

        ' Only the columns added in LoadStruktur show, so every displayed field needs an explicit
        ' column.
        dgStammdaten.AutoGenerateColumns = False

    End Sub

    Private Sub FAPNichtVorhanden_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try

            LoadStruktur()
            LoadDaten()

        Catch ex As Exception
            LogHandler.ShowError(GetType(FAPNichtVorhanden), "Fehler beim Laden " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadStruktur()
        Try
            BLL.FMCommon.AddCheckboxColumnToDG(dgStammdaten, "colChk", "", "", 25, DataGridViewAutoSizeColumnsMode.None, False, True, False)

            ' Bound through the data property name "rkv_id", which must match the query's column
            ' name.
            BLL.FMCommon.AddTextboxColumnToDG(dgStammdaten, "colRKVID", "RKV_ID", "rkv_id", 10, 200, DataGridViewAutoSizeColumnsMode.Fill, True, True, "", DataGridViewContentAlignment.MiddleLeft, Nothing)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FAPNichtVorhanden), "Fehler beim Laden der Struktur " & ex.Message, ex)
        End Try
    End Sub

    Private Sub LoadDaten()
        Try
            Dim strSQL = ""
            strSQL &= "select zuw.*,pt.RKV_ID from T_FM_BELEG_APKLAPPEN_ZUWEISUNG zuw" & vbNewLine
            ' The END_DATE test sits in the join, so a point counts only while open; an assignment
            ' matched only by ended points still comes through with pt.RKV_ID null.
            strSQL &= "left join t_items_point pt on zuw.RKV_ID = pt.RKV_id  and END_DATE is null" & vbNewLine
            ' Keeps only assignments without an open point, an anti-join.
            strSQL &= "where pt.RKV_ID is null" & vbNewLine
            strSQL &= " order by zuw.rkv_id" & vbNewLine

            m_dt = m_ds.RunQuery(strSQL)

            dgStammdaten.DataSource = m_dt

        Catch ex As Exception
            LogHandler.ShowError(GetType(FAPNichtVorhanden), "Fehler beim Laden der Daten " & ex.Message, ex)
        End Try
    End Sub

    Private Sub dgStammdaten_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgStammdaten.CellValueChanged
        cmdLoeschen.Enabled = True
    End Sub

    Private Sub Loeschen()
        Try
            If MsgBox("Wollen Sie die Zuweisungen wirklich löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then


                For Each row As DataGridViewRow In dgStammdaten.Rows
                    If row.Cells("colChk").Value = True Then
                        Dim drv = DirectCast(row.DataBoundItem, DataRowView)

                        ' Deletes by rkv_id, so every assignment row sharing that ID goes, with
                        ' quotes in the ID doubled.
                        Dim strSQL = "delete from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id='" & drv("rkv_id").ToString().Replace("'", "''") & "'"
                        m_ds.ExcecuteNonQuery(strSQL)
                    End If
                Next

                MsgBox("Löschen erfolgreich", MsgBoxStyle.Information)
                cmdLoeschen.Enabled = False
                ' Requery so removed rows vanish from the grid.
                LoadDaten()

            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FAPNichtVorhanden), "Fehler beim Speichern " & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdLoeschen_Click(sender As System.Object, e As System.EventArgs) Handles cmdLoeschen.Click
        Loeschen()
    End Sub

    Private Sub cmnuAlle_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAlle.Click
        For Each row As DataGridViewRow In dgStammdaten.Rows
            ' Setting the checkbox value raises CellValueChanged, which also enables the delete
            ' button.
            row.Cells("colchk").Value = True
        Next
    End Sub

    Private Sub cmnuKeine_Click(sender As System.Object, e As System.EventArgs) Handles cmnuKeine.Click
        For Each row As DataGridViewRow In dgStammdaten.Rows
            row.Cells("colchk").Value = False
        Next
    End Sub
End Class
