Imports System.Data.Common

Partial Public Class CLD__ANAZ

    ''' <summary>
    ''' After the shared registry (anagen) row lCodanag has been rewritten from a company or an
    ''' account, passes its data on to everything else linked to that registry code: the customer
    ''' and supplier accounts of every company (anagra.an_codanag) and the other companies
    ''' (tabanaz.tb_azcodanag). The origin is left out: company strDittaSQL (already an SQL
    ''' literal) when strTabOrig is TABANAZ, its account lContoOrig when strTabOrig is ANAGRA.
    ''' Runs on dbConn, inside the caller's transaction.
    ''' </summary>
    Public Overridable Function AggiornaAnagen(ByVal strDittaSQL As String, _
                                               ByVal strTabOrig As String, _
                                               ByVal lCodanag As Integer, _
                                               ByVal lContoOrig As Integer, _
                                               ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            If lCodanag = 0 Then Return True

            strSQL = " UPDATE anagra " _
                   & " SET anagra.an_descr1 = anagen.ag_descr1, " _
                   & "anagra.an_descr2 = anagen.ag_descr2, " _
                   & "anagra.an_indir = anagen.ag_indir, " _
                   & "anagra.an_cap = anagen.ag_cap, " _
                   & "anagra.an_citta = anagen.ag_citta, " _
                   & "anagra.an_prov = anagen.ag_prov, " _
                   & "anagra.an_stato = anagen.ag_stato, " _
                   & "anagra.an_codfis = anagen.ag_codfis, " _
                   & "anagra.an_pariva = anagen.ag_pariva, " _
                   & "anagra.an_telef = anagen.ag_telef, " _
                   & "anagra.an_faxtlx = anagen.ag_faxtlx, " _
                   & "anagra.an_email = anagen.ag_email, " _
                   & "anagra.an_website = anagen.ag_website, " _
                   & "anagra.an_ultagg = @p0, " _
                   & "anagra.an_opnome = @p1" _
                   & " FROM anagra, anagen " _
                   & " WHERE anagra.an_codanag = anagen.ag_codanag " _
                   & " AND anagen.ag_codanag = @p2"
            If strTabOrig.ToUpper = "ANAGRA" Then
                strSQL = strSQL & " AND NOT (anagra.codditt = " & strDittaSQL & " AND anagra.an_conto = @p3)"
            End If
            ExecuteParConn(strSQL, dbConn, Now, oApp.User.Nome, lCodanag, lContoOrig)

            strSQL = " UPDATE tabanaz " _
                   & " SET tabanaz.tb_azrags1 = anagen.ag_descr1, " _
                   & "tabanaz.tb_azrags2 = anagen.ag_descr2, " _
                   & "tabanaz.tb_azindir = anagen.ag_indir, " _
                   & "tabanaz.tb_azcap = anagen.ag_cap, " _
                   & "tabanaz.tb_azcitta = anagen.ag_citta, " _
                   & "tabanaz.tb_azprov = anagen.ag_prov, " _
                   & "tabanaz.tb_azstato = anagen.ag_stato, " _
                   & "tabanaz.tb_azcodf = anagen.ag_codfis, " _
                   & "tabanaz.tb_azpiva = anagen.ag_pariva, " _
                   & "tabanaz.tb_aztelef = anagen.ag_telef, " _
                   & "tabanaz.tb_azfaxtlx = anagen.ag_faxtlx, " _
                   & "tabanaz.tb_azemail = anagen.ag_email, " _
                   & "tabanaz.tb_azwebsite = anagen.ag_website " _
                   & " FROM tabanaz, anagen " _
                   & " WHERE tabanaz.tb_azcodanag = anagen.ag_codanag " _
                   & " AND anagen.ag_codanag = @p0"
            If strTabOrig.ToUpper = "TABANAZ" Then
                strSQL = strSQL & " AND tabanaz.codditt <> " & strDittaSQL
            End If
            ExecuteParConn(strSQL, dbConn, lCodanag)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
