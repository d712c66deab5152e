Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__APP
Imports SytaVan.CLA__APP
Imports SytaVan.CLA_SQL
Imports SytaVan.CLE__UTIL
Imports SytaVan.CLN__CFG

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN


#Region "Declarations"

     'Dichiarazione Classi Layer Dati

#End Region


    ''' <summary>
    ''' Formats a decimal as hours, separator, then the first four fraction digits in two pairs,
    ''' with no base-60 conversion: 7.5 gives "07,5000" and 7.1234 gives "07,1234" when the
    ''' separator is a comma.
    ''' </summary>
    Public Overridable Function ConvOraDblStr(ByVal dOra60 As Decimal) As String

        Dim nOra60, strOra60, strPoMi, nOraDefinitivo As String
        Dim nOra, nOra60Ex, nPoMiEx As Integer
        Dim nMinEx As Decimal
        Dim strSeparatore As String = ""
        ConvOraDblStr = ""

        Try

            ' The same culture separator is used to find the fraction in the NTSCStr text and to
            ' build the result, so both depend on the current thread culture.
            strSeparatore = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator  ' per corretta formattazione


            'INSERISCO IL SEPARATORE NEL CASO VALGA ZERO
            If NTSCDec(dOra60) = 0 Or dOra60 = 0 Then
                ' Zero returns "00" plus separator plus "0000".
                ConvOraDblStr = "00" + strSeparatore + "0000"
                Exit Function
            End If

            'INSERISCO IL SEPARATORE NEL CASO NON CI SIA
            If InStr(NTSCStr(dOra60), strSeparatore) = 0 Then
                ' Text without a separator is returned as it is, plus separator and "0000", with
                ' no zero padding on the hours.
                ConvOraDblStr = NTSCStr(dOra60) + strSeparatore + "0000"
                Exit Function
            End If

            ''''''''''SEPARO LE ORE DAI DECIMALI''''''''''''''''''
            'ORE
            nOra60Ex = NTSCInt(Mid(NTSCStr(dOra60), 1, InStr(NTSCStr(dOra60), Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator) - 1))
            'MINUTI E POSIZIONE MINUTI
            nMinEx = ArrDbl(NTSCDec(CDbl(dOra60 - NTSCDec(nOra60Ex)) + 0.0000000001) * 100, 2)

            ' The whole part of nMinEx holds the first two fraction digits. The next line takes
            ' the following two, and later digits are rounded away.
            nOra = NTSCInt(Floor(nMinEx))
            nPoMiEx = NTSCInt(ArrDbl(NTSCDec(CDbl(nMinEx - NTSCDec(nOra)) + 0.0000000001) * 100, 0))

            'COSTRUISCO IL VALORE DEFINITIVO
            strOra60 = NTSCStr(nOra60Ex)
            ' Only single-digit hours get a leading zero. Hours of 100 or more stay as they are.
            If Len(strOra60) = 1 Then strOra60 = "0" & strOra60

            strPoMi = NTSCStr(nOra)
            If Len(strPoMi) = 1 Then strPoMi = "0" & strPoMi

            nOraDefinitivo = NTSCStr(nPoMiEx)
            If Len(nOraDefinitivo) = 1 Then nOraDefinitivo = "0" & nOraDefinitivo

            'COSTRUISCO LA STRINGA DI RITORNO
            nOra60 = strOra60 + strSeparatore + strPoMi + nOraDefinitivo


            'ELABORAZIONE TERMINATA
            Return nOra60

        Catch Exception As System.Exception
            ' When the error is not rethrown, the function returns the empty string set at the
            ' start.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Computes a material row number between strMd_riga and the following row, asks for an
    ''' article, optionally warns on duplicates, then inserts. dRiga is set before the checks, so
    ''' the caller receives it even when False is returned.
    ''' </summary>
    Public Overridable Function RigheInserisciMovdis(ByVal stredCoddb As String, ByVal strMd_riga As String, ByRef dRiga As Decimal, ByVal strArticolo As String) As Boolean


        Dim ds As DataSet = Nothing
        Dim ev As NTSEventArgs = Nothing
        Dim dRigaIniziale, dMovdisRighe As Decimal

        Try

            'SELECT PER DETERMINARE MEDIA TRA RIGA ATTUALE E RIGA SUCCESSIVA

            'inserito dBAse per apice
            oCldDiba.RigheInserisciMovdisGetMovdis(strDittaCorrente, stredCoddb, strMd_riga, ds)

            dRigaIniziale = NTSCDec(strMd_riga)
            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                dMovdisRighe = NTSCDec(ds.Tables("MOVDIS").Rows(0).Item("md_riga"))

                ' Midpoint between the selected row and the row returned after it, rounded to 4
                ' decimals: rows 10 and 20 give 15. Once two rows are 0.0001 apart, the rounded
                ' midpoint equals one of them.
                dRiga = ArrDbl(CDec(dRigaIniziale + dMovdisRighe) / CDec(2), 4)

            Else
                ' With no row returned, the new number is half the selected one: "10" gives 5.
                dRiga = ArrDbl(CDec(dRigaIniziale / CDec(2)), 4)
            End If

            'SELECT PER VERIFICARE SE LA RIGA E' GIA' PRESENTE IN MOVDIS, se è presente diamo errore
            'inserito dBase per apice
            oCldDiba.RigheInserisciMovdisGetMovdis2(strDittaCorrente, stredCoddb, dRiga, ds)


            ' Catches the case where the rounded midpoint already exists, so two rows never share
            ' a number.
            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                ev = New NTSEventArgs("", oApp.Tr(Me, 128795965904798404, "Non si possono inserire più righe in questo punto"))
                ThrowRemoteEvent(ev)
                Return False
            End If

            ' stredCodFi is read right after this event, so the article chosen through it must be
            ' stored there before the event returns. An empty code ends without inserting and
            ' without a message.
            Me.ThrowRemoteEvent(New NTSEventArgs("ZOOMARTIC:", ""))

            If stredCodFi = "" Then Return False

            'VOCE NUOVA DELLA DISTINTA IL FIGLIO E' VUOTO, PERTANTO DICHIARO LA RIGA SENZA FARE NESSUN CONTROLLO

            If Len(stredCodFi) = 0 Then

            Else
                'VERIFICA O NO PRESENZA DI RECORD DUPLICATI
                If bControllaMaterialeEsistente = True Then
                    oCldDiba.GetRecDuplicati(strDittaCorrente, stredCoddb, stredCodFi, ds)

                    If ds.Tables("MOVDIS").Rows.Count > 0 Then
                        If NTSCInt(ds.Tables("MOVDIS").Rows(0).Item("totale")) > 0 Then
                            'WARNING
                            ev = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128968090439360304, "Articolo '|" & stredCodFi & "|' già presente (riga n° |" & NTSCDec(ds.Tables("MOVDIS").Rows(0).Item("RIGA")) & "|) e valido in Distinta Base." & vbCrLf & "Proseguire comunque?"))

                            ThrowRemoteEvent(ev)
                            ' Only an explicit "YES" continues. Any other answer cancels the
                            ' insert.
                            If ev.RetValue <> "YES" Then
                                Return False
                            End If

                        End If
                    End If

                End If

                'AGGIUNTA RIGA
                oCldDiba.RigheInserisciMovdis(strDittaCorrente, stredCoddb, dRiga, stredCodFi, strMd_riga, strArticolo)
                oCldDiba.ValCodiceDb(stredCodFi, strDittaCorrente, "ARTICO", "S", strlbDesFi, Nothing, "", "", "")
            End If

            'CODICE COMPLETATO CON SUCCESSO SE NON HO TROVATO ALCUN ERRORE NELLA ELABORAZIONE
            Return True

        Catch Exception As System.Exception
            ' When the error is not rethrown, the function falls through and returns False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Overload that passes 0 as the row. The row number computed by the other overload is not
    ''' handed back.
    ''' </summary>
    Public Overridable Function RigheInserisciCicli(ByVal stredCoddb As String, ByVal strDd_riga As String) As Boolean

        Try

            'TENTA INSERIMENTO RIGA
            If Not RigheInserisciCicli(stredCoddb, strDd_riga, 0) Then Return False

            'CODICE COMPLETATO CON SUCCESSO SE NON HO TROVATO ALCUN ERRORE NELLA ELABORAZIONE
            Return True

        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    Public Overridable Function RigheInserisciCicli(ByVal stredCoddb As String, ByVal strDd_riga As String, ByRef dRiga As Decimal) As Boolean

        Dim ds As DataSet = Nothing
        Dim ev As NTSEventArgs = Nothing
        Dim dRigaIniziale, dCicliRighe As Decimal

        Try

            Dim oOut As Object = Nothing
            ' The order in oIn must match the parameter order, because index 2 is read back into
            ' dRiga when a custom implementation handles the call.
            Dim oIn As New ArrayList(New Object() {stredCoddb, strDd_riga, dRiga})
            If CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod(), oIn, oOut) Then
                dRiga = NTSCDec(oIn(2))
                Return CBool(oOut)
            End If


            'SELECT PER DETERMINARE MEDIA TRA RIGA ATTUALE E RIGA SUCCESSIVA
            'inserito dBAse per apice
            oCldDiba.RigheInserisciCicliGetCicli(strDittaCorrente, stredCoddb, strDd_riga, ds)

            dRigaIniziale = NTSCDec(strDd_riga)
            If ds.Tables("CICLI").Rows.Count > 0 Then
                dCicliRighe = NTSCDec(ds.Tables("CICLI").Rows(0).Item("dd_riga"))

                ' Same midpoint rule as for materials: dd_riga 30 and 40 give 35.
                dRiga = ArrDbl(CDec(dRigaIniziale + dCicliRighe) / CDec(2), 4)

            Else
                dRiga = ArrDbl(CDec(dRigaIniziale / CDec(2)), 4)
            End If

            'SELECT PER VERIFICARE SE LA RIGA E' GIA' PRESENTE IN CICLI, se è presente diamo errore
            'inserito dBase per apice
            oCldDiba.RigheInserisciCicliGetCicli2(strDittaCorrente, stredCoddb, dRiga, ds)

            If ds.Tables("CICLI").Rows.Count > 0 Then
                ev = New NTSEventArgs("", oApp.Tr(Me, 128795962805243419, "Non si possono inserire più righe in questo punto"))
                ThrowRemoteEvent(ev)
                Return False
            End If


            'AGGIUNTA RIGA
            oCldDiba.RigheInserisciCicli(strDittaCorrente, stredCoddb, dRiga, strDd_riga)

            'CODICE COMPLETATO CON SUCCESSO SE NON HO TROVATO ALCUN ERRORE NELLA ELABORAZIONE
            Return True

        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Same row computation and checks as RigheInserisciMovdis, but nothing is inserted. True means
    ''' the number in dRiga and the article in stredCodFi may be used.
    ''' </summary>
    Public Overridable Function RigheVuoteMovdis(ByVal stredCoddb As String, ByVal strMd_riga As String, ByRef dRiga As Decimal) As Boolean

        Dim ds As DataSet = Nothing
        Dim ev As NTSEventArgs = Nothing
        Dim dRigaIniziale, dMovdisRighe As Decimal

        Try
            oCldDiba.RigheVuoteMovdisGetMovdis(strDittaCorrente, stredCoddb, strMd_riga, ds)

            dRigaIniziale = NTSCDec(strMd_riga)
            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                dMovdisRighe = NTSCDec(ds.Tables("MOVDIS").Rows(0).Item("md_riga"))

                dRiga = ArrDbl(CDec(dRigaIniziale + dMovdisRighe) / CDec(2), 4)

            Else
                dRiga = ArrDbl(CDec(dRigaIniziale / CDec(2)), 4)
            End If


            'VERIFICA SE LA RIGA E' GIA' PRESENTE IN MOVDIS, se è presente avverte
            'inserito dBase per apice
            oCldDiba.RigheVuoteMovdisGetMovdis2(strDittaCorrente, stredCoddb, dRiga, ds)

            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                ev = New NTSEventArgs("", oApp.Tr(Me, 128796026996910323, "Non si possono inserire più righe in questo punto"))
                ThrowRemoteEvent(ev)
                Return False
            End If


            Me.ThrowRemoteEvent(New NTSEventArgs("ZOOMARTIC:", ""))

            If stredCodFi = "" Then Return False

            'VERIFICA O NO PRESENZA DI RECORD DUPLICATI
            If bControllaMaterialeEsistente = True Then
                oCldDiba.GetRecDuplicati(strDittaCorrente, stredCoddb, stredCodFi, ds)

                If ds.Tables("MOVDIS").Rows.Count > 0 Then
                    If NTSCInt(ds.Tables("MOVDIS").Rows(0).Item("totale")) > 0 Then
                        'WARNING
                        ev = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128968079018931858, "Articolo '|" & stredCodFi & "|' già presente (riga n° |" & NTSCDec(ds.Tables("MOVDIS").Rows(0).Item("RIGA")) & "|) e valido in Distinta Base." & vbCrLf & "Proseguire comunque?"))

                        ThrowRemoteEvent(ev)
                        If ev.RetValue <> "YES" Then
                            Return False
                        End If

                    End If
                End If
            End If


            'CODICE COMPLETATO CON SUCCESSO SE NON HO TROVATO ALCUN ERRORE NELLA ELABORAZIONE
            Return True

        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Only checks that the midpoint row is free in the cycles. dRiga is passed by value, so the
    ''' computed number stays inside this method.
    ''' </summary>
    Public Overridable Function RigheVuoteCicli(ByVal stredCoddb As String, ByVal strDd_riga As String, ByVal dRiga As Decimal) As Boolean


        Dim ds As DataSet = Nothing
        Dim ev As NTSEventArgs = Nothing
        Dim dRigaIniziale, dCicliRighe As Decimal

        Try

            'SELECT PER DETERMINARE MEDIA TRA RIGA ATTUALE E RIGA SUCCESSIVA
            'inserito dBase per apice
            oCldDiba.RigheVuoteCicliGetCicli(strDittaCorrente, stredCoddb, strDd_riga, ds)

            dRigaIniziale = NTSCDec(strDd_riga)
            If ds.Tables("CICLI").Rows.Count > 0 Then
                dCicliRighe = NTSCDec(ds.Tables("CICLI").Rows(0).Item("dd_riga"))

                dRiga = ArrDbl(CDec(dRigaIniziale + dCicliRighe) / CDec(2), 4)

            Else
                dRiga = ArrDbl(CDec(dRigaIniziale / CDec(2)), 4)
            End If


            'SELECT PER VERIFICARE SE LA RIGA E' GIA' PRESENTE IN CICLI, se è presente diamo errore
            'inserito dBase per apice
            oCldDiba.RigheVuoteCicliGetCicli2(strDittaCorrente, stredCoddb, dRiga, ds)

            If ds.Tables("CICLI").Rows.Count > 0 Then
                ev = New NTSEventArgs("", oApp.Tr(Me, 128796027038472823, "Non si possono inserire più righe in questo punto"))
                ThrowRemoteEvent(ev)
                Return False
            End If


            'CODICE COMPLETATO CON SUCCESSO SE NON HO TROVATO ALCUN ERRORE NELLA ELABORAZIONE
            Return True

        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Must pass before InserisciDaCommessaMovdis. A target filter that already has materials
    ''' returns False, so no copy is made over them.
    ''' </summary>
    Public Overridable Function InserisciDaCommessaMovdisCheckComm(ByVal stredFilComm As String, ByVal stredCoddb As String) As Boolean

        Dim ds As DataSet = Nothing
        Try

            'ROUTINE COMMESSA/FILTRO ABBINATO IN MOVDIS
            oCldDiba.InserisciDaCommessaMovdisCheckComm(strDittaCorrente, stredFilComm, stredCoddb, ds)


            'SE RECORDS GIA' PRESENTI ALLORA CARICO DIVERSO, NON DUPLICO
            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                ' !! non si possono inserire
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128796117562344374, "Impossibile effettuare la Duplicazione. Nessun Materiale deve essere associato alla Distinta con Filtro Commessa '|" & stredFilComm & "|'.")))

                Return False
            End If


            'TUTTO OK POSSO RICHIAMARE ROUTINE DUPLICA CICLI
            Return True


        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try


    End Function

    ''' <summary>
    ''' Copies the material rows selected by stredCoddb and nComm into filter stredFilComm. nComm
    ''' and nIncrementaContatoreRiga must be set beforehand.
    ''' </summary>
    Public Overridable Function InserisciDaCommessaMovdis(ByVal stredFilComm As String, ByVal stredCoddb As String) As Boolean

        Dim ds As DataSet = Nothing
        Dim dsRighe As DataSet = Nothing
        Dim ds1 As DataSet = Nothing

        Dim dRiga, dRigaNEntra As Decimal
        Dim nm As Integer

        Try

            'VALUTA RIGA SUCCESSIVA PER AVERE RIGA SU CUI DOVRO' CICLARE PER DUPLICARE
            'SELECT PER DETERMINARE RIGATA D INIZIO CICLO DI RICERCA MOVDIS
            oCldDiba.InserisciDaCommessaMovdisSelect(strDittaCorrente, stredCoddb, nComm, dsRighe, ds)

            ' Rows(0) is read without a count check. An empty result raises an exception, which
            ' ends in the error handler below.
            dRiga = NTSCDec(dsRighe.Tables("MOVDIS").Rows(0).Item("md_riga"))

            ' A fractional starting row is raised to the next whole number, and Fix then drops any
            ' fraction left.
            If NTSCInt(dRiga) < dRiga Then
                dRiga = NTSCInt(dRiga) + 1
            End If

            'SE RECORDS GIA' PRESENTI ALLORA CARICO DIVERSO, NON DUPLICO
            If ds.Tables("MOVDIS").Rows.Count > 0 Then
                'DEFINISCO RIGA INIZIALE
                dRigaNEntra = Fix(dRiga) + nIncrementaContatoreRiga

                For nm = 0 To ds.Tables("MOVDIS").Rows.Count - 1
                    'AGGIUNTA RIGA
                    oCldDiba.InserisciDaCommessaMovdisInsert(strDittaCorrente, stredFilComm, dRigaNEntra, ds.Tables("MOVDIS").Rows(nm))

                    'MEMORIZZO LE VARIABILI DA AGGIUNGERE IN ALBERO
                    strCommMd_codfigli = NTSCStr(ds.Tables("MOVDIS").Rows(nm).Item("md_codfigli"))
                    strCommAr_descr = NTSCStr(ds.Tables("MOVDIS").Rows(nm).Item("ar_descr"))
                    dCommRiga = dRigaNEntra

                    'AGGIUNGO LA RIGA ALL'ALBERO DIBA
                    ThrowRemoteEvent(New NTSEventArgs("NODOTREEV:", ""))

                    dRigaNEntra += nIncrementaContatoreRiga
                Next

            Else
                ' DOVREBBE AVERE AMBE LE DISTINTA CON MINIMO UNA RIGA IN CUI CICLARE E INSERIRE NUOVO CICLO
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128796146294118386, "Impossibile effettuare la Duplicazione. Nessun Materiale associato alla commessa di Origine.")))
                Return False
            End If


            'TUTTO OK POSSO RICHIAMARE ROUTINE DUPLICA CICLI
            Return True


        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Must pass before InserisciDaCommessaCicli. A target filter that already has cycle rows
    ''' returns False.
    ''' </summary>
    Public Overridable Function InserisciDaCommessaCicliCheckComm(ByVal stredFilComm As String, ByVal stredCoddb As String) As Boolean

        Dim ds As DataSet = Nothing
        Try

            'ROUTINE COMMESSA/FILTRO ABBINATO IN CICLI
            oCldDiba.InserisciDaCommessaCicliCheckComm(strDittaCorrente, stredFilComm, stredCoddb, ds)


            'SE RECORDS GIA' PRESENTI ALLORA CARICO DIVERSO, NON DUPLICO
            If ds.Tables("CICLI").Rows.Count > 0 Then
                ' !! non si possono inserire
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128796149936040002, "Impossibile effettuare la Duplicazione. Nessuna Fase di lavorazione deve essere associato alla Distinta con Filtro Commessa |'" & stredFilComm & "|'.")))
                Return False
            End If


            'TUTTO OK POSSO RICHIAMARE ROUTINE DUPLICA CICLI
            Return True


        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try


    End Function

    ''' <summary>
    ''' Copies the cycle rows selected by stredCoddb and nComm into filter stredFilComm, numbered
    ''' with the same start and step rule as the materials.
    ''' </summary>
    Public Overridable Function InserisciDaCommessaCicli(ByVal stredFilComm As String, ByVal stredCoddb As String) As Boolean

        Dim ds As DataSet = Nothing
        Dim dsRighe As DataSet = Nothing
        Dim ds1 As DataSet = Nothing

        Dim dRiga, dRigaNEntra As Decimal
        Dim nc As Integer

        Try

            'VALUTA RIGA SUCCESSIVA PER AVERE RIGA SU CUI DOVRO' CICLARE PER DUPLICARE
            'SELECT PER DETERMINARE RIGATA DR INIZIO CICLO DI RICERCA CICLI
            oCldDiba.InserisciDaCommessaCicliSelect(strDittaCorrente, stredCoddb, nComm, dsRighe, ds)

            dRiga = NTSCDec(dsRighe.Tables("CICLI").Rows(0).Item("dd_riga"))

            If NTSCInt(dRiga) < dRiga Then
                dRiga = NTSCInt(dRiga) + 1
            End If


            'SE RECORDS GIA' PRESENTI ALLORA CARICO DIVERSO, NON DUPLICO
            If ds.Tables("CICLI").Rows.Count > 0 Then

                'DEFINISCO RIGA INIZIALE
                dRigaNEntra = Fix(dRiga) + nIncrementaContatoreRiga

                For nc = 0 To ds.Tables("CICLI").Rows.Count - 1
                    'AGGIUNTA RIGA
                    oCldDiba.InserisciDaCommessaCicliInsert(strDittaCorrente, stredFilComm, dRigaNEntra, ds.Tables("CICLI").Rows(nc))

                    dRigaNEntra += nIncrementaContatoreRiga
                Next

            Else
                'DOVREBBE AVERE AMBE LE DISTINTA CON MINIMO UNA RIGA IN CUI CICLARE E INSERIRE NUOVO CICLO
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128796152921234462, "Impossibile effettuare la Duplicazione. Nessuna Fase di lavorazione associata alla commessa di Origine.")))
                Return False
            End If


            'TUTTO OK POSSO RICHIAMARE ROUTINE DUPLICA CICLI
            Return True


        Catch Exception As System.Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Exception, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Exception, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

End Class
