Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region "Metodi Generazione PDF"
#Region "CU"
    'Routine per la sostituzione e preparazione dei testi da inserire nel quadro TESTA del modello 730 precompilato
    'Argomenti:
    '- strBookmark      = Bookmark da cui individuare il tipo di testo da sostituire
    '- nLen             = Restituisce la lunghezza dei testi da inserire
    '- dttTesta         = DataTable contenente i record letti dal database da cui recuperare i testi da inserire/sostituire
    '- dttQuadro        = DataTable contenente i quadri da verificare nell'eventuale sostituzione della data di scadenza
    Public Overridable Function GeneraPdf_SostituisciTestoTESTA(ByVal strBookmark As String, ByVal nLen As Integer, _
                                                                ByRef nAllign As Integer, _
                                                                ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable) As String

        ' An unknown bookmark matches no Case and returns this empty string.
        Dim strTesto As String = ""

        ' Any failure here, such as an empty dttTesta with no row 0 or a missing column, goes to
        ' the Catch. When the error is not rethrown, the function still returns, usually with an
        ' empty string.
        Try
            ' Alignment is 0 unless a Case below sets it to 1 or 2. It is reset on every call
            ' because the argument is ByRef and may hold the previous field's value.
            nAllign = 0

            Select Case strBookmark
                Case "C001-"
                    '--------------CAMPO CODICE FISCALE DICHIARANTE
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttTesta.Rows(0)("spt_codfis")))
                ' Unlike the month, a zero year is not blanked and prints as "0".
                Case "C002-"
                    '--------------CAMPO ANNO
                    Dim nAnno As Integer
                    nAnno = NTSCInt(dttTesta.Rows(0)("spt_anno"))
                    strTesto = nAnno.ToString
                    nAllign = 1 'allineamento a destra
                Case "C003-"
                    '--------------CAMPO MESE (PER IMMEDIATA ENTRATA IN INFO)

                    Select Case NTSCInt(dttTesta.Rows(0)("spt_mese"))
                        ' Month values 13 to 16 are quarters and print as T1 to T4. Zero prints
                        ' nothing, and any other value prints as its number, e.g. 7 gives "7".
                        Case 13 : strTesto = "T1"
                        Case 14 : strTesto = "T2"
                        Case 15 : strTesto = "T3"
                        Case 16 : strTesto = "T4"
                        Case Else
                            strTesto = IIf(NTSCInt(dttTesta.Rows(0)("spt_mese")) <> 0, NTSCInt(dttTesta.Rows(0)("spt_mese")), "").ToString
                    End Select
                    nAllign = 1 'allineamento a destra

                Case "C004-"
                    '--------------CAMPO Dichiarazione originaria
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) = "O", "X", "").ToString
                Case "C005-"
                    '--------------CAMPO Dichiarazione integrativa
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) = "S", "X", "").ToString
                Case "C006-"
                    '--------------CAMPO Dichiarazione di annullamento
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) = "A", "X", "").ToString

                Case "C007-"
                    '--------------CAMPO Numero di protocollo telematico
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_protcom")) <> "0", NTSCStr(dttTesta.Rows(0)("spt_protcom")), "").ToString
                    nAllign = 2 'allineamento a destra

                Case "C008-"
                    '--------------CAMPO Numero progressivo del modello
                    Dim strSex As Boolean = NTSCInt(dttTesta.Rows(0)("spt_protdoc")) <> 0

                    Dim nProgressivonumerico As Integer = NTSCInt(dttTesta.Rows(0)("spt_protdoc"))
                    strTesto = IIf(strSex, nProgressivonumerico.ToString, "").ToString
                    nAllign = 2

                Case "C009-"
                    '--------------CAMPO Mod. ordinario
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_formato")) = "A", "X", "").ToString, "")

                Case "C010-"
                    '--------------CAMPO Mod. semplificato
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_formato")) = "B", "X", "").ToString, "")

                Case "C011-"
                    '--------------CAMPO Dichiarazione in forma congiunta Frontespizio
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroFA")) = "S", "X", "").ToString, "")

                Case "C012-"
                    '--------------CAMPO Dichiarazione in forma congiunta Scelte per la destinazione dell'8 per mille dell'IRPEF
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroSA")) = "S", "X", "").ToString, "")

                Case "C013-"
                    '--------------CAMPO Dichiarazione in forma congiunta Scelta per la destinazione del 5 per mille dell'IRPEF
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroBL")) = "S", "X", "").ToString, "")

                Case "C014-"
                    '--------------CAMPO Altre esenzioni
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroFE")) = "S", "X", "").ToString, "")

                Case "C015-"
                    '--------------CAMPO Redditi esteri
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroFR")) = "S", "X", "").ToString, "")

                Case "C016-"
                    '--------------CAMPO Erogazioni liberali in natura (EN)
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroNE")) = "S", "X", "").ToString, "")

                Case "C017-"
                    '--------------CAMPO  Dichiarazione sostituti di imposta (730-5; NR)
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroNR")) = "S", "X", "").ToString, "")

                Case "C018-"
                    '--------------CAMPO Coniuge dichiarante gli altri familiari
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroDF")) = "S", "X", "").ToString, "")

                Case "C019-"
                    '--------------CAMPO  Familiari a carico che possiedono redditi assimilati a quelli di lavoro dipendente (FN)
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroFN")) = "S", "X", "").ToString, "")

                Case "C020-"
                    '--------------CAMPO  Utilizzo di un risultato contabile negativo
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroTU")) = "S", "X", "").ToString, "")

                Case "C021-"
                    '--------------CAMPO  Dichiarazione in forma congiunta - Dati del Coniuge
                    strTesto = If(NTSCStr(dttTesta.Rows(0)("spt_tipocom")) <> "A", IIf(NTSCStr(dttTesta.Rows(0)("spt_quadroSE")) = "S", "X", "").ToString, "")

                Case "C022-"
                    '--------------CAMPO Partita IVA se ha meno di 16 caratteri aggiungo spazi
                    strTesto = GeneraPdf_AddSpaceSep(IIf(NTSCStr(dttTesta.Rows(0)("spt_pariva")) <> "0", NTSCStr(dttTesta.Rows(0)("spt_pariva")), "").ToString)

                ' C001 and C023 print the same spt_codfis value in two places on the form.
                Case "C023-"
                    '--------------CAMPO Codice fiscale se ha meno di 16 caratteri aggiungo spazi
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttTesta.Rows(0)("spt_codfis")))

                Case "C024-"
                    '--------------CAMPO Attivita
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_attivita"))
                Case "C025-"
                    '--------------CAMPO Email
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_email"))

                Case "C026-"
                    '--------------CAMPO Telefono
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_tel"))

                Case "C027-"
                    '--------------CAMPO Fax
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_fax"))

                Case "C028-"
                    '--------------CAMPO Cognome
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_cognome"))

                Case "C029-"
                    '--------------CAMPO Nome
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_nome"))

                Case "C030-"
                    '--------------MASCHIO
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_sesso")).ToUpper = "M", "X", "").ToString

                Case "C031-"
                    '--------------FEMMINA
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_sesso")).ToUpper = "F", "X", "").ToString

                ' The date is written as ddMMyyyy, e.g. 5 March 1980 gives "05031980". The
                ' 1/1/1900 default becomes "01011900", which is replaced whole by "" so the box
                ' stays empty. The same rule holds for every date field below.
                Case "C032-"
                    '--------------Data di nascita ignoriamo la data default 1/1/1900
                    strTesto =
                    GeneraPdf_AddSpaceSep(
                    (NTSCDate(dttTesta.Rows(0)("spt_datanasc")).ToString("ddMMyyyy")).Replace("01011900", ""))

                Case "C033-"
                    '--------------Comune di nascita
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_comune"))
                Case "C034-"
                    '--------------Sigla Provincia
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_prov"))
                Case "C035-"
                    '--------------ragione sociale esercente la potestà genitoriale
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_ragsoc"))

                Case "C036-"
                    '--------------codice fiscale esercente la potestà genitoriale se ha meno di 16 caratteri aggiungo spazi
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttTesta.Rows(0)("spt_codfisappr")))

                Case "C037-"
                    '--------------Carica dell'eventuale soggetto che firma per conto del contribuente
                    strTesto = IIf(NTSCInt(dttTesta.Rows(0)("spt_codcarrappr")) <> 0, NTSCStr(dttTesta.Rows(0)("spt_codcarrappr")), "").ToString

                Case "C038-"
                    '--------------Data inizio della procedura di liquidazione coattiva amministrativa
                    strTesto =
                   GeneraPdf_AddSpaceSep(
                   (NTSCDate(dttTesta.Rows(0)("spt_datiniproc")).ToString("ddMMyyyy")).Replace("01011900", ""))

                Case "C039-"
                    '--------------Data di fine la procedura di liquidazione coattiva amministrativa
                    strTesto =
                  GeneraPdf_AddSpaceSep(
                  (NTSCDate(dttTesta.Rows(0)("spt_datfinproc")).ToString("ddMMyyyy")).Replace("01011900", ""))

                Case "C040-"
                    '--------------Cognome soggetto che firma per conto del contribuente
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_cognrappr"))
                Case "C041-"
                    '--------------Nome soggetto che firma per conto del contribuente
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_nomerappr"))

                Case "C042-"
                    '--------------MASCHIO
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_sessorappr")).ToUpper = "M", "X", "").ToString
                Case "C043-"
                    '--------------FEMMINA
                    strTesto = IIf(NTSCStr(dttTesta.Rows(0)("spt_sessorappr")).ToUpper = "F", "X", "").ToString

                Case "C044-"
                    '--------------Data di nascita soggetto che firma per conto del contribuente
                    strTesto =
                   GeneraPdf_AddSpaceSep(
                   (NTSCDate(dttTesta.Rows(0)("spt_datanascrappr")).ToString("ddMMyyyy")).Replace("01011900", ""))

                Case "C045-"
                    '--------------Comune di nascita soggetto che firma per conto del contribuente
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_comurappr"))
                Case "C046-"
                    '--------------Sigla provincia di nascita soggetto che firma per conto del contribuente
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_provrappr"))
                Case "C047-"
                    '--------------Ragione sociale soggetto che firma per conto del contribuente
                    strTesto = NTSCStr(dttTesta.Rows(0)("spt_ragsocrappr"))

                Case "C048-"
                    '--------------Codice fiscale del CAF se ha meno di 16 caratteri aggiungo spazi
                    strTesto = GeneraPdf_AddSpaceSep(NTSCStr(dttTesta.Rows(0)("spt_codfisccaf")))

                Case "C049-"
                    '--------------CAMPO Impegno:Numero progressivo dell'impegno
                    strTesto = IIf(NTSCInt(dttTesta.Rows(0)("spt_impegno")) <> 0, NTSCStr(dttTesta.Rows(0)("spt_impegno")), "").ToString

                Case "C050-"
                    '--------------Numero di iscrizione all'albo del responsabile dell'assistenza fiscale del CAF
                    strTesto = IIf(NTSCInt(dttTesta.Rows(0)("spt_numcaf")) <> 0, NTSCStr(dttTesta.Rows(0)("spt_numcaf")), "").ToString
                    nAllign = 2 'allineamento a destra

                Case "C051-"
                    '--------------Data di iscrizione all'albo del responsabile dell'assistenza fiscale del CAF
                    strTesto =
                   GeneraPdf_AddSpaceSep(
                   (NTSCDate(dttTesta.Rows(0)("spt_datcaf")).ToString("ddMMyyyy")).Replace("01011900", ""))

            End Select
        Catch ex As Exception
            'gestione errore
            If GestErrorCallThrow() Then
                ' GestErrorCallThrow chooses between raising the wrapped error to the caller and
                ' reporting it through a remote event. In the second case execution continues to
                ' the Return.
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If

        End Try

        Return strTesto

    End Function

#End Region 'CU
#End Region 'Metodi Generazione PDF

End Class
