' Copies an order header onto a delivery note header, builds the lot and serial unloading records
' for the materials of an order row, generates serial numbers from counters and writes one
' fixed-width label record per serial to a text file that a semaphore file guards. Data reads and
' writes go through oCldAvst, while the class fields lIITTartico and bModificaMateriali carry
' state across the steps of CompilaLottiMatricoleScarichi. GeneraMatricole calls
' GeneraFileStampaMatricola once for each serial it creates when label printing is requested.
' Every method handles errors the same way: GestErrorCallThrow picks between throwing an
' NTSException and raising a remote event.
Imports System.Data.Common
Imports Microsoft.VisualBasic
Imports System.IO

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__DOCU
Imports SytaVan.CLE__LMAG
Imports SytaVan.CLDDBAVST
Imports SytaVan.CLERDSTD
Imports SytaVan.CLDRDSTD
Imports SytaVan.CLE__CLDP

Partial Public Class CLEDBAVST
	Inherits CLE__BASN
	'Variabili del programmatore:
#Region "Declaration"
#End Region
    ''' <summary>
    ''' Copies the order header row dtrTestord into the first row of oCleBoll.dttET, one column at a
    ''' time, and returns True when every assignment succeeds.
    ''' </summary>
    Public Overridable Function SettaTestataT(ByVal dtrTestord As DataRow, ByRef oCleBoll As CLEVEBOLL, _
                                             ByVal strSerieDoc As String, ByVal lNumT As Integer, ByVal nCausale As Integer, ByVal nCauscap As Integer) As Boolean
        'Funzione che aggiorna la tabella piana TTMGDOCU con quei dati del Documento relativi al MG che non possono essere gestiti tramite Assegna()
        'Viene chiamata prima delle query base dell'esecuzione della Scrittura del Documento.
        'Hook Aggiornamento dati su TTMGDOCU
        Dim dttTestdoc As New DataTable
		Try

            With dtrTestord
                ' Only row 0 of dttET is written, so the caller must supply a table that already
                ' holds its header row or the assignment fails and goes to the Catch.
                oCleBoll.dttET.Rows(0)("et_conto") = .Item("td_conto")
                oCleBoll.dttET.Rows(0)("et_tipobf") = .Item("td_tipobf")
                oCleBoll.dttET.Rows(0)("et_magaz") = .Item("td_magaz")
                oCleBoll.dttET.Rows(0)("et_magaz2") = .Item("td_magaz2")
                oCleBoll.dttET.Rows(0)("et_conto2") = .Item("td_conto")
                oCleBoll.dttET.Rows(0)("et_riferim") = .Item("td_riferim")
                oCleBoll.dttET.Rows(0)("et_codpaga") = .Item("td_codpaga")
                oCleBoll.dttET.Rows(0)("et_datapag") = .Item("td_datapag")
                oCleBoll.dttET.Rows(0)("et_codagen") = .Item("td_codagen")
                oCleBoll.dttET.Rows(0)("et_listino") = .Item("td_listino")
                oCleBoll.dttET.Rows(0)("et_scont1") = .Item("td_scont1")
                oCleBoll.dttET.Rows(0)("et_scont2") = .Item("td_scont2")
                oCleBoll.dttET.Rows(0)("et_scopag") = .Item("td_scopag")
                oCleBoll.dttET.Rows(0)("et_bolli") = .Item("td_bolli")
                oCleBoll.dttET.Rows(0)("et_speinc") = .Item("td_speinc")
                oCleBoll.dttET.Rows(0)("et_speacc") = .Item("td_speacc")
                oCleBoll.dttET.Rows(0)("et_speaccv") = .Item("td_speaccv")
                oCleBoll.dttET.Rows(0)("et_valuta") = .Item("td_valuta")
                oCleBoll.dttET.Rows(0)("et_cambio") = .Item("td_cambio")
                oCleBoll.dttET.Rows(0)("et_scorpo") = .Item("td_scorpo")
                oCleBoll.dttET.Rows(0)("et_acuradi") = .Item("td_acuradi")
                oCleBoll.dttET.Rows(0)("et_vettor") = .Item("td_vettor")
                oCleBoll.dttET.Rows(0)("et_aspetto") = .Item("td_aspetto")
                oCleBoll.dttET.Rows(0)("et_caustra") = .Item("td_caustra")
                oCleBoll.dttET.Rows(0)("et_impprov") = .Item("td_impprov")
                oCleBoll.dttET.Rows(0)("et_totprov") = .Item("td_totprov")
                oCleBoll.dttET.Rows(0)("et_totdoc") = .Item("td_totdoc")
                oCleBoll.dttET.Rows(0)("et_pagato") = .Item("td_pagato")
                oCleBoll.dttET.Rows(0)("et_abbuono") = .Item("td_abbuono")
                oCleBoll.dttET.Rows(0)("et_totomag") = .Item("td_totomag")
                oCleBoll.dttET.Rows(0)("et_annpar") = .Item("td_annpar")
                oCleBoll.dttET.Rows(0)("et_alfpar") = .Item("td_alfpar")
                oCleBoll.dttET.Rows(0)("et_numpar") = .Item("td_numpar")
                oCleBoll.dttET.Rows(0)("et_porto") = .Item("td_porto")
                oCleBoll.dttET.Rows(0)("et_codese") = .Item("td_codese")
                oCleBoll.dttET.Rows(0)("et_coddest") = .Item("td_coddest")
                oCleBoll.dttET.Rows(0)("et_flspinc") = .Item("td_flspinc")
                oCleBoll.dttET.Rows(0)("et_flboll") = .Item("td_flboll")
                oCleBoll.dttET.Rows(0)("et_coddest2") = .Item("td_coddest2")
                oCleBoll.dttET.Rows(0)("et_codagen2") = .Item("td_codagen2")
                oCleBoll.dttET.Rows(0)("et_totprov2") = .Item("td_totprov2")
                oCleBoll.dttET.Rows(0)("et_note") = .Item("td_note")
                ' The causal codes come from the parameters rather than from the order row, so the
                ' caller decides them for the delivery note.
                oCleBoll.dttET.Rows(0)("et_causale") = nCausale
                oCleBoll.dttET.Rows(0)("et_codcena") = .Item("td_codcena")
                oCleBoll.dttET.Rows(0)("et_codaspe") = .Item("td_codaspe")
                oCleBoll.dttET.Rows(0)("et_abi") = .Item("td_abi")
                oCleBoll.dttET.Rows(0)("et_cab") = .Item("td_cab")
                oCleBoll.dttET.Rows(0)("et_datpar") = .Item("td_datpar")
                oCleBoll.dttET.Rows(0)("et_commeca") = .Item("td_commeca")
                oCleBoll.dttET.Rows(0)("et_subcommeca") = .Item("td_subcommeca")
                oCleBoll.dttET.Rows(0)("et_magimp") = .Item("td_magimp")
                oCleBoll.dttET.Rows(0)("et_banc1") = .Item("td_banc1")
                oCleBoll.dttET.Rows(0)("et_banc2") = .Item("td_banc2")
                oCleBoll.dttET.Rows(0)("et_flevas") = .Item("td_flevas")
                oCleBoll.dttET.Rows(0)("et_causcap") = nCauscap
                ' The update stamp is the local time at the moment of copying, not a value taken
                ' from the order.
                oCleBoll.dttET.Rows(0)("et_ultagg") = Now
                oCleBoll.dttET.Rows(0)("et_vettor2") = .Item("td_vettor2")
                oCleBoll.dttET.Rows(0)("et_bolliv") = .Item("td_bolliv")
                oCleBoll.dttET.Rows(0)("et_speincv") = .Item("td_speincv")
                oCleBoll.dttET.Rows(0)("et_ccambiati") = .Item("td_ccambiati")
                oCleBoll.dttET.Rows(0)("et_speimb") = .Item("td_speimb")
                oCleBoll.dttET.Rows(0)("et_speimbv") = .Item("td_speimbv")
                oCleBoll.dttET.Rows(0)("et_codbanc") = .Item("td_codbanc")
            End With
            Return True
        Catch ex As Exception
            ' When the error is not rethrown, it is raised as a remote event and the function
            ' returns False, so callers must check the result.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the temporary TTARTICO rows for the lot or serial articles of an origin order row,
    ''' asks the interface through the "FORMSLOMA:" event to let the user work on them, then writes
    ''' the resulting lots and serials into dsLotto.
    ''' </summary>
    Public Overridable Function CompilaLottiMatricoleScarichi(ByVal strChiamante As String, _
                                                    ByVal nAnnoU As Integer, ByVal strSerieU As String, ByVal lNumdocU As Integer, ByVal strTipork As String, _
                                                    ByVal strDitta As String, ByVal lIITTMovmatr As Integer, ByVal lIIMotrans As Integer, _
                                                    ByVal nIncremContatoreRiga As Integer, ByRef dsLotto As DataSet, _
                                                    ByVal lMmrigaT As Integer, _
                                                    ByVal nAnnoOr As Integer, ByVal strSerieOr As String, ByVal lNumOr As Integer, ByVal lRigaOr As Integer) As Boolean
        'Gestione Matr./Lotti con Doppia Unita' di Misura
        'causale materiali: creazione tabella dei lotti/matricole da associare al caricamento materiali, da FORMSLOMA 
        Dim dsArtico As DataSet = Nothing
        Try
            'inz
            Dim bTTArtico As Boolean = False

            'Recupero informazioni dell'articolo utilizzato per il documento
            If oCldAvst.CompilaLottiMatricoleScarichiGetArtico(strDitta, lIIMotrans, nAnnoOr, strSerieOr, lNumOr, lRigaOr, dsArtico) = False Then
                ' A False from the data-layer read aborts here before any temporary table is
                ' touched.
                Return False
            End If

            'Lotti e Matricole su Articolo 
            If dsArtico.Tables("ARTICO").Rows.Count = 0 Then
                'There are not articles that are managed with lots/serials
                Return True
            End If

            ' The TTARTICO instance id is obtained and its rows are cleared before filling, so
            ' rows left by an earlier call cannot mix with this one.
            lIITTartico = oCldAvst.GetTblInstId("TTARTICO", False)
            oCldAvst.ResetTblInstId("TTARTICO", False, lIITTartico)

            For i As Integer = 0 To dsArtico.Tables("ARTICO").Rows.Count - 1
                Dim dtrArtico As DataRow = dsArtico.Tables("ARTICO").Rows(i)

                ' By default each article gets one iteration. A serial-managed article on a "U"
                ' document gets one iteration per unit of mo_quant instead.
                Dim lQtaScaricoIniziale As Integer = 1
                Dim dQtaGestione As Decimal

                If NTSCStr(dtrArtico.Item("ar_gestmatr")) = "S" And strTipork = "U" Then
                    ' mo_quant goes through ArrDblEcc with 0 and is then converted to an integer
                    ' to give the iteration count. For example, a quantity of 3 gives three
                    ' iterations.
                    lQtaScaricoIniziale = NTSCInt(ArrDblEcc(NTSCDec(dtrArtico.Item("mo_quant")), 0))
                End If

                'caricamento automatico
                For j As Integer = 1 To lQtaScaricoIniziale   'In standard docking viene preso il primo della griglia automaticamente

                    ' The remaining quantity shrinks as j grows. With mo_quant 3 it is 3, 2 and 1
                    ' on the three passes, and the next check reduces each pass to 1. In the
                    ' single-pass case the row gets the whole quantity, for example 2.5.
                    dQtaGestione = ArrDbl(NTSCDec(dtrArtico.Item("mo_quant")) - j + 1, 3)

                    ' Each serial-managed unit on a "U" document is inserted as its own row with
                    ' quantity 1.
                    If dQtaGestione > 1 And NTSCStr(dtrArtico.Item("ar_gestmatr")) = "S" And strTipork = "U" Then
                        dQtaGestione = 1
                    End If

                    ' On "T" documents, articles that have serials but no lots are left out,
                    ' following the comment below.
                    If strTipork = "T" And NTSCStr(dtrArtico.Item("ar_gestmatr")) = "S" And NTSCStr(dtrArtico.Item("ar_geslotti")) = "N" Then
                        'ordine di trasformazione -> non gestisco i lotti/matricole su Articolo (gestiti gia' nell'ordine origine del sottopadre)
                        Continue For
                    End If

                    ' Set only when at least one row is inserted. If every row was skipped, the
                    ' method returns True without raising the event.
                    bTTArtico = True

                    ' j is passed as the progressive of the row within the article.
                    oCldAvst.CompilaLottiMatricoleScarichiInsertTTArtico(strDitta, lIITTartico, dQtaGestione, j, strTipork, _
                                                dsArtico.Tables("ARTICO").Rows(i), lMmrigaT)

                Next 'next j

            Next


            'UNA NUOVA TTARTICO
            If Not bTTArtico Then

                'There are not articles that are managed with lots/serials 
                Return True
            End If

            ' The flag is reset before the event so that the event handler can set it to record
            ' whether the materials were changed.
            bModificaMateriali = False
            Dim ev As NTSEventArgs = New NTSEventArgs("FORMSLOMA:", "")
            ThrowRemoteEvent(ev)
                ' A "NO" answer returns False before the temporary table is reset. Those rows stay
                ' until the next call clears them.
                If ev.RetValue = "NO" Then
                    Return False
                End If


            'Lotti e Matricole
            oCldAvst.CompilaLottiMatricoleScarichiAggProgressivi(strDitta, lIITTartico, strTipork, nAnnoU, strSerieU, lNumdocU, lIITTMovmatr, nIncremContatoreRiga, dsLotto)

            ' The temporary rows are cleared once the progressives have been written into dsLotto.
            oCldAvst.ResetTblInstId("TTARTICO", False, lIITTartico)

            ' AcceptChanges marks the dsLotto rows as unchanged, so a later save does not treat
            ' them as pending insertions.
            dsLotto.AcceptChanges()

            Return True

        Catch ex As Exception

            If GestErrorCallThrow() Then

                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))

            Else

                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

                ' Only the non-throwing branch returns False. The other branch leaves through the
                ' exception.
                Return False

            End If
        End Try
    End Function
    ''' <summary>
    ''' Creates one serial per whole unit of dQuant for a document row. Each serial is numbered from
    ''' a counter, its row is stored through oCldAvst, and a label is written for it when requested.
    ''' </summary>
    Public Overridable Sub GeneraMatricole(ByVal strCodart As String, ByVal dQuant As Decimal, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nRiga As Integer, ByVal strDatdoc As String, ByVal bStampaEtichette As Boolean, ByVal lIITTnnmatr As Integer, ByVal strDitta As String, ByVal lIITTMovmatrT As Integer)
        Dim dttMatric As New DataTable

        Try

            ' A zero or negative quantity creates nothing.
            If dQuant <= 0 Then Exit Sub

            'L'Articolo ha gestione automatica delle matricole?
            Dim bPeldatra As Boolean = NTSCInt(oCldAvst.GetSettingBus("Bsdbavmg", "Opzioni", ".", "bPeldatra", "0", " ", "0"))

            ' An article code that is not found ends the method without an error.
            If Not oCldAvst.ValCodiceDb(strCodart, strDitta, "ARTICO", "S", "", dttMatric, "", "", "") Then Exit Sub
            ' Articles without serial handling still get serials when bPeldatra is on and
            ' ar_critico is "S".
            If NTSCStr(dttMatric.Rows(0).Item("ar_gestmatr")) = "N" Then
                If bPeldatra And NTSCStr(dttMatric.Rows(0).Item("ar_critico")) = "S" Then
                Else : Exit Sub
                End If
            End If

            ' The quantity is reduced to a whole number by NTSCInt, so each whole unit gets one
            ' serial.
            dQuant = NTSCInt(dQuant)

            ' i runs in step with j and gives the progressive of each serial within the row.
            Dim i As Integer = 0

            For j As Integer = 1 To NTSCInt(dQuant)

                i = i + 1

                Dim strMatric As String

                If bPeldatra Then
                    ' The week number counts weeks starting on Monday, with week 1 being the week
                    ' that contains January 1.
                    Dim lNumSetti As Integer = DatePart("ww", NTSCDate(strDatdoc), FirstDayOfWeek.Monday, FirstWeekOfYear.Jan1)
                    Dim lAnnoMatr As Integer
                    ' A date in week 1 that falls on or before the date built from "07/01/" and
                    ' the document year takes its serial year from the previous year. Any other
                    ' date uses the year of the document.
                    If NTSCDate(strDatdoc) <= NTSCDate("07/01/" & Year(NTSCDate(strDatdoc))) And lNumSetti = 1 Then
                        lAnnoMatr = Year(NTSCDate(strDatdoc)) - 1
                    Else
                        lAnnoMatr = Year(NTSCDate(strDatdoc))
                    End If
                    ' With bPeldatra the "CQ" counter is kept per article and per serial year.
                    ' Reading it and then saving it with AggNuma moves it forward, so the next
                    ' serial gets a new number.
                    Dim lNuma As Integer = oCldAvst.LegNuma(strDitta, "CQ", strCodart, lAnnoMatr, True)
                    oCldAvst.AggNuma(strDitta, "CQ", strCodart, lAnnoMatr, lNuma, True, True, "", Nothing)
                    ' The serial is the last digit of the year, then the week padded to 2 digits,
                    ' then the counter padded to 5 digits. A year ending in 5, week 3 and counter
                    ' 17 give "50300017".
                    strMatric = Right(NTSCStr(lAnnoMatr), 1) & Right("00" & lNumSetti, 2) & Right("00000" & lNuma, 5)
                Else
                    Dim lNuma As Integer = oCldAvst.LegNuma(strDitta, "MT", "", 0, True)
                    oCldAvst.AggNuma(strDitta, "MT", "", 0, lNuma, True, True, "", Nothing)
                    ' Without bPeldatra one "MT" counter serves all articles and is padded to nine
                    ' digits: counter 42 gives "000000042".
                    strMatric = Right("000000000" & lNuma, 9)
                End If

                ' Writes the serial row through the data layer, using the document keys and the
                ' progressive i.
                oCldAvst.GeneraMatricole(strDitta, strTipork, nAnno, strSerie, lNumdoc, nRiga, i, strMatric, lIITTMovmatrT)

                If bStampaEtichette Then

                    ' Label output happens inside the loop, so each serial produces its own label
                    ' file write.
                    GeneraFileStampaMatricola(strMatric, strCodart, lIITTnnmatr, strDitta)

                End If

            Next 'j
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds one label record for a serial and writes it to Asc\Etichette.txt under the configured
    ''' folder, but only once the file Asc\Semaforo.txt is there.
    ''' </summary>
    Public Overridable Sub GeneraFileStampaMatricola(ByVal strMatric As String, ByVal strCodart As String, ByVal lIITTnnmatr As Integer, ByVal strDitta As String)
        '=================================================================================================================================
        'Hook di attivazione della eventuale routine di aggiornamento della stampante per la stampa delle etichette
        '=================================================================================================================================
        Dim bCiclo As Boolean

        Dim dsTabling As DataSet = Nothing
        Dim dsArtval As DataSet = Nothing
        Dim dttArtico As New DataTable

        Try
            Dim strNome1 As String
            Dim strCodAlt As String
            Dim strAnno As String
            Dim strRec As String
            Dim strNomeFile As String
            Dim lCont As Integer
            Dim lw1 As StreamWriter

            Dim strDescart1 As String


            strRec = ""
            ' The TTNNMATR instance is cleared first, so only the languages inserted by this call
            ' are read back.
            oCldAvst.ResetTblInstId("TTNNMATR", False, lIITTnnmatr)


            ' The destination folder comes from the DestinazioneFile setting and falls back to the
            ' application folder.
            strNomeFile = oCldAvst.GetSettingBus("Bsdbavmg", "Opzioniut", ".", "DestinazioneFile", oApp.Dir, " ", oApp.Dir)

            If oCldAvst.ValCodiceDb(strCodart, strDitta, "ARTICO", "S", "", dttArtico, "", "", "") Then
                strCodAlt = NTSCStr(dttArtico.Rows(0).Item("ar_codalt"))
            Else
                strCodAlt = ""
            End If
            ' The label year is the current year, not the year of the document or of the serial.
            strAnno = NTSCStr(Year(Now))
            ' Padding and then Left$ give fixed widths of 18, 9, 18 and 4 characters. Longer
            ' values are cut, and shorter ones are padded with spaces, so the 9-digit serial
            ' "000000042" fills its field exactly.
            strRec = Left$(strCodAlt & "                  ", 18) & Left$(strMatric & "         ", 9) & _
                     Left$(strCodart & "                  ", 18) & Left$(strAnno & "    ", 4)
            ' For each language row in TABLING, the article description in that language is read
            ' from ARTVAL, or left blank when there is none, and stored in TTNNMATR.
            oCldAvst.GeneraFileStampaMatricolaGetTabling(strDitta, dsTabling)

            For i As Integer = 0 To dsTabling.Tables("TABLING").Rows.Count - 1

                With dsTabling.Tables("TABLING").Rows(i)

                    oCldAvst.GeneraFileStampaMatricolaGetArtval(strDitta, NTSCStr(.Item("tb_codling")), strCodart, dsArtval)
                    If dsArtval.Tables("ARTVAL").Rows.Count > 0 Then
                        strDescart1 = NTSCStr(dsArtval.Tables("ARTVAL").Rows(0).Item("ax_descr"))
                    Else
                        strDescart1 = ""
                    End If

                    oCldAvst.GeneraFileStampaMatricolaInsertTTnnmatr(strDitta, lIITTnnmatr, NTSCStr(.Item("tb_codling")), strDescart1, NTSCStr(.Item("tb_desling")))

                End With
            Next

            ' The rows are read back into the same dataset under the TTNNMATR table name.
            oCldAvst.GeneraFileStampaMatricolaGetTTnnmatr(strDitta, lIITTnnmatr, dsTabling)

            For i As Integer = 0 To dsTabling.Tables("TTNNMATR").Rows.Count - 1

                With dsTabling.Tables("TTNNMATR").Rows(i)
                    ' When rl_codart is "1", an extra 50-character field from rl_moduliacq goes
                    ' before the 25-plus-20 pair that every row adds.
                    If NTSCStr(.Item("rl_codart")) = "1" Then
                        strRec = strRec & _
                                      Left$(NTSCStr(.Item("rl_moduliacq")) & "                                                  ", 50)
                    End If
                    strRec = strRec & Left(NTSCStr(.Item("rl_matric")) & "                         ", 25) & Left(NTSCStr(.Item("rl_moduliacq")) & "                    ", 20)
                End With
            Next

            bCiclo = False

            lCont = 0
            strNome1 = strNomeFile & "\Asc\Etichette.txt" 'Nome File di scrittura caricato in base alla ditta

            'BUG#20797: qui verifichiamo se c'è del lavoro in corso... perchè scrivendo su file potremmo perdere le informazioni
            'Per sicurezza imposto come numero di controlli 10 e nel caso esco...
            Do While Not bCiclo

                ' The label is written only when the semaphore file exists. StreamWriter replaces
                ' any earlier Etichette.txt, and deleting the semaphore then signals that a record
                ' is waiting.
                If System.IO.File.Exists(strNomeFile & "\Asc\Semaforo.txt") Then

                    lw1 = New StreamWriter(strNome1)
                    lw1.WriteLine(strRec)
                    lw1.Flush()
                    lw1.Close()
                    Kill(strNomeFile & "\Asc\Semaforo.txt")
                    bCiclo = True

                Else

                    ' Waits 5 seconds between checks. After 10 failed checks, about 50 seconds in
                    ' all, the user is warned and the record is written to
                    ' EtichetteNonStampate.txt instead, replacing any earlier content of that
                    ' file.
                    System.Threading.Thread.Sleep(5000)
                    lCont = lCont + 1

                    If lCont = 10 Then

                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128879057319267454, "Impossibile stampare l'etichetta, il programma risulta occupato da un'altra applicazione.")))

                        strNome1 = strNomeFile & "\Asc\EtichetteNonStampate.txt"
                        lw1 = New StreamWriter(strNome1)
                        lw1.WriteLine(strRec)
                        lw1.Flush()
                        lw1.Close()

                        Exit Sub
                    End If

                End If
            Loop


        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try
    End Sub
End Class
