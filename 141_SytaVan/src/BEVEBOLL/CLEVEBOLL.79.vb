' Links an electronic invoice to the warehouse document being edited: it lists the candidate
' invoices for the header in dttET, then loads the chosen invoice's body, discounts, VAT, payment
' and delivery-note data and turns them into document rows and VAT lines. Data flows through the
' dsOut DataSet, which is kept in dsSharedNufe so that the row-restore methods and column handlers
' work on the same tables. Nufe_ApriFattElettr runs first, then Nufe_CaricaDettaglio once
' dtrNufeFt holds the selected invoice. Edits to FEMOVMAG cells pass through Nufe_BeforeColUpdate,
' which validates them and dispatches by name to one handler per column. Every Boolean function
' returns False when a step fails or when an exception is handled by GestErr, since its Return
' True is then never reached.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports Microsoft.SqlServer.Server


Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

    ''' <summary>
    ''' Fills dsOut with the invoices matching the header's et_conto, et_datdoc and et_tipork, then
    ''' trims FETESTMAG by age and document type; it returns False with an info message if no
    ''' invoice is left.
    ''' </summary>
    Public Overridable Function Nufe_ApriFattElettr(ByRef dsOut As DataSet, ByVal bConsideraDifferiti As Boolean) As Boolean

        Try
            If Not oCldBoll.Nufe_ApriFattElettr(strDittaCorrente, NTSCInt(dttET.Rows(0)("et_conto")), NTSCDate(dttET.Rows(0)("et_datdoc")).ToShortDateString, NTSCStr(dttET.Rows(0)("et_tipork")), dsOut, bConsideraDifferiti) Then
                Return False
            End If

            ' A value of 9999 means no age limit. Example: et_datdoc 15/06 and a limit of 3 gives
            ' a cutoff of 15/03, so an invoice dated 10/03 is removed.
            If nMaxMesiPrecedentiFatture_FE <> 9999 Then
                ' cancella eventuali fatture superiori a X mesi come da configurazione dell'ente di "Non aggancio fatture estere con data precedente di più di xx mesi all'attuale"
                Dim Rig() As DataRow = dsOut.Tables("FETESTMAG").Select("tm_datadoc < " & CDataSQL(NTSCDate(dttET.Rows(0)("et_datdoc")).AddMonths(-nMaxMesiPrecedentiFatture_FE)))
                For Each dtrfe As DataRow In Rig
                    dtrfe.Delete()
                Next
                ' Deleted rows still count in Rows.Count until AcceptChanges removes them, and the
                ' empty check below depends on that count.
                dsOut.Tables("FETESTMAG").AcceptChanges()
            End If

            Dim dttTipoBol As New DataTable
            ' strf selects the rows to delete, not the rows to keep: by default TD02 invoices are
            ' dropped, and for a document type with tb_flacconto = "S" only TD02 invoices remain.
            Dim strf As String = "tm_tipodoc = 'TD02'"
            oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttTipoBol)
            If dttTipoBol.Rows.Count > 0 AndAlso NTSCStr(dttTipoBol.Rows(0)("tb_flacconto")) = "S" Then
                ' allora non visualizzare le fatture immediate...
                strf = "tm_tipodoc <> 'TD02'"
            End If
            Dim Righ() As DataRow = dsOut.Tables("FETESTMAG").Select(strf)
            For Each dtrfe As DataRow In Righ
                dtrfe.Delete()
            Next
            dsOut.Tables("FETESTMAG").AcceptChanges()

            If dsOut.Tables("FETESTMAG").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132151967012326462, "Non esistono fatture elettroniche da poter collegare ad un documento di magazzino.")))
                Return False
            End If

            ' Later steps read the invoice list from dsSharedNufe, so it must point at this same
            ' DataSet.
            dsSharedNufe = dsOut

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Delegates to the data layer for the order data of the given invoice row; an exception is
    ''' routed to GestErr and yields False.
    ''' </summary>
    Public Overridable Function Nufe_ApriDatiOrdineFattElettr(ByVal dtrFtElettr As DataRow, ByRef dsOut As DataSet) As Boolean

        Try
            If Not oCldBoll.Nufe_ApriDatiOrdineFattElettr(strDittaCorrente, dtrFtElettr, dsOut) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Runs the whole detail load for dtrNufeFt in a fixed order and stops at the first step that
    ''' returns False. It loads the body (which also sets dsSharedNufe and the column handlers),
    ''' then row discounts, VAT, payments and, for deferred invoices, delivery notes. It then builds
    ''' the document rows, links them to order rows, builds the VAT lines and computes the body VAT.
    ''' </summary>
    Public Overridable Function Nufe_CaricaDettaglio(ByRef dsOut As DataSet) As Boolean

        Try

            If Not Nufe_ApriCorpoFattElettr(dsOut) Then
                Return False
            End If

            If Not oCldBoll.Nufe_ApriScontiRigaFattElettr(strDittaCorrente, dtrNufeFt, dsOut) Then
                Return False
            End If

            '-------------------------Inzio gestione sconti
            Dim drs() As DataRow = Nothing
            Dim drBoll As DataRow

            ' Each body row gets its discounts from FEMOVMAGSCON rows whose mms_riga equals the
            ' row's xx_feriga.
            For Each drBoll In dsOut.Tables("FEMOVMAG").Rows

                ' sconti di riga
                drs = dsOut.Tables("FEMOVMAGSCON").Select("mms_riga = " & NTSCInt(drBoll("xx_feriga")))
                If drs.Length > 0 Then

                    ' Percentage discounts (mms_importo = 0) fill xx_fescont1..xx_fescont6 in the
                    ' order found, positive for type "SC" and negative otherwise. Example: SC 10%,
                    ' SC 5% and a non-SC 2% give 10, 5 and -2 in slots 1 to 3.
                    Dim nContSc As Integer = 1
                    For Each drSconto In drs
                        If NTSCDec(drSconto("mms_importo")) = 0 Then ' sconti a percentuale
                            ' Only percentage discounts beyond the sixth are skipped; amount
                            ' discounts after them are still applied.
                            If nContSc > 6 Then ' superati max 6 sconti
                                Continue For
                            End If
                            drBoll("xx_fescont" & nContSc.ToString) = NTSCDec(drSconto("mms_perc")) * If(NTSCStr(drSconto("mms_tipo")) = "SC", 1, -1)
                            nContSc += 1
                        Else ' sconti a importo
                            ' Amount discounts accumulate in xx_fescontv: an "SC" of 3.00
                            ' subtracts 3, any other type adds its amount.
                            If NTSCStr(drSconto("mms_tipo")) = "SC" Then
                                drBoll("xx_fescontv") = NTSCDec(drBoll("xx_fescontv")) - NTSCDec(drSconto("mms_importo"))
                            Else
                                drBoll("xx_fescontv") = NTSCDec(drBoll("xx_fescontv")) + NTSCDec(drSconto("mms_importo"))
                            End If
                        End If
                    Next
                End If


            Next drBoll

            '-------------------------Fine gestione sconti

            If Not oCldBoll.Nufe_ApriDatiIvaFattElettr(strDittaCorrente, dtrNufeFt, dsOut) Then
                Return False
            End If

            ' le scadenze non le apro mai...servono solo per compilare il campo Descrizione riga tra le rate (in BO)...e semmai per controllare la totalizzazione...ma per noi non è un errore è solo un avviso

            If Not oCldBoll.Nufe_ApriDatipagFattElettr(strDittaCorrente, dtrNufeFt, dsOut) Then
                Return False
            End If

            ' Delivery-note data is loaded only for deferred invoices (xx_differito = "S").
            If NTSCStr(dtrNufeFt("xx_differito")) = "S" Then
                If Not oCldBoll.Nufe_ApriDatiddtFattElettr(strDittaCorrente, dtrNufeFt, dsOut) Then
                    Return False
                End If
            End If

            ' Document rows are built from FEMOVMAG before they are linked to order rows and
            ' before the VAT lines and body VAT are computed.
            If Not Nufe_CreaCorpoDoc(dsOut) Then
                Return False
            End If

            If Not Nufe_CollegaRigaOrdineCorpo(dsOut, False) Then
                Return False
            End If

            If Not Nufe_CreaIvaDoc(dsOut) Then
                Return False
            End If

            If Not Nufe_CalcolaIvaCorpo() Then
                Return False
            End If


            ' accetto le righe dsOut
            dsOut.AcceptChanges()

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Loads the invoice body for the header's warehouse (et_magaz) and et_codcena, and stops with
    ''' a message if the body has no rows.
    ''' </summary>
    Public Overridable Function Nufe_ApriCorpoFattElettr(ByRef dsOut As DataSet) As Boolean

        Try
            If Not oCldBoll.Nufe_ApriCorpoFattElettr(strDittaCorrente, dtrNufeFt, NTSCInt(dttET.Rows(0)("et_magaz")), bUsaMagStockArticolo, dsOut, NTSCInt(dttET.Rows(0)("et_codcena"))) Then
                Return False
            End If


            If dsOut.Tables("FEMOVMAG").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132156970076067247, "Non è stata trovata alcuna riga nel corpo della fattura elettronica selezionata." & vbCrLf &
                                                                               "Impossibile proseguire.")))
                Return False
            End If

            ' se la fattura è semplificata calcola l'imponibile
            If bNufeFt_IsSemplificata Then
                ' For a simplified invoice the taxable amount of each row is derived from its
                ' total, because the row carries no separate taxable value.
                Dim nImponRiga As Decimal = 0
                For Each Femov As DataRow In dsOut.Tables("FEMOVMAG").Rows
                    nImponRiga = 0
                    ' if xx_feimposta <> 0 then (rh_imponib = rh_importo - rh_imposta)
                    ' else if rh_aliquiv <> 0 then rh_imponib = rh_importo...(selezioni la % decimale in modo di ritrovartelo ad es 0,22 per l’iva al 22%)
                    ' else rh_imponib = rh_importo
                    If NTSCDec(Femov("xx_feimposta")) <> 0 Then
                        ' When a tax amount is present, the taxable amount is the total minus that
                        ' tax.
                        nImponRiga = NTSCDec(Femov("xx_feimporto")) - NTSCDec(Femov("xx_feimposta"))
                    ElseIf NTSCDec(Femov("xx_fealiq")) <> 0 Then
                        ' Otherwise the rate is backed out of the total, rounded to the decimals
                        ' given by TrovaNdecSuPrzUn(0). Example: 122 at 22% gives 122 * 100 / 122
                        ' = 100.00.
                        nImponRiga = ArrDbl(NTSCDec(Femov("xx_feimporto")) * 100 / (100 + NTSCDec(Femov("xx_fealiq"))), oCldBoll.TrovaNdecSuPrzUn(0))
                    Else
                        nImponRiga = NTSCDec(Femov("xx_feimporto"))
                    End If
                    Femov("xx_feimponib") = nImponRiga
                Next
                ' Accepting here makes the computed taxable amounts the original values, so a
                ' later RejectChanges in Nufe_RipristinaFeRighe restores them instead of clearing
                ' them.
                dsOut.AcceptChanges()
            End If

            dsSharedNufe = dsOut

            ' The handlers are attached only after the body is filled and accepted, so the load
            ' itself triggers no column validation; bNufeHasChanges starts again from False.
            AddHandler dsSharedNufe.Tables("FEMOVMAG").ColumnChanging, AddressOf Nufe_BeforeColUpdate
            AddHandler dsSharedNufe.Tables("FEMOVMAG").ColumnChanged, AddressOf Nufe_AfterColUpdate
            bNufeHasChanges = False

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Reverts the nRow-th MOVMAG row matching strFilter to its last accepted values. Select
    ''' returns only current rows, so nRow counts within that filtered set. Any error, such as an
    ''' out-of-range index or a bad filter, is swallowed and gives False.
    ''' </summary>
    Public Overridable Function Nufe_RipristinaRighe(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsSharedNufe.Tables("MOVMAG").Select(strFilter)(nRow).RejectChanges()

            Return True
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Does the same as Nufe_RipristinaRighe, but on the FEMOVMAG rows of the electronic invoice.
    ''' </summary>
    Public Overridable Function Nufe_RipristinaFeRighe(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        Try
            dsSharedNufe.Tables("FEMOVMAG").Select(strFilter)(nRow).RejectChanges()

            Return True
        Catch
        End Try

    End Function

    ''' <summary>
    ''' Runs before every FEMOVMAG cell change. An unchanged value is only recorded in
    ''' strPrevCelValue as the uppercased column name followed by ";". Otherwise the generic
    ''' CheckCellaShort check runs, and its failure is thrown so that GestErr reports it.
    ''' </summary>
    Public Overridable Sub Nufe_BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strError As String = ""
        Dim Metodo As Reflection.MethodInfo

        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString, e) Then
                strPrevCelValue += e.Column.ColumnName.ToUpper + ";"
                Exit Sub
            End If
            ' da mettere qui generico...questo serve a controllare che non mettano piu di 100% se c'e: %...
            If Not CheckCellaShort(e, strError) Then
                Throw (New NTSException(strError))
            End If

            ' GetMethod without binding flags finds only public methods. For example, column
            ' xx_fecodart resolves to Nufe_BeforeColUpdate_xx_fecodart, and columns without a
            ' matching method get no extra check.
            Metodo = Me.GetType().GetMethod("Nufe_BeforeColUpdate_" & e.Column.ColumnName.ToLower)
            If Not Metodo Is Nothing Then
                Metodo.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a proposed article code and, on each rejection, raises a message and sets
    ''' ProposedValue back to the row's current xx_fecodart, so the cell keeps its old value. An
    ''' empty code skips every check.
    ''' </summary>
    Public Overridable Sub Nufe_BeforeColUpdate_xx_fecodart(ByVal sendeer As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strCodArt As String = ""
        Dim dttTestArt As New DataTable


        Try
            If NTSCStr(e.ProposedValue) <> "" Then

                strCodArt = NTSCStr(e.ProposedValue)

                ' When the barcode lookup succeeds, strCodArt replaces the typed value, so all
                ' later checks run on the resolved code.
                If oCldBoll.Nufe_TrovaArticoloDaBarcode(strDittaCorrente, strCodArt) Then
                    e.ProposedValue = strCodArt
                End If

                oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", "", dttTestArt)

                If dttTestArt.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 132162993257931892, "Codice articolo inesistente.")))
                    e.ProposedValue = e.Row("xx_fecodart")
                    Exit Sub
                End If

                Dim bInserimentoConsentito As Boolean = False

                ' Articles blocked with ar_blocco "S" or "D" are rejected unless one of the three
                ' flags here allows them.
                If bUsaNuovaSelezioneQtaTCO OrElse bDocDaRetail OrElse bDocDaFattChiamate Then
                    bInserimentoConsentito = True
                ElseIf NTSCStr(dttTestArt.Rows(0)("ar_blocco")) <> "S" AndAlso dttTestArt.Rows(0)("ar_blocco").ToString <> "D" Then
                    bInserimentoConsentito = True
                End If

                If Not bInserimentoConsentito Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092968750, "Impossibile movimentare articoli bloccati ") & "(" & NTSCStr(e.ProposedValue) & ")"))
                    e.ProposedValue = e.Row("xx_fecodart")
                    Exit Sub
                End If


                With dttTestArt.Rows(0)

                    ' AndAlso binds tighter than OrElse, so the non-real-article check runs when
                    ' ar_codroot is filled, or when the article is not a size/colour variant under
                    ' the new TCO quantity selection; it then rejects any ar_tipoopz other than "
                    ' " or "O".
                    If Not (bModTCO AndAlso bUsaNuovaSelezioneQtaTCO AndAlso NTSCStr(.Item("ar_gesvar")) = "S" AndAlso NTSCInt(.Item("ar_codtagl")) <> 0) OrElse
                    Not .Item("ar_codroot").Equals(DBNull.Value) AndAlso NTSCStr(.Item("ar_codroot")).Trim <> "" Then
                        If .Item("ar_tipoopz").ToString <> " " AndAlso .Item("ar_tipoopz").ToString <> "O" Then
                            e.ProposedValue = e.Row("xx_fecodart")
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222093125000, "Impossibile movimentare articoli non reali")))
                            Exit Sub
                        End If
                    End If
                End With

                If Not bModTCO AndAlso NTSCInt(dttTestArt.Rows(0)("ar_codtagl")) <> 0 Then
                    e.ProposedValue = e.Row("xx_fecodart")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878158722556000, "Impossibile movimentare articoli gestiti a Taglie e colori senza aver attivato prima l'apposito modulo")))
                    Exit Sub
                End If

                ' CONTROLLO DI SICUREZZA PER EVITARE CHE SFUGGA QUALCOSA IN TEMPI CRITICI
                If Not bModLEX Then
                    If NTSCStr(dttTestArt.Rows(0)("ar_gesfasi")) <> "N" Then
                        e.ProposedValue = e.Row("xx_fecodart")
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878159793006000, "Impossibile movimentare articoli gestiti a fasi senza aver attivato il modulo 'Logistica estesa'")))
                        Exit Sub
                    End If
                    If NTSCStr(dttTestArt.Rows(0)("ar_gesubic")) <> "N" Then
                        ' The GestUbicSenzaLext setting defaults to "0", so location-managed
                        ' articles are rejected without the extended logistics module unless that
                        ' setting is turned on.
                        Dim blnGestubic As Boolean = CBool(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "GestUbicSenzaLext", "0", dttET.Rows(0)("et_tipork").ToString, "0"))
                        If Not blnGestubic Then
                            e.ProposedValue = e.Row("xx_fecodart")
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161085136000, "Impossibile movimentare articoli gestiti ad ubicazioni dinamiche senza aver attivato il modulo 'Logistica estesa'")))
                            Exit Sub
                        End If
                    End If
                End If
                ' When bit 4096 of lModuliExtDittaDitt is set, articles managed by lots or serial
                ' numbers are rejected.
                If (lModuliExtDittaDitt And 4096) <> 0 Then
                    If NTSCStr(dttTestArt.Rows(0)("ar_geslotti")) <> "N" Then
                        e.ProposedValue = e.Row("xx_fecodart")
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161065480000, "Impossibile movimentare articoli gestiti a lotti con la versione 'Easy'")))
                        Exit Sub
                    End If
                    If NTSCStr(dttTestArt.Rows(0)("ar_gestmatr")) <> "N" Then
                        e.ProposedValue = e.Row("xx_fecodart")
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128878161076400000, "Impossibile movimentare articoli gestiti a matricole con la versione 'Easy'")))
                        Exit Sub
                    End If
                End If
                If dttTestArt.Rows(0)("ar_unmis").ToString.Trim = "" AndAlso NTSCStr(e.ProposedValue) <> "D" AndAlso NTSCStr(e.ProposedValue) <> "M" Then
                    e.ProposedValue = e.Row("xx_fecodart")
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128548022072144000, "L'articolo inserito non ha l'unità di misura principale. Inserirla prima utilizzare l'articolo.")))
                    Exit Sub
                End If

                If NTSCStr(e.ProposedValue).Trim <> "" Then
                    ' The code is also checked against the agent limits of the current user.
                    If Not oCldDocu.CheckCodartAgenteLimiti(strDittaCorrente, CStrSQL(NTSCStr(e.ProposedValue))) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131393328227998632, "L'articolo '" & NTSCStr(e.ProposedValue) & "' non è utilizzabile dall'utente corrente (articolo non vendibile come agente).")))
                        e.ProposedValue = e.Row("xx_fecodart")
                        Exit Sub
                    End If
                End If

            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Finally also runs on each early Exit Sub, so the lookup table is always cleared and
            ' disposed.
            dttTestArt.Clear()
            dttTestArt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' A nonzero contra account is validated against TABCOVE: an unknown code restores the previous
    ''' value, and a valid one writes the description returned in strError to xx_fedescontrop. Zero
    ''' clears the description.
    ''' </summary>
    Public Overridable Sub Nufe_BeforeColUpdate_xx_fecontrop(ByVal sendeer As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strError As String = ""

        Try
            If NTSCInt(e.ProposedValue) <> 0 Then
                If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCOVE", "N", strError) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132175264589186571, "Contropartita inesistente.")))
                    e.ProposedValue = e.Row("xx_fecontrop")
                Else
                    e.Row("xx_fedescontrop") = strError
                End If

            Else
                e.Row("xx_fedescontrop") = ""
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Works like the contra-account handler, checking the code against TABCIVA and keeping
    ''' xx_fedesciva in step.
    ''' </summary>
    Public Overridable Sub Nufe_BeforeColUpdate_xx_fecodiva(ByVal sendeer As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strError As String = ""

        Try
            If NTSCInt(e.ProposedValue) <> 0 Then
                If Not oCldBoll.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TABCIVA", "N", strError) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132175267171630199, "Codice IVA inesistente.")))
                    e.ProposedValue = e.Row("xx_fecodiva")
                Else
                    e.Row("xx_fedesciva") = strError
                End If

            Else
                e.Row("xx_fedesciva") = ""
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

End Class
