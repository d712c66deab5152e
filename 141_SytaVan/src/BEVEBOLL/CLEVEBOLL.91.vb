' Partial class helpers for a document entity built on CLEMGDOCU. They compare the components
' loaded on a document line with the quantities expected from the bill of materials, and renumber
' a new document when its number is already taken at save time. They also test the VAT type of
' rows, open attachments, and drive an invoice entity (oCleFdin) that relinks this document to its
' invoice. The methods share state held by the class: dttET, dttEC, dsShared, strCodart, dttArti
' and oCleFdin. CreaFdin must succeed before oCleFdin is used in AggiornaFattDiffSuVariazioneDDT,
' and GestisciEventiEntityFdin relays that entity's events to this entity's listeners.
Imports System.Data.Common
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports SytaVan.CLU_STRINGLIB
Imports DevExpress.XtraBars
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Builds one row per distinct loaded article on the line dtrEc, with its description, its
    ''' summed loaded quantity and the quantity expected from the parent's bill of materials.
    ''' dtrRows(0) supplies the parent article and quantity, so it must hold at least one row. On an
    ''' exception GestErr runs and the function returns Nothing.
    ''' </summary>
    Public Overridable Function LeggiArticoliMovCla(ByRef dttMovcla As DataTable, ByRef dtrRows() As DataRow, ByRef dtrEc As DataRow) As DataTable
        Dim strDesart As String = ""
        Dim dttArticoli As New DataTable

        Try
            If dttArticoli Is Nothing Then
                dttArticoli.Clear()
                dttArticoli.Columns.Clear()
                dttArticoli.Dispose()
            End If

            dttArticoli.Columns.Add("xx_codart", GetType(String))
            dttArticoli.Columns.Add("xx_desart", GetType(String))
            dttArticoli.Columns.Add("xx_quant", GetType(Decimal))
            dttArticoli.Columns.Add("xx_quantdiba", GetType(Decimal))

            Dim dttArtiCarichi As DataTable

            Dim dtvCarichi As New DataView(dttMovcla)

            dttArtiCarichi = dtvCarichi.ToTable(True, "mc_incodart", "mc_ouriga")
            Dim dtrRow() As DataRow = dttArtiCarichi.Select("", "mc_incodart")

            For Each dtrRow1 As DataRow In dtrRow
                ' Only pairs whose mc_ouriga equals the line number ec_riga are kept, so movements
                ' of other lines produce no output row.
                If NTSCInt(dtrRow1("mc_ouriga")) = NTSCInt(dtrEc("ec_riga")) Then

                    dttArticoli.Rows.Add(dttArticoli.NewRow)
                    Dim dtrNewDest As DataRow = dttArticoli.Rows(dttArticoli.Rows.Count - 1)
                    dtrNewDest("xx_codart") = dtrRow1("mc_incodart")
                    If oCldDocu.ValCodiceDb(NTSCStr(dtrRow1("mc_incodart")), strDittaCorrente, "ARTICO", "S", strDesart) Then
                        dtrNewDest("xx_desart") = strDesart
                    End If
                    ' Sums every mc_inquant with the same article code and line and rounds it to
                    ' TrovaNdec(0) decimals, so movements of 2 and 3.5 give 5.5. CStrSQL quotes
                    ' the code for the filter expression.
                    dtrNewDest("xx_quant") = ArrDbl(NTSCDec(dttMovcla.Compute("Sum(mc_inquant)", "mc_incodart = " & CStrSQL(dtrRow1("mc_incodart")) & " AND mc_ouriga = " & dtrEc("ec_riga").ToString)), oCldBoll.TrovaNdec(0))

                    ' The expected quantity is computed only when a movement with mc_carscar = -1
                    ' exists for this article; otherwise xx_quantdiba is set to 0.
                    Dim dtrDiBa() As DataRow = dttMovcla.Select("mc_carscar = -1 AND mc_incodart = " & CStrSQL(dtrRow1("mc_incodart")))
                    If dtrDiBa.Length > 0 Then
                        'TROVO IL CODICE DELL'ARTICOLO PADRE
                        Dim dttDiBa2 As New DataTable
                        ' Loads the parent article record into dttDiBa2, whose first row supplies
                        ' ar_coddb for the explosion, so the parent code must exist in the article
                        ' table.
                        oCldDocu.ValCodiceDb(NTSCStr(dtrRows(0)("mc_oucodart")), strDittaCorrente, "artico", "S", "", dttDiBa2)

                        Dim dttDiBa As DataTable = Nothing
                        ' Explodes the parent's bill of materials for today's date and the line's
                        ' version ec_disbasvers, scaled by the parent quantity mc_ouquant; the
                        ' result comes back in dttDiBa.
                        LeggiMP(NTSCStr(dtrRows(0)("mc_oucodart")), Now.Date.ToShortDateString, gbUsaFiltroPadre, NTSCStr(dttDiBa2.Rows(0)("ar_coddb")), NTSCDec(dtrRows(0)("mc_ouquant")), dttDiBa, NTSCStr(dtrEc("ec_disbasvers")))

                        'devo capire qual è il rapporto quantità tra artico padre e il componente carico
                        Dim dtrComponenti() As DataRow = dttDiBa.Select("md_codfigli = " & CStrSQL(dtrRow1("mc_incodart")))
                        ' An article not found among the exploded components gets an expected
                        ' quantity of 0.
                        If dtrComponenti.Length = 0 Then
                            dtrNewDest("xx_quantdiba") = 0
                        Else
                            ' Expected quantity is parent quantity times xx_coeff divided by
                            ' md_perpz, rounded: parent 10, coefficient 2, per-piece 4 gives 5.
                            dtrNewDest("xx_quantdiba") = ArrDbl((NTSCDec(dtrRows(0)("mc_ouquant")) * NTSCDec(dtrComponenti(0)("xx_coeff"))) / NTSCDec(dtrComponenti(0)("md_perpz")), oCldBoll.TrovaNdec(0))
                        End If
                    Else
                        dtrNewDest("xx_quantdiba") = 0
                    End If
                End If
            Next
            Return dttArticoli

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Lists the bill-of-materials components that have no movement on this line: loaded quantity 0
    ''' and expected quantity from the bill. On an exception it returns Nothing after GestErr.
    ''' </summary>
    Public Overridable Function LeggiArticoliNoCarichiMovCla(ByRef dttMovcla As DataTable, ByRef dtrEc As DataRow) As DataTable

        Dim strDesart As String = ""
        Dim dttArticoli As New DataTable
        Dim dttDiBa As DataTable = Nothing

        Dim dblQuantLav As Decimal = 0
        Dim dtrArrMovcla() As DataRow

        Try


            ' The parent article and quantity come from the first movement of this line when one
            ' exists, otherwise from the line's own ec_codart and ec_quant.
            dtrArrMovcla = dttMovcla.Select("mc_ouriga = " & dtrEc("ec_riga").ToString)
            If dtrArrMovcla.Length = 0 Then
                ' strCodart is a class field, so this call overwrites the value other methods see.
                strCodart = NTSCStr(dtrEc("ec_codart"))
                dblQuantLav = NTSCDec(dtrEc("ec_quant"))
            Else
                strCodart = NTSCStr(dtrArrMovcla(0)("mc_oucodart"))
                dblQuantLav = NTSCDec(dtrArrMovcla(0)("mc_ouquant"))
            End If

            dttArticoli.Clear()
            dttArticoli.Columns.Clear()
            dttArticoli.Dispose()

            dttArticoli.Columns.Add("xx_codart2", GetType(String))
            dttArticoli.Columns.Add("xx_desart2", GetType(String))
            dttArticoli.Columns.Add("xx_quant2", GetType(Decimal))
            dttArticoli.Columns.Add("xx_quantdiba2", GetType(Decimal))

            ' Reads the parent article into the field dttArti, whose first row provides ar_coddb
            ' for the explosion below.
            oCldDocu.ValCodiceDb(strCodart, strDittaCorrente, "artico", "S", "", dttArti)

            ' An unknown parent article returns the empty table, with its four columns already
            ' defined.
            If dttArti.Rows.Count = 0 Then
                Return dttArticoli
            End If


            '--Esplosione della distinta base fittizia 

            LeggiMP(strCodart, Now.Date.ToShortDateString, gbUsaFiltroPadre, NTSCStr(dttArti.Rows(0)("ar_coddb")), dblQuantLav, dttDiBa, NTSCStr(dtrEc("ec_disbasvers")))

            'trovo quelli che non sono rimasti scaricati

            For Each dtrDiBaRow As DataRow In dttDiBa.Rows

                ' A component counts as unloaded only if no movement on this line carries its
                ' code, whatever the movement's direction or quantity.
                Dim dtrArrMovClaRi() As DataRow = dttMovcla.Select("mc_incodart = " & CStrSQL(dtrDiBaRow("md_codfigli")) & " AND mc_ouriga = " & NTSCStr(dtrEc("ec_riga")))
                If dtrArrMovClaRi.Length = 0 Then

                    dttArticoli.Rows.Add(dttArticoli.NewRow)


                    'Operazione 2
                    Dim dtrNewDest As DataRow = dttArticoli.Rows(dttArticoli.Rows.Count - 1)
                    dtrNewDest("xx_codart2") = dtrDiBaRow("md_codfigli")
                    If oCldDocu.ValCodiceDb(NTSCStr(dtrDiBaRow("md_codfigli")), strDittaCorrente, "ARTICO", "S", strDesart) Then
                        dtrNewDest("xx_desart2") = strDesart
                    End If
                    dtrNewDest("xx_quant2") = 0
                    ' Expected quantity is the line quantity times xx_coeff with no rounding, so
                    ' quantity 10 and coefficient 0.5 give 5.
                    dtrNewDest("xx_quantdiba2") = dblQuantLav * NTSCDec(dtrDiBaRow("xx_coeff"))
                End If
            Next

            Return dttArticoli

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the check does not apply or the number is still free. When the number is
    ''' taken, it reads the next free number, notifies the user and calls CambiaNumdoc. It then
    ''' returns False whether or not the renumbering succeeded.
    ''' </summary>
    Public Overridable Function TestNuovoNumeroDocumentoInSalvataggio() As Boolean

        Dim dtrRow As DataRow
        Dim nNumdoc As Integer = 0
        Dim strCodtip As String = ""

        Dim dttDatiEsistenza As New DataTable

        Try
            'Se è un nuovo documento e non provengo da import export
            If bNew AndAlso bNuovoDaImportExport = False AndAlso Not DisabilitaMsgCambioNumDoc() Then

                dtrRow = dttET.Rows(0)

                ' EsisteDoc looks up the full key (type, year, series, number) of the header row;
                ' a free key ends the check with True.
                If Not oCldBoll.EsisteDoc(strDittaCorrente, NTSCStr(dtrRow("et_tipork")), NTSCInt(dtrRow("et_anno")), NTSCStr(dtrRow("et_serie")), NTSCInt(dtrRow("et_numdoc")), dttDatiEsistenza) Then
                    Return True
                End If

                dtrRow = Nothing

                strCodtip = CStr(NTSCStr(dttET.Rows(0)("et_tipork")))

                'Stabilisco il codice tipo documento x trovare l'ultimo progressivo disponibile per IL TIPORK DEL DOC
                If NTSCStr(dttET.Rows(0)("et_tipork")) = "I" Then
                    strCodtip = "F"
                ElseIf InStr("DEN£", NTSCStr(dttET.Rows(0)("et_tipork"))) > 0 Then
                    strCodtip = "A"
                ElseIf InStr("KJ(", NTSCStr(dttET.Rows(0)("et_tipork"))) > 0 Then
                    strCodtip = "L"
                End If


                ' The new number comes from the counter for the mapped type, series and year, so
                ' type E in series A of a year reads counter A of that year.
                nNumdoc = LegNuma(strCodtip, dttET.Rows(0)("et_serie").ToString, NTSCInt(dttET.Rows(0)("et_anno")))

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132780076801230079, "" & _
                       "Attenzione!" & vbCrLf & "Il numero documento è già stato utilizzato da un altro utente o sessione." & vbCrLf & _
                       "Procedo con l'attribuzione di un nuovo numero documento.")))


                With dttET.Rows(0)
                    If Not CambiaNumdoc(dsShared, NTSCStr(.Item("et_tipork")), nNumdoc, NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_anno")), True, NTSCStr(dttET.Rows(0)("et_modellidoc"))) Then Return False
                End With
                Return False
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")

            Return False
        Finally
            ' Runs on every exit path, including the early True return, so the existence table is
            ' always released.
            dttDatiEsistenza.Clear()
            dttDatiEsistenza.Dispose()


        End Try
    End Function
    ''' <summary>
    ''' True as soon as one row has VAT type "2" and a status among M, X, O, P. An empty ec_stasino
    ''' does not match. All conditions are always evaluated because And
    ''' does not short-circuit. On an exception the result is False.
    ''' </summary>
    Public Overridable Function RigheOmaggioNonImpon() As Boolean

        Try

            ' Scans every row of dttEC and stops at the first match.
            For Each DR As DataRow In dttEC.Rows
                If GetTipIva(NTSCInt(DR("ec_codiva"))) = "2" And NTSCStr(DR("ec_stasino")) <> "" And InStr("MXOP", NTSCStr(DR("ec_stasino"))) > 0 Then
                    Return True
                End If
            Next
            Return False

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Function ApriDataSetAllole(ByVal dtrT As DataRow) As Boolean

        Try
            Dim dtrTR As DataRow = dtrT
            ' Passes the document key of dtrT and dsShared to the data layer; its result is
            ' returned as is, and False is returned after GestErr on an exception.
            Return oCldBoll.ApriDataSetAllole(strDittaCorrente, NTSCStr(dtrTR("et_tipork")), NTSCInt(dtrTR("et_anno")), NTSCStr(dtrTR("et_serie")), NTSCInt(dtrTR("et_numdoc")), dsShared)
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The invoice entity is created once and reused. oCleFdin is assigned before Init and cleared
    ''' again if Init fails, so a later call retries the creation.
    ''' </summary>
    Public Overridable Function CreaFdin() As Boolean

        Dim objObj As Object = Nothing
        Dim strErr As String = ""

        Try

            If oCleFdin Is Nothing Then
                ' Creates the entity by name at run time; on failure the error text from strErr is
                ' sent to listeners and no instance is kept.
                If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEFDIN", objObj, strErr, False) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133124745174035074, "ERRORE in fase di creazione Entity:" & vbCrLf & _
                                                      "|" & strErr & "|")))

                    Return False
                End If

                oCleFdin = CType(objObj, CLEVEFDIN)
                ' The handler is attached before Init so that messages raised during Init already
                ' reach this entity's listeners.
                AddHandler oCleFdin.RemoteEvent, AddressOf GestisciEventiEntityFdin


                If Not oCleFdin.Init(oApp, oScript, oCleComm) Then
                    RemoveHandler oCleFdin.RemoteEvent, AddressOf GestisciEventiEntityFdin
                    oCleFdin = Nothing
                    Return False
                End If

                ' The new entity inherits this entity's plant code and is marked as working for
                ' this document (bVeboll) before LeggePevePeac runs.
                oCleFdin.dtoGestStab.nCodStab = dtoGestStab.nCodStab

                oCleFdin.bVeboll = True
                oCleFdin.LeggePevePeac()

            End If

            Return True

        Catch ex As Exception
            ' On an exception the function ends without a Return and so yields False.
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Message-box events with a non-empty text are re-raised with a translated prefix, and the
    ''' answer is copied back into e.RetValue so the invoice entity sees the user's choice. All
    ''' other events, and events with an empty message, are forwarded unchanged.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityFdin(ByVal sender As Object, ByRef e As NTSEventArgs)

        Dim strTipoEvento As String
        Try
            If e.Message <> "" Then
                strTipoEvento = e.TipoEvento
                Select Case strTipoEvento
                    Case _
                        "MSG_INFO", _
                        "MSG_EXCLAMATION", _
                        "MSG_INFO_POPUP", _
                        "MSG_OKCANC", _
                        "MSG_RETRYCANCEL", _
                        "MSG_YESNO", _
                        "MSG_CANCOK", _
                        "MSG_CANCYESNO", _
                        "MSG_YESNOCANC", _
                        "MSG_ABORTIGNORERETRY", _
                        "MSG_IGNORERETRAYABORT", _
                        "MSG_RETRAYIGNOREABORT", _
                        "MSG_CANCELRETRY", _
                        "MSG_NOYES", _
                        "MSG_NOYESCANC", _
                        ""

                        Dim e1 As NTSEventArgs
                        e1 = New NTSEventArgs(e.TipoEvento, oApp.Tr(Me, 130416134507244696, "Messaggio da Fatturazione differita interattiva: ") & e.Message)
                        ThrowRemoteEvent(e1)
                        e.RetValue = e1.RetValue
                        e1 = Nothing

                    Case Else
                        ThrowRemoteEvent(e)
                End Select
            Else
                ThrowRemoteEvent(e)
            End If

            Exit Sub

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the invoice linked to a type B document after the document changes. It returns True
    ''' without doing anything when called from the invoice entity, when no invoice type is set or
    ''' the invoice header is missing. It also does so when bFlagRielabFattDiffSuVariazioneDDT is
    ''' off or tm_flagiva_1 is "S". Otherwise it reopens the invoice, unlinks the old copy of this
    ''' document and adds the current header.
    ''' </summary>
    Public Overridable Function AggiornaFattDiffSuVariazioneDDT() As Boolean

        Dim dsFatt As New DataSet
        Dim dttOrig As New DataTable
        Dim strTiporkfat As String = ""
        Dim intAnnfat As Integer = 0
        Dim strAlffat As String = ""
        Dim intNumfat As Integer = 0
        Dim dblOldTotDocFatt As Decimal = 0

        Try

            If bCallFromFdin = True Then
                Return True
            End If

            If NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_tipork")) <> "B" Then
                Return True
            End If

            If String.IsNullOrWhiteSpace(NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_tiporkfat"))) Then
                Return True
            End If

            'LEGGO TESTMAG DEL DOCUMENTO FATTURA DELLO STESSO MOVIMENTO
            Dim dttFatt As New DataTable
            With dsShared.Tables("TESTA").Rows(0)
                oCldBoll.GetTestmag(strDittaCorrente, NTSCStr(.Item("et_tiporkfat")), NTSCInt(.Item("et_annfat")), NTSCStr(.Item("et_alffat")), NTSCInt(.Item("et_numfat")), dttFatt)
            End With
            If dttFatt.Rows.Count = 0 Then
                Return True
            End If

            If Not (bFlagRielabFattDiffSuVariazioneDDT AndAlso NTSCStr(dttFatt.Rows(0)("tm_flagiva_1")) <> "S") Then
                Return True
            End If

            'Gestione front-end per Relazione documento: APRO DOC FATTURA DIFFERITA
            If CreaFdin() = False Then
                Return False
            End If

            With dsShared.Tables("TESTA").Rows(0)
                strTiporkfat = NTSCStr(.Item("et_tiporkfat"))
                intAnnfat = NTSCInt(.Item("et_annfat"))
                strAlffat = NTSCStr(.Item("et_alffat"))
                intNumfat = NTSCInt(.Item("et_numfat"))
            End With
            If oCleFdin.ApriDoc(strDittaCorrente, False, strTiporkfat, intAnnfat, strAlffat, intNumfat, dsFatt) = False Then
                Return False
            End If
            'SALVO VECCHIA TOTOLE FATTURA PER GESTIRE SALVATAGGIO ALLEGEATO PER ROUND
            dblOldTotDocFatt = NTSCDec(dsFatt.Tables("TESTMAG").Rows(0)("tm_totdoc"))

            With dsShared.Tables("TESTA").Rows(0)
                ' Takes the first ELENCODDT row matching this document's key; if there is none,
                ' indexing (0) throws, GestErr runs and the function returns False.
                oCleFdin.DDTScollega(dsFatt.Tables("ELENCODDT").Select("tm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND tm_anno = " & CStr(NTSCInt(.Item("et_anno"))) & " AND tm_serie = " & CStrSQL(.Item("et_serie")) & " AND tm_numdoc = " & CStr(NTSCInt(.Item("et_numdoc"))))(0), False)
                ' Works on a copy so that renaming the table and its et_ prefix to tm_ leaves
                ' dttET untouched for the caller.
                dttOrig = dttET.Copy
                CambiaPrefissoCampiDatatable(dttOrig, "TESTA", "TESTMAG", "et_", "tm_")
                oCleFdin.DDTAggiungi(dttOrig)
                ' A save is forced here only when relinking left the invoice total unchanged.
                ' Clearing tm_flagiva_1 makes SalvaDocumento with "U" run, and a failed save
                ' returns False.
                If dblOldTotDocFatt = NTSCDec(dsFatt.Tables("TESTMAG").Rows(0)("tm_totdoc")) Then
                    'FORZO COMUNQUE AGGIORNAUNETODOCFATT
                    dsFatt.Tables("TESTMAG").Rows(0)("tm_flagiva_1") = ""
                    If oCleFdin.SalvaDocumento("U") = False Then
                        Return False
                    End If
                End If
            End With


            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Sets the field bCarProdDaMES from the data layer, using the order reference (type, year,
    ''' series, number, row) stored on the line. On an exception the field keeps its previous value.
    ''' </summary>
    Public Overridable Sub CheckCarDaMES(ByVal dtrEc As DataRow)

        Try

            bCarProdDaMES = oCldBoll.CheckCarDaMES(strDittaCorrente, NTSCStr(dtrEc("ec_ortipo")), NTSCInt(dtrEc("ec_oranno")), NTSCStr(dtrEc("ec_orserie")), NTSCInt(dtrEc("ec_ornum")), NTSCInt(dtrEc("ec_orriga")))

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub

End Class
