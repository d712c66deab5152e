' Runs pre-deletion checks on the document loaded in the class's tables, and reads the header from
' row 0 of dttET, so that row must be loaded before any check runs. Each check returns True to
' allow the deletion or False to block it. Before blocking, a check raises a message through
' ThrowRemoteEvent. One check covers links to the 'Duplice contabile' analytic accounting and
' reports a block for an already posted document through a ByRef flag. Another check covers retail
' point-of-sale data, and the last asks the user to confirm that ACCONTI references will be lost.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    Public Overridable Function TestPreCancellaTestmag_CheckCa2(bModifica As Boolean, bInApriDoc As Boolean, ByRef bBloccoxCg As Boolean) As Boolean
        Try
            ' The flag is reset first, so the caller sees True only when a TestCa2InCG block
            ' fires.
            bBloccoxCg = False

            ' Bit 128 of lModuliSupDittaDitt enables this check. For example, 130 And 128 = 128,
            ' so the checks continue, while 2 And 128 = 0 allows the deletion at once.
            If (lModuliSupDittaDitt And 128) = 0 Then
                Return True
            End If
            'vedi se la data della fattura è una data all'interno di esercizio di contabilità cg e anche di contabilità analitica
            If oCldBoll.CheckEsercizioInCa2(strDittaCorrente, NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString) = False Then
                Return True
            End If
            ' Only types B, M, Z and T go on to the analytic checks, and every other type is
            ' allowed.
            Select Case NTSCStr(dttET.Rows(0).Item("et_tipork")).ToUpper
                Case "B", "M", "Z", "T"
                Case Else
                    'sono tutte causali di magazzino e non utilizza il ca2
                    Return True
            End Select
            'controlli non contabilizzato ca2 in CG vedi se ci sono rami del ca2 vedi se esite ca2 tra le coge_liv_Add
            If dttEC.Select("xxo_codcacadd <> 0").Length = 0 And dttEC.Select("xxo_codcacadd2 <> 0").Length = 0 And dttEC.Select("xxo_codcacalv <> 0").Length = 0 And dttECIMP.Select("xxo_codcacadd <> 0").Length = 0 Then
                Return True
            End If

            ' The document is blocked when tb_dtulaca is on or after the document date. With
            ' tb_dtulaca 31/03, a document dated 31/03 is blocked and one dated 01/04 passes.
            ' bBloccoxCg stays False here.
            If NTSCDate(dttAnaz.Rows(0).Item("tb_dtulaca")) >= NTSCDate(dttET.Rows(0).Item("et_datdoc")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129272025934716796, "Documento non modificabile/cancellabile: contiene dei collegamenti alla Contabilità analitica 'Duplice contabile' e la data del documento non è successiva alla data ultimo aggiornamento contabilità analitica indicata in anagrafica ditta (|" & NTSCDate(dttAnaz.Rows(0).Item("tb_dtulaca")).ToShortDateString & "|)")))
                Return False
            End If

            ' Only a plain deletion, neither editing nor opening, runs this posted test. When
            ' bModifica is True and bInApriDoc is False, neither posted test runs.
            If bModifica = False And bInApriDoc = False Then
                If oCldBoll.TestCa2InCG(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc"))) = True Then
                    bBloccoxCg = True
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129272042813750000, "Documento non cancellabile: contiene dei collegamenti (tramite le causali di magazzino) alla Contabilità analitica 'Duplice contabile' ed il documento risulta essere già contabilizzato")))
                    Return False
                End If
            End If
            ' On opening, a posted document is flagged, and the message lists which edits are
            ' still possible.
            If bInApriDoc = True Then
                If oCldBoll.TestCa2InCG(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_tipork")), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(dttET.Rows(0).Item("et_numdoc"))) = True Then
                    bBloccoxCg = True
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129762967646749300, "Documento non cancellabile e modificabile solo per tutto ciò che non fa variare le dimensioni di CA, quantità, prezzi, valore e date di competenza: contiene dei collegamenti (tramite le causali di magazzino) alla Contabilità analitica 'Duplice contabile' ed il documento risulta essere già contabilizzato")))
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ' After GestErr the function reaches its end and returns the Boolean default False.
            GestErr(ex, Me, "")
        End Try

    End Function
    Public Overridable Function TestPreCancellaTestmag_GPV() As Boolean
        Try
            ' When bCancDaGPV is set, every point-of-sale check is skipped.
            If bCancDaGPV Then Return True
            ' Only documents whose dttETC row 0 has tm_retail "S" are checked.
            If NTSCStr(dttETC.Rows(0).Item("tm_retail")) = "S" Then

                '-Verifica Gift Card
                If oCldBoll.VerificaMovimentoGiftCard(NTSCStr(dttET.Rows(0).Item("codditt")), NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                        NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                         NTSCInt(dttET.Rows(0).Item("et_numdoc"))) = False Then

                    ' This is reached when VerificaMovimentoGiftCard returns False for the key
                    ' made of codditt, tipork, anno, serie and numdoc.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130124073031409419, "Nel documento è stata rilevata una Gift Card. Per procedere alla sua cancellazione è necessario usare il programma 'Gestione Punto Vendita'.")))
                    Return False
                End If


                '-Verifica Movimenti punti
                If oCldBoll.VerificaMovimentoPunti(NTSCStr(dttET.Rows(0).Item("codditt")), NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                        NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                         NTSCInt(dttET.Rows(0).Item("et_numdoc"))) = False Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130124087643524037, "Il documento movimenta dei punti. Per procedere alla sua cancellazione è necessario usare il programma 'Gestione Punto Vendita'.")))
                    Return False
                End If
                'SE HA STAMPATO LO SCONTRINO NON PUO' PIU' CANCELLARE
                If NTSCStr(dttETC.Rows(0).Item("tm_scostp")) = "S" AndAlso NTSCInt(oCldBoll.GetSettingBus("BSREGSRE", "OPZIONI", ".", "BloccaDocSeScontrinoStampato", "0", ".", "0")) <> 0 Then
                    ' A printed receipt blocks only when BloccaDocSeScontrinoStampato under
                    ' BSREGSRE/OPZIONI reads nonzero. Its default "0" allows the deletion.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132211304935156886, "Non è possibile cancellare il documento perchè è stato stampato lo scontrino.")))
                    Return False
                End If
                'SE IL DOCUMENTO E' DENTRO UNA CHIUSURA ALLORA NON E' POSSIBILE CANCELLARLO.
                If NTSCInt(dttETC.Rows(0).Item("tm_progchiu")) > 0 AndAlso NTSCInt(oCldBoll.GetSettingBus("BSREGSRE", "OPZIONI", ".", "BloccoDocumentiInChiusura", "0", ".", "0")) <> 0 Then
                    ' A positive tm_progchiu blocks only when BloccoDocumentiInChiusura reads
                    ' nonzero.
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132586362999390575, "Il documento è già stato incluso in una chiusura di cassa. Cancellazione non ammessa.")))
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' As in the check above, an exception leads to the default return value False.
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function TestPreCancellaTestmag_ACCONTI() As Boolean

        Try
            'verifichiamo se ci sono fatture di acconto
            If oCldBoll.FatturaDiAccontoPresenteInTabellaACCONTI(strDittaCorrente, dttET.Rows(0)) Then
                ' The MSG_NOYES event carries the user's answer back in RetValue once
                ' ThrowRemoteEvent returns. Only "NO" blocks, and any other reply goes on to
                ' return True.
                Dim oRetValue As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 132654556831398246, "Attenzione!" & vbCrLf & "La fattura di acconto che si vuole cancellare è referenziata in tabella ACCONTI." & vbCrLf & "Premendo 'Sì' tali riferimenti andranno persi." & vbCrLf & "Proseguire?"))
                ThrowRemoteEvent(oRetValue)
                If oRetValue.RetValue = "NO" Then Return False
            End If
            Return True
        Catch errore As Exception
            GestErr(errore, Me, "")
            ' Unlike the other two checks, this one returns False explicitly after an error.
            Return False
        End Try
    End Function
End Class
