Imports System.Data.Common
Imports ISH.XMLStructure

''' <summary>
''' Writes the plug-in's table T_FM_BELEG_APKLAPPEN_ZUWEISUNG.
''' </summary>
Public Class DBLayer
    ''' <summary>
    ''' Updates the workplace's assignment, or inserts one with the version (ber_id 2) of the workplace's object,
    ''' the first 10 characters of its RKV id, on which GetDataSQL joins. uid is recorded as the user who changed it.
    ''' </summary>
    Public Shared Sub InsertUpdateAPZuweisung(ByVal ds As ISHDataSource, ByVal rkvid As String, ByVal klappe As String, ByVal uid As Integer, ByVal pcname As String, ByVal anmerkung As String)
        Dim values = Function() New DbParameter() {ds.GetNewParameter("rkvid", rkvid), ds.GetNewParameter("klappe", klappe),
                                                   ds.GetNewParameter("uid", uid), ds.GetNewParameter("pcname", pcname),
                                                   ds.GetNewParameter("anmerkung", anmerkung)}
        Dim sql As String
        If ds.RunQuery("select autoid from T_FM_BELEG_APKLAPPEN_ZUWEISUNG where rkv_id = @rkvid", values()).Rows.Count > 0 Then
            sql = "update T_FM_BELEG_APKLAPPEN_ZUWEISUNG set klappe = @klappe, pcname = @pcname, anmerkung = @anmerkung, geaendert_von = @uid, geaendert_am = current_timestamp where rkv_id = @rkvid"
        Else
            sql = "insert into T_FM_BELEG_APKLAPPEN_ZUWEISUNG (rkv_id, version_id, klappe, pcname, anmerkung, geaendert_von, geaendert_am)" + vbNewLine
            sql += " values (@rkvid, (select id from T_FM_VERSION where rkv_id = substring(@rkvid, 1, 10) and ber_id = 2), @klappe, @pcname, @anmerkung, @uid, current_timestamp)"
        End If
        ds.RunQuery(sql, values())
    End Sub
End Class
