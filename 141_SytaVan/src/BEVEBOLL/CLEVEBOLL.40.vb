' Validates a document before it is saved, deleted or numbered. The header is row 0 of dttET and
' the body rows are in dttEC, with dttECIMP also used for type "T". CheckTimeStamp compares stored
' timestamps with those read through oCldBoll to detect changes made by another session.
' CheckCancelDocRiga asks the data layer which documents already use a conto/lavoro load, then
' blocks or asks the user. InizProtocollo assigns register and protocol numbers, and
' IsDocumentoEmesso classifies type codes. Every check reports through ThrowRemoteEvent and sends
' exceptions to GestErr.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Returns True only when no applicable check finds a change. The first mismatch raises one
    ''' message and returns False, so later checks never run. strState is read only by the two
    ''' header checks.
    ''' </summary>
    Public Overridable Function CheckTimeStamp(ByVal strState As String) As Boolean
        ' dtCoperd is the output table of each GetTimeStampTestmag... call and is reused across
        ' them; only its first row is read, as the conflicting record. rowsC receives the body
        ' rows whose references match that record.
        Dim dtCoperd As New DataTable, rowsC() As DataRow = Nothing
        ' Set only for ec_prtipo "F" or "S"; for any other type it stays empty and the receipt
        ' message begins with " n° ".
        Dim strDescTipo As String = ""

        Try
            ' Only an existing document has a stored header timestamp to compare, so the header
            ' and "U" checks are skipped when bNew is set. The body-row checks below run in both
            ' cases.
            If Not bNew Then
                'CONTROLLO VALIDITA' NTSTIMESTAMP SULLA BOLL (se cmq non sono già in cancellazione)
                If NTSCDate(dttET.Rows(0).Item("et_ultagg")) <> oCldBoll.GetTimeStampTestmag(strDittaCorrente,
                              NTSCStr(dttET.Rows(0).Item("et_tipork")),
                              NTSCInt(dttET.Rows(0).Item("et_anno")),
                              NTSCStr(dttET.Rows(0).Item("et_serie")),
                              NTSCInt(dttET.Rows(0).Item("et_numdoc"))) Then
                    ' "D" selects the deletion wording; any other state value selects the save
                    ' wording.
                    If strState = "D" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523808025230000, "Il documento che si cerca di eliminare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523810613114000, "Il documento che si cerca di salvare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                    End If
                    Return False
                End If

                'CONTROLLO VALIDITA' NTSTIMESTAMP SULLA RIGA D'ORDINE CORRISPONDENTE
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) = "T" Then
                    ' For type "T" the "U" document with the same anno, serie and numdoc is also
                    ' compared, against the timestamp kept in dtTimeStampDocU.
                    If dtTimeStampDocU <> oCldBoll.GetTimeStampTestmag(strDittaCorrente, "U", NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc"))) Then
                        If strState = "D" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523811414174000, "Il documento (SCARICO A PRODUZIONE) che si cerca di eliminare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523811401070000, "Il documento (SCARICO A PRODUZIONE) che si cerca di salvare è stato modificato da un altro utente o sessione. E' possibile solo ripristinare.")))
                        End If
                        Return False
                    End If
                End If
            End If

            'CONTROLLO VALIDITA' NTSTIMESTAMP SULLE RIGHE D'ORDINE EVENTUALMENTE RISERVATE
            If dttEC.Select("ec_ornum > 0").Length > 0 Then
                ' Only body rows with an order reference (ec_ornum > 0) are checked. On False the
                ' first row of dtCoperd is read as the changed order row, through its mo_ fields.
                If Not oCldBoll.GetTimeStampTestmagOrdin(strDittaCorrente, dttEC, dtCoperd) Then
                    ' If the call returns False but dtCoperd is empty, no message is raised and
                    ' control moves on to the next check.
                    If dtCoperd.Rows.Count > 0 Then
                        ' Builds a DataTable.Select filter from the mo_ key, passing strings
                        ' through CStrSQL and appending numbers as text. For example, numord 15
                        ' and riga 3 end the filter with "ec_ornum = 15 AND ec_orriga = 3".
                        rowsC = dttEC.Select("ec_ortipo = " & CStrSQL(dtCoperd.Rows(0).Item("mo_tipork").ToString) & " AND ec_oranno = " & dtCoperd.Rows(0).Item("mo_anno").ToString &
                                            " AND ec_orserie = " & CStrSQL(dtCoperd.Rows(0).Item("mo_serie").ToString) & " AND ec_ornum = " & dtCoperd.Rows(0).Item("mo_numord").ToString & " AND ec_orriga = " & dtCoperd.Rows(0).Item("mo_riga").ToString)
                        ' In this block a new document gets the shorter advice; an existing one is
                        ' also told it can reopen the document.
                        If bNew Then
                            ' A series of a single space shows only the number; otherwise number
                            ' and series are joined, so ornum 12 with serie "A" prints "12/A".
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668279728125000, "La riga |" & rowsC(0).Item("ec_orriga").ToString & "| dell'|" & DescrTiporkOr(rowsC(0).Item("ec_ortipo").ToString) & "| n° |" & IIf(rowsC(0).Item("ec_orserie").ToString = " ", rowsC(0).Item("ec_ornum").ToString, rowsC(0).Item("ec_ornum").ToString & "/" & rowsC(0).Item("ec_orserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla.")))
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129670513651826689, "La riga |" & rowsC(0).Item("ec_orriga").ToString & "| dell'|" & DescrTiporkOr(rowsC(0).Item("ec_ortipo").ToString) & "| n° |" & IIf(rowsC(0).Item("ec_orserie").ToString = " ", rowsC(0).Item("ec_ornum").ToString, rowsC(0).Item("ec_ornum").ToString & "/" & rowsC(0).Item("ec_orserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla oppure riaprire il documento.")))
                        End If
                        Return False
                    End If
                End If
            End If
            'Verifica anche nel caso di scarico a prod.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                ' For type "T" the same order check runs on the production-unload rows in
                ' dttECIMP. Their messages also quote ec_prriga, the linked load row.
                If dttECIMP.Select("ec_ornum > 0").Length > 0 Then
                    If Not oCldBoll.GetTimeStampTestmagOrdin(strDittaCorrente, dttECIMP, dtCoperd) Then
                        If dtCoperd.Rows.Count > 0 Then
                            ' Same filter construction as for dttEC, applied to dttECIMP.
                            rowsC = dttECIMP.Select("ec_ortipo = " & CStrSQL(dtCoperd.Rows(0).Item("mo_tipork").ToString) & " AND ec_oranno = " & dtCoperd.Rows(0).Item("mo_anno").ToString &
                                                " AND ec_orserie = " & CStrSQL(dtCoperd.Rows(0).Item("mo_serie").ToString) & " AND ec_ornum = " & dtCoperd.Rows(0).Item("mo_numord").ToString & " AND ec_orriga = " & dtCoperd.Rows(0).Item("mo_riga").ToString)
                            ' Here the condition is Not bNew, so an existing document gets the
                            ' shorter advice.
                            If Not bNew Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668311053437500, "La riga |" & rowsC(0).Item("ec_orriga").ToString & "| dell'|" & DescrTiporkOr(rowsC(0).Item("ec_ortipo").ToString) & "| n° |" & IIf(rowsC(0).Item("ec_orserie").ToString = " ", rowsC(0).Item("ec_ornum").ToString, rowsC(0).Item("ec_ornum").ToString & "/" & rowsC(0).Item("ec_orserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| degli Scarichi a produzione" & vbCrLf & "collegata alla riga n° |" & rowsC(0).Item("ec_prriga").ToString & "| del Carico a produzione)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla.")))
                            Else
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129670531366466489, "La riga |" & rowsC(0).Item("ec_orriga").ToString & "| dell'|" & DescrTiporkOr(rowsC(0).Item("ec_ortipo").ToString) & "| n° |" & IIf(rowsC(0).Item("ec_orserie").ToString = " ", rowsC(0).Item("ec_ornum").ToString, rowsC(0).Item("ec_ornum").ToString & "/" & rowsC(0).Item("ec_orserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| degli Scarichi a produzione" & vbCrLf & "collegata alla riga n° |" & rowsC(0).Item("ec_prriga").ToString & "| del Carico a produzione)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla oppure riaprire il documento.")))
                            End If
                            Return False
                        End If
                    End If
                End If
            End If

            'CONTROLLO VALIDITA' NTSTIMESTAMP SULLE RIGHE DI PRELIEVO MATERIALI EVENTUALMENTE RISERVATE
            If dttEC.Select("ec_npnum > 0").Length > 0 Then
                ' The picking-note check matches on the ec_np columns against the mm_ key of
                ' dtCoperd, using mm_numdoc in place of mm_numord.
                If Not oCldBoll.GetTimeStampTestmagNotePrel(strDittaCorrente, dttEC, dtCoperd) Then
                    If dtCoperd.Rows.Count > 0 Then
                        ' Filter on the five ec_np columns built from the first changed note row.
                        rowsC = dttEC.Select("ec_nptipo = " & CStrSQL(dtCoperd.Rows(0).Item("mm_tipork").ToString) & " AND ec_npanno = " & dtCoperd.Rows(0).Item("mm_anno").ToString &
                                            " AND ec_npserie = " & CStrSQL(dtCoperd.Rows(0).Item("mm_serie").ToString) & " AND ec_npnum = " & dtCoperd.Rows(0).Item("mm_numdoc").ToString & " AND ec_npriga = " & dtCoperd.Rows(0).Item("mm_riga").ToString)

                        ' Not bNew selects the shorter advice, as in the production-unload order
                        ' check.
                        If Not bNew Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668311027031250, "La riga |" & rowsC(0).Item("ec_npriga").ToString & "| della Nota di prelievo n° |" & IIf(rowsC(0).Item("ec_npserie").ToString = " ", rowsC(0).Item("ec_npnum").ToString, rowsC(0).Item("ec_npnum").ToString & "/" & rowsC(0).Item("ec_npserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla.")))
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129670518290194490, "La riga |" & rowsC(0).Item("ec_npriga").ToString & "| della Nota di prelievo n° |" & IIf(rowsC(0).Item("ec_npserie").ToString = " ", rowsC(0).Item("ec_npnum").ToString, rowsC(0).Item("ec_npnum").ToString & "/" & rowsC(0).Item("ec_npserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla oppure riaprire il documento.")))
                        End If
                        Return False
                    End If
                End If
            End If
            'Verifica anche nel caso di scarico a prod.
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                ' Same picking-note check for the production-unload rows of a type "T" document.
                If dttECIMP.Select("ec_npnum > 0").Length > 0 Then
                    If Not oCldBoll.GetTimeStampTestmagNotePrel(strDittaCorrente, dttECIMP, dtCoperd) Then
                        If dtCoperd.Rows.Count > 0 Then
                            rowsC = dttECIMP.Select("ec_nptipo = " & CStrSQL(dtCoperd.Rows(0).Item("mm_tipork").ToString) & " AND ec_npanno = " & dtCoperd.Rows(0).Item("mm_anno").ToString &
                                                " AND ec_npserie = " & CStrSQL(dtCoperd.Rows(0).Item("mm_serie").ToString) & " AND ec_npnum = " & dtCoperd.Rows(0).Item("mm_numdoc").ToString & " AND ec_npriga = " & dtCoperd.Rows(0).Item("mm_riga").ToString)
                            If Not bNew Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668321151562500, "La riga |" & rowsC(0).Item("ec_npriga").ToString & "| della Nota di prelievo n° |" & IIf(rowsC(0).Item("ec_npserie").ToString = " ", rowsC(0).Item("ec_npnum").ToString, rowsC(0).Item("ec_npnum").ToString & "/" & rowsC(0).Item("ec_npserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| degli Scarichi a produzione" & vbCrLf & "collegata alla riga n° |" & rowsC(0).Item("ec_prriga").ToString & "| del Carico a produzione)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla.")))
                            Else
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129670532535251603, "La riga |" & rowsC(0).Item("ec_npriga").ToString & "| della Nota di prelievo n° |" & IIf(rowsC(0).Item("ec_npserie").ToString = " ", rowsC(0).Item("ec_npnum").ToString, rowsC(0).Item("ec_npnum").ToString & "/" & rowsC(0).Item("ec_npserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| degli Scarichi a produzione" & vbCrLf & "collegata alla riga n° |" & rowsC(0).Item("ec_prriga").ToString & "| del Carico a produzione)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla oppure riaprire il documento.")))
                            End If
                            Return False
                        End If
                    End If
                End If
            End If

            'CONTROLLO VALIDITA' NTSTIMESTAMP SULLE RICEVUTE FISCALI COLLEGATE ALLA FATTURA RF
            If dttET.Rows(0).Item("et_tipork").ToString = "I" Then
                ' Only type "I" checks body rows that reference a receipt (ec_prnum > 0). The
                ' match uses the tm_ document key with no row number, because a whole receipt is
                ' referenced.
                If dttEC.Select("ec_prnum > 0").Length > 0 Then
                    If Not oCldBoll.GetTimeStampTestmagRicFisc(strDittaCorrente, dttEC, dtCoperd) Then
                        If dtCoperd.Rows.Count > 0 Then
                            rowsC = dttEC.Select("ec_prtipo = " & CStrSQL(dtCoperd.Rows(0).Item("tm_tipork").ToString) & " AND ec_pranno = " & dtCoperd.Rows(0).Item("tm_anno").ToString &
                                            " AND ec_prserie = " & CStrSQL(dtCoperd.Rows(0).Item("tm_serie").ToString) & " AND ec_prnum = " & dtCoperd.Rows(0).Item("tm_numdoc").ToString)

                            ' Gives the receipt kind that prefixes the message, since the
                            ' translated text starts at " n° ".
                            Select Case rowsC(0).Item("ec_prtipo").ToString
                                Case "F"
                                    strDescTipo = oApp.Tr(Me, 128668321839062500, "La RICEVUTA FISCALE")
                                Case "S"
                                    strDescTipo = oApp.Tr(Me, 128668321923593750, "La FATT. RICEVUTA FISCALE")
                            End Select
                            If Not bNew Then
                                ThrowRemoteEvent(New NTSEventArgs("", strDescTipo & oApp.Tr(Me, 128668321125937500, " n° |" & IIf(rowsC(0).Item("ec_prserie").ToString = " ", rowsC(0).Item("ec_prnum").ToString, rowsC(0).Item("ec_prnum").ToString & "/" & rowsC(0).Item("ec_prserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla.")))
                            Else
                                ThrowRemoteEvent(New NTSEventArgs("", strDescTipo & oApp.Tr(Me, 129670533282096687, " n° |" & IIf(rowsC(0).Item("ec_prserie").ToString = " ", rowsC(0).Item("ec_prnum").ToString, rowsC(0).Item("ec_prnum").ToString & "/" & rowsC(0).Item("ec_prserie").ToString).ToString & "|" & vbCrLf & "(nella riga n° |" & rowsC(0).Item("ec_riga").ToString & "| del corpo)" & vbCrLf & "è stata modificata da un'altra sessione o utente." & vbCrLf & "Eliminarla e riselezionarla oppure riaprire il documento.")))
                            End If
                            Return False
                        End If
                    End If
                End If
            End If

            ' Reached when every applicable check passed, or when a check failed with an empty
            ' dtCoperd.
            Return True

        Catch ex As Exception
            ' The function has no Return after GestErr, so an exception yields the Boolean
            ' default, False.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every path, including the early Returns, and empties the shared output
            ' table.
            dtCoperd.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the data read fails, when a link blocks the deletion or when the user answers
    ''' NO. Each of the three checks quotes only the first document found in its table.
    ''' </summary>
    Public Overridable Function CheckCancelDocRiga(ByVal strTipo As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, Optional ByVal lRiga As Integer = 0) As Boolean
        ' All three tables are filled by CheckCancelDocRiga_Ctolavoro. dtDocRic is read through
        ' mc_ (MOVCLA) fields and the other two through mm_ fields. lRiga is passed on unchanged
        ' and defaults to 0.
        Dim dtDocRic As New DataTable, dtDocRes As New DataTable, dtDocCons As New DataTable
        Dim evMsg As NTSEventArgs = Nothing
        Dim strMsg As String = ""

        Try
            ' A False from the data layer ends the check with no message.
            If Not oCldBoll.CheckCancelDocRiga_Ctolavoro(strDittaCorrente, strTipo, nAnno, strSerie, lNumdoc, lRiga, dtDocRic, dtDocRes, dtDocCons) Then
                Return False
            End If

            ' The three checks run in order, and each can stop the deletion before the next one is
            ' looked at.
            If dtDocRic.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 128661150023593750, "Attenzione!" & vbCrLf & vbCrLf & "Questo documento/riga di carico in conto/lavoro ATTIVO è già utilizzato in altri documenti di scarico (primo documento rilevato da MOVCLA: tipo |" & dtDocRic.Rows(0).Item("mc_outipo").ToString & "|, anno |" & dtDocRic.Rows(0).Item("mc_ouanno").ToString & "|, serie '|" & dtDocRic.Rows(0).Item("mc_ouserie").ToString & "|', numero |" & dtDocRic.Rows(0).Item("mc_ounum").ToString & "|, riga |" & dtDocRic.Rows(0).Item("mc_ouriga").ToString & "|).")
                ' When bRendiBloccantiAlertCLavoro is True every warning becomes a hard stop;
                ' otherwise the user is asked.
                If bRendiBloccantiAlertCLavoro = True Then
                    strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128734888552827839, "Impossibile procedere alla cancellazione.")
                    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                    Return False
                Else
                    strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128661151011718750, "Procedere ugualmente alla cancellazione?")
                    ' The answer is read from the same event object after ThrowRemoteEvent
                    ' returns. Only "NO" cancels, and any other RetValue lets the deletion
                    ' continue.
                    evMsg = New NTSEventArgs("MSG_NOYES", strMsg)
                    ThrowRemoteEvent(evMsg)
                    If evMsg.RetValue = "NO" Then Return False
                End If
            End If

            ' Same block-or-ask pattern for the other documents using the load, reported through
            ' mm_ fields.
            If dtDocRes.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 128661151991250000, "Attenzione!" & vbCrLf & vbCrLf & "Questo documento/riga di carico in conto/lavoro è già utilizzato in altri documenti di scarico (primo documento rilevato: tipo |" & dtDocRes.Rows(0).Item("mm_tipork").ToString & "|, anno |" & dtDocRes.Rows(0).Item("mm_anno").ToString & "|, serie '|" & dtDocRes.Rows(0).Item("mm_serie").ToString & "|', numero |" & dtDocRes.Rows(0).Item("mm_numdoc").ToString & "|, riga |" & dtDocRes.Rows(0).Item("mm_riga").ToString & "|).")
                If bRendiBloccantiAlertCLavoro = True Then
                    strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128734888616631839, "Impossibile procedere alla cancellazione.")
                    ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                    Return False
                Else
                    strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128734888694943839, "Procedere ugualmente alla cancellazione?")
                    evMsg = New NTSEventArgs("MSG_NOYES", strMsg)
                    ThrowRemoteEvent(evMsg)
                    If evMsg.RetValue = "NO" Then Return False
                End If
            End If

            ' dtDocCons is looked at only for type "T", whatever the data layer put into it for
            ' other types.
            If strTipo = "T" Then
                If dtDocCons.Rows.Count > 0 Then
                    strMsg = oApp.Tr(Me, 128661156083906250, "Questo documento/riga di carico (produzione) in conto/lavoro è già utilizzato in altri documenti di scarico (primo documento rilevato: tipo |" & dtDocCons.Rows(0).Item("mm_tipork").ToString & "|, anno |" & dtDocCons.Rows(0).Item("mm_anno").ToString & "|, serie '|" & dtDocCons.Rows(0).Item("mm_serie").ToString & "|', numero |" & dtDocCons.Rows(0).Item("mm_numdoc").ToString & "|, riga |" & dtDocCons.Rows(0).Item("mm_riga").ToString & "|).")
                    If bRendiBloccantiAlertCLavoro = True Then
                        strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128661150871562500, "Impossibile procedere alla cancellazione.")
                        ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                        Return False
                    Else
                        strMsg &= vbCrLf & vbCrLf & oApp.Tr(Me, 128734888713663839, "Procedere ugualmente alla cancellazione?")
                        evMsg = New NTSEventArgs("MSG_NOYES", strMsg)
                        ThrowRemoteEvent(evMsg)
                        If evMsg.RetValue = "NO" Then Return False
                    End If
                End If
            End If

            ' True when nothing was found or the user answered other than "NO" to every question.
            Return True

        Catch ex As Exception
            ' No Return follows GestErr, so an exception yields False.
            GestErr(ex, Me, "")
        Finally
            ' Runs on every path and empties the three result tables.
            dtDocRic.Clear()
            dtDocRes.Clear()
            dtDocCons.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Acts only for types "L" and "J" when strAutoNumProt is "S". It fills the register number,
    ''' alfa code and protocol number, and writes them into the header row. Other documents are left
    ''' untouched and get True.
    ''' </summary>
    Public Overridable Function InizProtocollo() As Boolean
        Dim evMsg As NTSEventArgs
        Dim strAppoggio As String = ""

        Try

            If ((dttET.Rows(0).Item("et_tipork").ToString = "L" Or dttET.Rows(0).Item("et_tipork").ToString = "J") And strAutoNumProt = "S") Then
                'RICHIEDO UN NUMERO DI PROTOCOLLO, IN BASE A QUANTO VIENE INDIVIDUATO NELLA TDOCU
                nRegiva = oCldBoll.GetNregivaPerNumprot(strDittaCorrente, dttET.Rows(0).Item("et_serie").ToString, NTSCInt(dttET.Rows(0).Item("et_anno")), strAppoggio)
                ' A zero register raises only a warning. The method still writes the header fields
                ' and returns True.
                If nRegiva = 0 Then
                    evMsg = New NTSEventArgs("", oApp.Tr(Me, 130631255784459802, "ATTENZIONE: nella tabella delle numerazioni ditta non è stato indicato il numero del reg. IVA da utilizzare per questo tipo di documento"))
                    ThrowRemoteEvent(evMsg)
                End If
                ' An empty alfa code is stored as a single space, both in the key below and in
                ' et_alfpro.
                If strAppoggio = "" Then strAppoggio = " "
                ' With no register, strAlfpro and lNumprot are not reassigned here. They keep
                ' whatever values the class already held, and those are written to the header.
                If nRegiva > 0 Then
                    strAlfpro = strAppoggio
                    ' The numbering key is "A", then the alfa code, then the register padded to
                    ' three digits. For example, alfa " " with register 5 gives "A 005", used with
                    ' the year from et_anno.
                    lNumprot = DirectCast(oCldBoll, CLD__BASE).LegNuma(strDittaCorrente, "P", "A" & strAlfpro & nRegiva.ToString("000"), NTSCInt(dttET.Rows(0).Item("et_anno")), True)
                End If
                ' The three fields are written on every pass through this branch, including when
                ' nRegiva is 0.
                dttET.Rows(0).Item("et_nregiva") = nRegiva
                dttET.Rows(0).Item("et_alfpro") = strAlfpro
                dttET.Rows(0).Item("et_numprot") = lNumprot
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            ' An exception is reported and yields False, unlike the other methods here, which rely
            ' on the default value.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True for the listed type codes and False for any other.
    ''' </summary>
    Public Overridable Function IsDocumentoEmesso(ByVal strTipoDoc As String, ByVal bPercontrop As Boolean) As Boolean
        Try
            ' "Z" is in the list below, so this guard alone decides it: ("Z", True) gives False,
            ' ("Z", False) gives True, and "L" gives False for either flag.
            If strTipoDoc = "Z" And bPercontrop Then
                Return False
            End If

            Select Case strTipoDoc
                Case "A", "B", "C", "D", "N", "E", "W", "Z", "F", "I", "S"
                    Return True
                Case Else
                    Return False
            End Select

        Catch ex As Exception
            ' No Return follows GestErr, so an exception yields False.
            GestErr(ex, Me, "")
        End Try
    End Function

End Class
