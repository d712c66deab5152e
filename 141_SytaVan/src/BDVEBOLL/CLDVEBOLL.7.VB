Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLEvePntCfg

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    Overridable Function SalvaTagOle(ByVal dtrRigaOLE As DataRow, ByVal ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSql As String = ""
        Dim nInd As Integer = 0
        Dim dtTag As New DataTable
        Dim dtMaxProgress As New DataTable
        Dim strSel As String = ""

        Try
            'cerco il tipo ole nella tabella dei tag per inserire i tag di quel tipo
            strSql = "SELECT * FROM oletag " _
                   & "WHERE codditt = " & CStrSQL(dtrRigaOLE("codditt")) _
                   & " AND ta_codtipt = " & CStrSQL(dtrRigaOLE("ao_tipo")) _
                   & " AND ta_proposto = 'S'"
            dtTag = OpenRecordset(strSql, DBTIPO.DBAZI, dbConn)

            'cerco l'indice che verrà usato come chiave primaria per allolet e al_progress
            strSql = "SELECT ISNULL(MAX(al_progress), 0) AS Indice " _
            & " FROM allolet " _
            & " WHERE codditt = " & CStrSQL(dtrRigaOLE("codditt")) _
            & " AND al_codole = " & NTSCInt(dtrRigaOLE("ao_progress"))
            dtMaxProgress = OpenRecordset(strSql, DBTIPO.DBAZI, dbConn)
            nInd = NTSCInt(dtMaxProgress.Rows(0).Item("Indice"))

            'creo i tag con i relativi valori di default
            For Each row As DataRow In dtTag.Rows
                nInd += 1
                strSql = "INSERT INTO allolet (codditt, al_codole, al_codtag, " _
                & "al_tipole, al_progress, al_default, " _
                & "al_destag, al_valdouble, al_valdata, " _
                & "al_valtext, al_valcombo, " _
                & "al_tipcamp, al_gestling, al_codling)  " _
                & "VALUES (" & CStrSQL(dtrRigaOLE("codditt")) _
                & ", " & NTSCInt(dtrRigaOLE("ao_progress")) _
                & ", " & NTSCInt(row("ta_ncampo")) _
                & ", " & CStrSQL(dtrRigaOLE("ao_tipo")) _
                & ", " & nInd _
                & ", " & CStrSQL(row("ta_default")) _
                & ", " & CStrSQL(row("ta_descamp"))

                If Not NTSCStr(row("ta_default")) = "" Then
                    row("ta_default") = ConvertiMarcatori(CStrSQL(dtrRigaOLE("ao_tipo")), NTSCStr(row("ta_default")), dtrRigaOLE, ds)
                End If

                Select Case NTSCInt(row("ta_tipcamp"))
                    Case 7 'combo box
                        strSql = strSql & ", " & NTSCInt(row("ta_default")) & ", NULL, NULL, ' '"
                    Case 8 'data
                        strSql = strSql & ", 0, " & NTSCDate(row("ta_default")) & ", NULL, ' '"
                    Case 10 'testo
                        strSql = strSql & ", 0, NULL, " & CStrSQL(row("ta_default")) & ", ' '"
                    Case 20
                        dtMaxProgress.Clear()
                        strSel = "SELECT vt_valore " _
                        & "FROM comolet " _
                        & " WHERE codditt = " & CStrSQL(dtrRigaOLE("codditt")) _
                        & " And vt_codtipt = " & CStrSQL(dtrRigaOLE("ao_tipo")) _
                        & " AND vt_ncampo = " & NTSCInt(row("ta_ncampo")) _
                        & " AND vt_desval = " & CStrSQL(row("ta_default"))
                        dtMaxProgress = OpenRecordset(strSel, DBTIPO.DBAZI, dbConn)
                        If dtMaxProgress.Rows.Count > 0 Then
                            strSql = strSql & ", 0, NULL, NULL," & CStrSQL(dtMaxProgress.Rows(0).Item("vt_valore"))
                        Else
                            strSql = strSql & ", 0, NULL, NULL, ' '"
                        End If
                    Case 9
                End Select
                strSql = strSql & ", " & NTSCInt(row("ta_tipcamp")) & ", 'N', 0)"

                Execute(strSql, DBTIPO.DBAZI, dbConn)

            Next
            SalvaTagOle = True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not dtTag Is Nothing Then
                dtTag.Dispose()
            End If
            If Not dtMaxProgress Is Nothing Then
                dtMaxProgress.Dispose()
            End If
        End Try
    End Function


    Overridable Function ConvertiMarcatori(ByVal strTipoOle As String, ByVal strValDefault As String, ByVal dtrRigaOle As DataRow, ByVal ds As DataSet) As String
        Dim strOut As String = ""
        Dim dtConto As New DataTable
        Dim strDecod As String = ""
        Dim dtModelliDoc As New DataTable
        Dim dtDestDiv As New DataTable
        Try

            strOut = strValDefault
            'prima richiamo la ValCodDb per decodificare il conto
            ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_conto")), NTSCStr(dtrRigaOle("codditt")), "ANAGRA", "N", "", dtConto, "", "", "")

            'tipo documento
            If strOut.Contains("[TIPORK]") Then
                strOut = strOut.Replace("[TIPORK]", NTSCStr(dtrRigaOle("ao_tipodoc")))
            End If

            'descrizione tipo documento
            If strOut.Contains("[DESTIPORK]") Then
                Select Case NTSCStr(dtrRigaOle("ao_tipodoc"))
                    Case "A" 'fattura imm.emessa
                        strOut = strOut.Replace("[DESTIPORK]", "Fattura imm. emessa")
                    Case "B" 'ddt emesso
                        strOut = strOut.Replace("[DESTIPORK]", "DDT Emesso")
                    Case "C" 'corrispettivo emesso
                        strOut = strOut.Replace("[DESTIPORK]", "Corrispettivo emesso")
                    Case "E" 'nota di addeb. emessa
                        strOut = strOut.Replace("[DESTIPORK]", "Nota di addeb. emessa")
                    Case "F" 'ric. fiscale emessa
                        strOut = strOut.Replace("[DESTIPORK]", "Ric. fiscale emessa")
                    Case "I" 'riemissione ric. fiscale
                        strOut = strOut.Replace("[DESTIPORK]", "Riemissione ric. fiscale")
                    Case "J" 'nota accredito ricevuta
                        strOut = strOut.Replace("[DESTIPORK]", "Nota accr. ricevuta")
                    Case "L" 'fattura ricevuta
                        strOut = strOut.Replace("[DESTIPORK]", "Fattura imm. ricevuta")
                    Case "M" 'ddt ricevuto
                        strOut = strOut.Replace("[DESTIPORK]", "DDT ricevuto")
                    Case "N" 'Nota accredito emessa
                        strOut = strOut.Replace("[DESTIPORK]", "Nota accr. emessa")
                    Case "S" 'Fattura ricevuta fiscale
                        strOut = strOut.Replace("[DESTIPORK]", "Fatt. ric. fisc. emessa")
                    Case "T" 'carico di produzione 
                        strOut = strOut.Replace("[DESTIPORK]", "Carico di produzione")
                    Case "W" 'Nota di prelievo
                        strOut = strOut.Replace("[DESTIPORK]", "Nota di prelievo")
                    Case ")" 'nota di arrivo
                        strOut = strOut.Replace("[DESTIPORK]", "Nota di arrivo")
                    Case "Z" 'bolla di movimento interna
                        strOut = strOut.Replace("[DESTIPORK]", "Bolla di mov. interna")
                End Select
            End If

            'anno documento
            If strOut.Contains("[ANNO]") Then
                strOut = strOut.Replace("[ANNO]", NTSCStr(dtrRigaOle("ao_annodoc")))
            End If

            'serie documento
            If strOut.Contains("[SERIE]") Then
                strOut = strOut.Replace("[SERIE]", NTSCStr(dtrRigaOle("ao_seriedoc")))
            End If

            'codice conto
            If strOut.Contains("[CONTO]") Then
                strOut = strOut.Replace("[CONTO]", NTSCStr(dtrRigaOle("ao_codice")))
            End If

            'descrizione conto
            If strOut.Contains("[DESCONTO]") Then
                strOut = strOut.Replace("[DESCONTO]", NTSCStr(dtConto.Rows(0).Item("an_descr1")))
            End If

            'stato conto
            If strOut.Contains("[STATO]") Then
                ValCodiceDb(NTSCStr(dtConto.Rows(0).Item("an_stato")), NTSCStr(dtrRigaOle("codditt")), "TABSTAT", "S", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[STATO]", strDecod)
            End If

            'categoria economica conto
            If strOut.Contains("[CATEG]") Then
                ValCodiceDb(NTSCStr(dtConto.Rows(0).Item("an_categ")), NTSCStr(dtrRigaOle("codditt")), "TABCATE", "N", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[CATEG]", strDecod)
            End If

            'Zona conto
            If strOut.Contains("[ZONA]") Then
                ValCodiceDb(NTSCStr(dtConto.Rows(0).Item("an_zona")), NTSCStr(dtrRigaOle("codditt")), "TABZONE", "N", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[ZONA]", strDecod)
            End If

            'codice destinazione diversa
            If strOut.Contains("[CODDEST]") Then
                strOut = strOut.Replace("[CODDEST]", NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_coddest")))
            End If

            'descrizione destinazione diversa
            If strOut.Contains("[DESDEST]") Then
                DecodDestDiv(NTSCStr(dtrRigaOle("codditt")), NTSCInt(dtrRigaOle("ao_codice")), NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_coddest")), strDecod)
                strOut = strOut.Replace("[DESDEST]", strDecod)
            End If

            'codice agente
            If strOut.Contains("[AGENTE1]") Then
                strOut = strOut.Replace("[AGENTE1]", NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_codagen")))
            End If

            'descrizione agente
            If strOut.Contains("[DESAGENTE1]") Then
                ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_codagen")), NTSCStr(dtrRigaOle("codditt")), "TABCAGE", "N", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[DESAGENTE1]", strDecod)
            End If

            'codice commessa
            If strOut.Contains("[COMMECA]") Then
                strOut = strOut.Replace("[COMMECA]", NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_commeca")))
            End If

            'descrizione commessa
            If strOut.Contains("[DESCOMMECA]") Then
                ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_commeca")), NTSCStr(dtrRigaOle("codditt")), "COMMESS", "N", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[DESCOMMECA]", strDecod)
            End If

            'tipo di bene e fornitura
            If strOut.Contains("[TIPOBF]") Then
                ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipobf")), NTSCStr(dtrRigaOle("codditt")), "TABTPBF", "N", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[TIPOBF]", strDecod)
            End If

            'modelli associati al documento
            If oApp.oGvar.bModelliDoc AndAlso strOut.Contains("[MODELLODOC]") Then
                ValCodiceDb(NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_modellidoc")), NTSCStr(dtrRigaOle("codditt")), "MODELLIDOC", "S", strDecod, Nothing, "", "", "")
                strOut = strOut.Replace("[MODELLODOC]", strDecod)
            Else
                strOut = strOut.Replace("[MODELLODOC]", "")
            End If

            ConvertiMarcatori = strOut

        Catch ex As Exception
            GestErr(ex, Me)
            ConvertiMarcatori = strOut
        End Try
    End Function

    Overridable Function DecodDestDiv(ByVal strDitta As String, ByVal nConto As Integer, ByVal nCodDest As Integer, ByRef strOut As String) As Boolean
        Dim strSql As String = ""
        Dim dtRows As New DataTable
        Try
            strSql = "SELECT dd_nomdest FROM destdiv " _
            & " WHERE codditt = " & CStrSQL(strDitta) _
            & " AND dd_conto = " & nConto _
            & " AND dd_coddest = " & nCodDest
            dtRows = OpenRecordset(strSql, DBTIPO.DBAZI, Nothing)

            If dtRows.Rows.Count = 0 Then
                strOut = ""
            Else
                strOut = NTSCStr(dtRows.Rows(0).Item("dd_nomdest"))
            End If

            DecodDestDiv = True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            If Not dtRows Is Nothing Then
                dtRows.Dispose()
            End If
        End Try
    End Function

End Class
