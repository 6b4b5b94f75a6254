' Provides a search over workstation assignment data for the ISH search framework, keyed by phone
' extension (Klappe), PC name, person, property and RKV id. The constructor registers the accepted
' parameter names; Search reads the same names back, builds one SQL string whose filters are
' joined with AND, runs it through the data source passed to the constructor and turns each row
' into a result entry. SearchStringMatchesSearchPattern lets a free-text search string be routed
' to the rkvid parameter when it has the shape of an RKV id.
Imports ISH.Search
Imports LROOESecure

Public Class KlappeSearchProvider
    Inherits SearchProviderBase
    Shared Property Instance As KlappeSearchProvider
    ''' <summary>
    ''' Data source used by Search to run the generated SQL; set once in the constructor.
    ''' </summary>
    Private m_ds As ISH.XMLStructure.ISHDataSource

    Sub New(ds As ISH.XMLStructure.ISHDataSource)
        m_Id = Guid.NewGuid
        m_ds = ds
        m_DisplayName = "Suchen in den Arbeitsplatzdaten"
        m_Description = m_DisplayName
        m_Name = "KlappeSearchProvider"
        AddParameters()
    End Sub

    ''' <summary>
    ''' The names given here are the keys Search compares against, so renaming one means changing
    ''' the matching branch in Search too.
    ''' </summary>
    Private Sub AddParameters()
        m_Parameters = New List(Of ISearchParameter)
        m_Parameters.Add(New SearchParameter("Klappe", "Klappe", GetType(String)))
        m_Parameters.Add(New SearchParameter("PCName", "PC-Name", GetType(String)))
        m_Parameters.Add(New SearchParameter("Name", "Name", GetType(String)))
        m_Parameters.Add(New SearchParameter("PNR", "PNR", GetType(String)))
        m_Parameters.Add(New SearchParameter("Benutzername", "Benutzername", GetType(String)))
        m_Parameters.Add(New SearchParameter("wirtschaftskoerper", "Wirtschaftskörper", GetType(String)))
        m_Parameters.Add(New SearchParameter("objekttyp", "Objekttyp", GetType(String)))
        m_Parameters.Add(New SearchParameter("rkvid", "RKV-ID", GetType(String)))
    End Sub

    Public Overrides Function Search(Parameter As List(Of ISH.Search.ISearchParameter)) As ISH.Search.ISearchResultList

        Try
            ' Without read rights on the KlappeZuAP policy the whole block is skipped and the
            ' method falls through to return Nothing, the same result as after an error.
            If LROOESecurityProvider.GetInheritedSecPolicy("KlappeZuAP").AllowRead Then


                'Alle Parameter auslesen
                Dim Klappe As String = ""
                Dim PCName = ""
                Dim Name = ""
                Dim PNR = ""
                Dim Benutzername = ""
                Dim WK = ""
                Dim OT = ""
                Dim rkvid = ""

                ' Each item is cast to SearchParameter, so any other ISearchParameter type throws
                ' and ends in the Catch. Null values and unknown names leave the default empty
                ' string, and a repeated name keeps the last value.
                For Each param As SearchParameter In Parameter
                    If param.Name = "Klappe" AndAlso param.Value IsNot Nothing Then
                        Klappe = CStr(param.Value)
                    ElseIf param.Name = "PCName" AndAlso param.Value IsNot Nothing Then
                        PCName = CStr(param.Value)
                    ElseIf param.Name = "Name" AndAlso param.Value IsNot Nothing Then
                        Name = CStr(param.Value)
                    ElseIf param.Name = "PNR" AndAlso param.Value IsNot Nothing Then
                        PNR = CStr(param.Value)
                    ElseIf param.Name = "Benutzername" AndAlso param.Value IsNot Nothing Then
                        Benutzername = CStr(param.Value)
                    ElseIf param.Name = "wirtschaftskoerper" AndAlso param.Value IsNot Nothing Then
                        WK = CStr(param.Value)
                    ElseIf param.Name = "objekttyp" AndAlso param.Value IsNot Nothing Then
                        OT = CStr(param.Value)
                    ElseIf param.Name = "rkvid" AndAlso param.Value IsNot Nothing Then
                        rkvid = CStr(param.Value)
                    End If
                Next

                'DB abfragen 
                Dim command = ""
                command = command & " " & vbNewLine
                command = command & " select zuw.* ,lieg.liegid,lieg.Wirtschaftskoerper,lieg.Objekttyp" & vbNewLine
                command = command & " ,pers.IDENT,pers.pnr,perserw.Klappe" & vbNewLine
                ' Lines without a leading space rely on the preceding vbNewLine to keep SQL tokens
                ' apart.
                command = command & " from T_FM_BELEG_APKLAPPEN_ZUWEISUNG zuw" & vbNewLine
                ' The inner join on T_ITEMS_point, together with the END_DATE filter below, keeps
                ' only assignments whose point has no end date.
                command = command & "inner join T_ITEMS_point pt on pt.RKV_id = zuw.RKV_ID" & vbNewLine
                ' The property is found through the first six characters of the RKV id, e.g. RKV
                ' id 123456-001-… joins LIEGID 123456.
                command = command & " left join T_LIEGENSCHAFT lieg on lieg.LIEGID = left(zuw.RKV_ID,6)" & vbNewLine
                command = command & " left join T_telvz_vwMitarbeiterErw persErw on persErw.Klappe = zuw.Klappe" & vbNewLine
                command = command & " left join t_fms_person pers on pers.pnr= perserw.Id" & vbNewLine
                command = command & " where  pt. END_DATE is null" & vbNewLine

                ' Every non-empty parameter adds one AND clause. Single quotes are doubled to stay
                ' inside the literal, and * becomes the SQL % wildcard, so Klappe 12* gives "like
                ' '12%'", while input without * must match whole.
                If Klappe <> String.Empty Then
                    command = command + "and zuw.klappe like '" & Klappe.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If PCName <> String.Empty Then
                    command = command + "and zuw.pcname like '" & PCName.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If Name <> String.Empty Then
                    command = command + "and zuw.anmerkung like '" & Name.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If PNR <> String.Empty Then
                    command = command + "and pers.pnr like '" & PNR.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If Benutzername <> String.Empty Then
                    command = command + "and pers.ident like '" & Benutzername.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If WK <> String.Empty Then
                    command = command + "and lieg.wirtschaftskoerper like '" & WK.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If OT <> String.Empty Then
                    command = command + "and lieg.objekttyp like '" & OT.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If
                If rkvid <> String.Empty Then
                    command = command + "and zuw.rkv_id like '" & rkvid.Replace("'", "''").Replace("*", "%") & "'" & vbNewLine
                End If

                Dim dt = m_ds.RunQuery(command)

                'Ergebnisse in SearchResult einfügen
                Dim searchresult As New SearchResult

                ' Column keys name fields of the query result, for example ident and pnr from the
                ' person table and Anmerkung shown as Name.
                searchresult.Columns.Add(New SearchResultColumn("wirtschaftskoerper", "Wirtschaftskörper", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("objekttyp", "Objekttyp", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("Klappe", "Klappe", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("PCName", "PC-Name", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("Anmerkung", "Name", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("PNR", "PNR", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("ident", "Benutzername", GetType(String)))
                searchresult.Columns.Add(New SearchResultColumn("rkv_id", "RKV-ID", GetType(String)))


                ' Rows are walked backwards and each entry is inserted at index 0, so the result
                ' keeps the table order: rows A, B, C insert C, then B, then A in front.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    Dim row = dt.Rows(i)
                    ' Each entry wraps its data row and carries an RKVElement built from the row's
                    ' rkv_id.
                    Dim ent As New SearchResultEntryForDataRow(row,
                    New ISH.Search.IAttachedBase() {
                    New RKVElement("Gehe zum Arbeitsplatz" & row("rkv_id"), CStr(row("rkv_id")))
                    })
                    searchresult.InsertResultEntry(ent, 0)

                Next

                Return searchresult
            End If
        Catch ex As Exception
            ' Errors are logged and shown rather than rethrown, so callers see only a Nothing
            ' result.
            ISH.LogHandler.ShowError(GetType(KlappeSearchProvider), "Fehler beim Suchen in den Arbeitsplatzdaten." & vbNewLine & ex.Message, ex)

        End Try
        Return Nothing
    End Function

    Public Overrides Function SearchStringMatchesSearchPattern(searchString As String) As KeyValuePair(Of String, String())
        Dim pattern As New Dictionary(Of String, String())

        ' Patterns run from longest to shortest. With Like, ? matches one character and * any
        ' rest, so "123456-001-02" fails the first three and matches "??????-???-*".
        pattern.Add("rkvid", {"??????-???-???-???-???", "??????-???-???-???-*", "??????-???-???-*", "??????-???-*", "??????-*"})

        For Each kvp As KeyValuePair(Of String, String()) In pattern
            For Each p As String In kvp.Value
                If searchString Like p Then
                    Return kvp
                End If
            Next
        Next

        ' Nothing for this structure yields a default KeyValuePair whose Key is Nothing, meaning
        ' no match.
        Return Nothing
    End Function
End Class
