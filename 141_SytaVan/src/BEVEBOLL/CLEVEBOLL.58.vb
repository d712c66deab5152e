' Fills the newest row of a document detail table from one order line while that order is being
' fulfilled (evaded) into the document. The single method copies order fields (the mo_ prefix)
' into the row (the ec_ prefix) in a fixed order. It toggles the shared bNonValidare flag so that
' only chosen assignments run with it False. Option settings such as nRicalcPrezziOrd,
' nRicalcScontiOrd and nRicalcProvvOrd decide whether order prices, discounts and commissions are
' copied or left as they are. Every exit path closes what CORPO_InitSetFileds opened on dttEC (and
' CORPOIMP_InitSetFileds on dttECIMP) by calling the matching EndSetFileds.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.DateAndTime
Imports DevExpress.XtraBars
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_VEND
Imports SytaVan.CLDCOLOR

Imports System.Linq
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Menu
Imports DevExpress.Data
Imports DevExpress.Utils
Imports SytaVan.CLN__STD.Errori
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


    ''' <summary>
    ''' Returns True when the last row of dttCorpo has been filled from dtrMovord, and False
    ''' otherwise. It returns False for a blank article code, for a missing warehouse 2, when the PM
    ''' step fails, and on any exception. The caller must already have added the target row, because
    ''' the method always works on Rows(Count - 1). dColli, dQuant, dPrezzo and dPrezvalc come from
    ''' the caller rather than the order, and the fulfilment flag strFlevas ends up in ec_salcon.
    ''' bDocumentoU switches on the extra reference, import-table and zeroed-discount handling.
    ''' </summary>
    Public Overridable Function ScriviRigaOrd_InsertInto(ByRef dttCorpo As DataTable, ByRef dtrMovord As DataRow, ByVal bDocumentoU As Boolean, ByVal lRifRigaT As Integer, ByVal strFlevas As String, ByVal nCau1 As Integer, ByVal nCau2 As Integer, ByVal nMag1 As Integer, ByVal nMag2 As Integer, ByVal ncodiva As Integer, ByVal dColli As Decimal, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal dPrezvalc As Decimal) As Boolean
        ' Value of the row used for ec_valdisimp, computed near the end from price, quantity and
        ' the final row and header discounts.
        Dim lVal As Decimal = 0
        ' Saved copy of bNonValidare. It is re-saved several times below, so each restore returns
        ' the flag to the state just before the matching block.
        Dim bolOldNonValidare As Boolean = bNonValidare
        ' Scratch table that is filled first by the TABCAUM lookup and then reused by the TABTPBF
        ' lookup.
        Dim dttAppo As New DataTable, dtrCorpo As DataRow
        Try

            'SETTARE TUTTO I DATI DI RIGA
            dtrCorpo = dttCorpo.Rows(dttCorpo.Rows.Count - 1)
            ' Assigning "." first makes the next assignment a real change, even when the row
            ' already holds strDittaCorrente.
            dtrCorpo("codditt") = "."
            dtrCorpo("codditt") = strDittaCorrente
            ' Opens the set-fields phase on the last dttEC row, plus dttECIMP for bDocumentoU.
            ' Each return below calls the matching End methods first.
            CORPO_InitSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            If bDocumentoU Then CORPOIMP_InitSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
            ' The causal codes and warehouses passed in are the defaults. The warehouses may be
            ' replaced by the order's own when bMantieniMagRigheOrdine is set.
            dtrCorpo("ec_causale") = nCau1
            dtrCorpo("ec_causale2") = nCau2
            dtrCorpo("ec_magaz") = nMag1
            dtrCorpo("ec_magaz2") = nMag2
            dtrCorpo("ec_codart") = dtrMovord("mo_codart").ToString
            dtrCorpo("ec_descalcprz") = dtrMovord("mo_descalcprz")
            dtrCorpo("ec_descalcscn") = dtrMovord("mo_descalcscn")
            dtrCorpo("ec_descalcprv") = dtrMovord("mo_descalcprv")
            ' An order line with a blank article code produces no row. Its pending changes are
            ' rejected rather than the row being deleted as in the error branches further on.
            If NTSCStr(dtrCorpo("ec_codart")).Trim = "" Then
                CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                dttCorpo.Rows(dttCorpo.Rows.Count - 1).RejectChanges()
                Return False
            End If

            'Mantengo i magazzini della riga d'ordine
            If bMantieniMagRigheOrdine Then
                ' Keeps the warehouses of the order line instead of the ones passed as parameters.
                dtrCorpo("ec_magaz") = dtrMovord("mo_magaz")
                dtrCorpo("ec_magaz2") = dtrMovord("mo_magaz2")
                'Inizio CASE MOVCODE : 12631
                If bForzaMag2RigheDaTipoBf AndAlso NTSCInt(dtrMovord("mo_magaz2")) = 0 Then
                    ' Takes the fallback only if the header causal exists in TABCAUM with a
                    ' non-zero tb_causec. If that lookup fails or tb_causec is 0, the block is
                    ' skipped and ec_magaz2 stays 0.
                    If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_causale")), strDittaCorrente, "TABCAUM", "N", "", dttAppo, "", "", "") AndAlso dttAppo.Rows.Count > 0 AndAlso NTSCInt(dttAppo.Rows(0)("tb_causec")) <> 0 Then
                        ' The header bolla/fattura type then supplies warehouse 2 through
                        ' tb_tmagazz2. If that lookup fails or gives 0, the line cannot be
                        ' written.
                        If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0)("et_tipobf")), strDittaCorrente, "TABTPBF", "N", "", dttAppo, "", "", "") AndAlso dttAppo.Rows.Count > 0 AndAlso NTSCInt(dttAppo.Rows(0)("tb_tmagazz2")) <> 0 Then
                            dtrCorpo("ec_magaz2") = NTSCInt(dttAppo.Rows(0)("tb_tmagazz2"))
                        Else
                            ' Raises a remote event with the translated message, naming the order
                            ' type through TraduciTipoRk. The row is then deleted and False
                            ' returned.
                            MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133687190993078361, "La causale di magazzino utilizzata in testata documento prevede l'inserimento di un magazzino 2," & vbCrLf &
                                String.Format("ma questo non è indicato nè nella riga di {0} che si sta evadendo nè nel tipo bolla/fattura utilizzato in testata documento.", oApp.TraduciTipoRk(NTSCStr(dtrMovord("mo_tipork")), False)) &
                                vbCrLf & "Impossibile procedere.")))
                            CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                            If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                            dttCorpo.Rows(dttCorpo.Rows.Count - 1).Delete()
                            Return False
                        End If
                    End If
                End If
                'Fine CASE MOVCODE : 12631
            End If
            ' The supplier article code is copied only when the order holds a non-null, non-blank
            ' value, so an existing ec_codarfo is otherwise kept.
            If dtrMovord("mo_codarfo").Equals(DBNull.Value) = False AndAlso NTSCStr(dtrMovord("mo_codarfo")).Trim <> "" Then
                dtrCorpo("ec_codarfo") = dtrMovord("mo_codarfo").ToString
            End If
            dtrCorpo("ec_fase") = NTSCInt(dtrMovord("mo_fase"))
            dtrCorpo("ec_descr") = dtrMovord("mo_descr")
            dtrCorpo("ec_desint") = dtrMovord("mo_desint")
            dtrCorpo("ec_controp") = dtrMovord("mo_controp")
            ' Under Option Strict Off the integer et_controp is used as a condition, so any
            ' non-zero header counterpart replaces the order's one. For example,
            ' nIgnoraContropTestata1Ordine = -1 with et_controp 0 keeps mo_controp.
            If nIgnoraContropTestata1Ordine = -1 AndAlso NTSCInt(dttET.Rows(0)("et_controp")) Then dtrCorpo("ec_controp") = NTSCInt(dttET.Rows(0)("et_controp"))
            dtrCorpo("ec_codtpro") = dtrMovord("mo_codtpro")
            dtrCorpo("ec_note") = dtrMovord("mo_note")
            ' Status rules, checked in order. Tipork B with ar_nobolla S gives N when ar_nofatt is
            ' S, otherwise D. Any other row uses the ElseIf chain below, and the first branch that
            ' matches wins.
            If NTSCStr(dtrCorpo("ec_tipork")) = "B" AndAlso NTSCStr(dttArti.Rows(0)("ar_nobolla")) = "S" Then
                dtrCorpo("ec_stasino") = If(NTSCStr(dttArti.Rows(0)("ar_nofatt")) = "S", "N", "D")
            Else
                '## Stato sospeso in evasione bolle-fatture ##
                If dQuant = 0 AndAlso strFlevas = "S" AndAlso NTSCDec(dtrMovord("mo_quant")) <> 0 AndAlso bDocumentoU = False Then
                    dtrCorpo("ec_stasino") = "N"
                ElseIf NTSCStr(dttArti.Rows(0)("ar_nofatt")) = "S" AndAlso (Not (NTSCStr(dtrCorpo("ec_tipork")) <> "A" AndAlso NTSCStr(dtrCorpo("ec_tipork")) <> "N") OrElse NTSCStr(dtrCorpo("ec_tipork")) = "E") Then
                    dtrCorpo("ec_stasino") = "N"
                ElseIf NTSCStr(dttArti.Rows(0)("ar_nofatt")) = "N" AndAlso (NTSCStr(dtrCorpo("ec_tipork")) = "A" OrElse NTSCStr(dtrCorpo("ec_tipork")) = "N" OrElse NTSCStr(dtrCorpo("ec_tipork")) = "E") AndAlso NTSCStr(dtrMovord("mo_stasino")) = "B" Then
                    dtrCorpo("ec_stasino") = "S"
                Else
                    dtrCorpo("ec_stasino") = dtrMovord("mo_stasino")
                End If
            End If
            dtrCorpo("ec_codiva") = ncodiva
            dtrCorpo("ec_flkit") = dtrMovord("mo_flkit")
            ' For kit flags A or S, the kit link points to the order line's own number (mo_riga).
            ' Otherwise it is the order's mo_ktriga.
            dtrCorpo("ec_ktriga") = NTSCInt(IIf(dtrMovord("mo_flkit").ToString = "A" Or dtrMovord("mo_flkit").ToString = "S", dtrMovord("mo_riga"), dtrMovord("mo_ktriga")))
            ' The serial is copied only when it differs from a single space.
            If NTSCStr(dtrMovord("mo_matric")) <> " " Then
                dtrCorpo("ec_matric") = dtrMovord("mo_matric")
            End If
            dtrCorpo("ec_commen") = dtrMovord("mo_commen")
            ' For bDocumentoU the pr* fields point back to this same document: type T, its year,
            ' series and number, and row lRifRigaT. Otherwise they are null or 0.
            dtrCorpo("ec_prtipo") = IIf(bDocumentoU, "T", DBNull.Value)
            dtrCorpo("ec_pranno") = IIf(bDocumentoU, dtrCorpo("ec_anno"), 0)
            dtrCorpo("ec_prserie") = IIf(bDocumentoU, dtrCorpo("ec_serie"), DBNull.Value)
            dtrCorpo("ec_prnum") = IIf(bDocumentoU, dtrCorpo("ec_numdoc"), 0)
            dtrCorpo("ec_prriga") = IIf(bDocumentoU, lRifRigaT, 0)
            dtrCorpo("ec_codcfam") = dtrMovord("mo_codcfam")
            'commessa/centro di costo/centro di ricavo
            dtrCorpo("ec_codcena") = dtrMovord("mo_codcena")
            dtrCorpo("ec_commeca") = dtrMovord("mo_commeca")
            dtrCorpo("ec_subcommeca") = dtrMovord("mo_subcommeca")
            dtrCorpo("ec_commeca2") = dtrMovord("mo_commeca2")
            dtrCorpo("ec_subcommeca2") = dtrMovord("mo_subcommeca2")
            'Case 2518
            dtrCorpo("ec_ivmid") = dtrMovord("mo_ivmid")
            dtrCorpo("ec_coddivi") = dtrMovord("mo_coddivi")
            dtrCorpo("ec_codcfam") = dtrMovord("mo_codcfam")
            ' When the location proposal is on and the row manages locations, only non-blank order
            ' locations overwrite the row. Otherwise both are copied as they are, blanks included.
            If nPropostaUbicazioneInEvasioneOrdine = -1 AndAlso NTSCStr(dtrCorpo("xxo_gesubic")) = "S" Then
                If NTSCStr(dtrMovord("mo_ubicaz")).Trim <> "" Then dtrCorpo("ec_ubicaz") = dtrMovord("mo_ubicaz")
                If NTSCStr(dtrMovord("mo_ubicaz2")).Trim <> "" Then dtrCorpo("ec_ubicaz2") = dtrMovord("mo_ubicaz2")
            Else
                dtrCorpo("ec_ubicaz") = dtrMovord("mo_ubicaz")
                dtrCorpo("ec_ubicaz2") = dtrMovord("mo_ubicaz2")
            End If
            'Misure prima delle unità di misura
            bolOldNonValidare = bNonValidare
            ' Measures are assigned with bNonValidare True. For article code M the unit of measure
            ' is assigned with the flag restored to its saved value, and then raised again.
            bNonValidare = True
            dtrCorpo("ec_misura1") = NTSCDec(dtrMovord("mo_misura1"))
            dtrCorpo("ec_misura2") = NTSCDec(dtrMovord("mo_misura2"))
            dtrCorpo("ec_misura3") = NTSCDec(dtrMovord("mo_misura3"))
            If NTSCStr(dtrCorpo("ec_codart")).Trim.ToUpper = "M" Then
                bNonValidare = bolOldNonValidare
                dtrCorpo("ec_unmis") = NTSCStr(dtrMovord("mo_unmis"))
                bNonValidare = True
            Else
                dtrCorpo("ec_unmis") = NTSCStr(dtrMovord("mo_unmis"))
            End If

            ' Decides the flag state for ec_colli. This applies only to rows that are not kit A or
            ' T and that are not a header-T document with bDocumentoU. nRicalcPrezziOrd -1 lowers
            ' the flag, 1 lowers it only when ec_prezzo is already non-zero, and any other value
            ' leaves it True.
            If dtrCorpo("ec_flkit").ToString <> "A" AndAlso dtrCorpo("ec_flkit").ToString <> "T" AndAlso ((NTSCStr(dttET.Rows(0)("et_tipork")) <> "T" OrElse (NTSCStr(dttET.Rows(0)("et_tipork")) = "T" AndAlso bDocumentoU = False))) Then
                Select Case nRicalcPrezziOrd
                    Case -1
                        bNonValidare = False
                    Case 1
                        If NTSCDec(dtrCorpo("ec_prezzo")) <> 0 Then bNonValidare = False
                End Select
            End If
            dtrCorpo("ec_colli") = dColli
            ' ec_quant is always assigned with bNonValidare False, whatever the price option, and
            ' the flag is restored right after.
            bNonValidare = False
            dtrCorpo("ec_quant") = dQuant
            bNonValidare = bolOldNonValidare
            dtrCorpo("ec_flprznet") = dtrMovord("mo_flprznet")
            dtrCorpo("ec_umprz") = dtrMovord("mo_umprz")
            dtrCorpo("ec_ump") = dtrMovord("mo_ump")
            dtrCorpo("ec_codappa") = dtrMovord("mo_codappa")
            dtrCorpo("ec_pmtaskid") = dtrMovord("mo_pmtaskid")

            '### INIZIO RIGHE PREZZI ################
            If Not (dtrCorpo("ec_flkit").ToString <> "A" AndAlso dtrCorpo("ec_flkit").ToString <> "T" AndAlso ((dttET.Rows(0)("et_tipork").ToString <> "T" OrElse dttET.Rows(0)("et_tipork").ToString = "T" AndAlso bDocumentoU <> False)) AndAlso (nRicalcPrezziOrd = -1 OrElse (nRicalcPrezziOrd = 1 AndAlso NTSCDec(dtrCorpo("ec_prezzo")) <> 0))) Then
                dtrCorpo("ec_prezivav") = NTSCDec(dtrMovord("mo_prezivav"))
                dtrCorpo("ec_preziva") = NTSCDec(dtrMovord("mo_preziva"))
                'Memorizzo il prezzo valuta cliente utilizzato in ordine
                dtrCorpo("ec_prezvalc") = dPrezvalc
                dtrCorpo("ec_prezzo") = dPrezzo
                ' With nRicalcPrelistOrd -1 the list price already in the row is kept. Any other
                ' value copies the order's list price.
                Select Case nRicalcPrelistOrd
                    Case -1
                    Case Else
                        dtrCorpo("ec_prelist") = NTSCDec(dtrMovord("mo_prelist"))
                End Select

                'Gestione prezzo scorporato
                If NTSCStr(dttET.Rows(0)("et_scorpo")) = "S" Then
                    If NTSCDec(dtrMovord("mo_prezivav")) <> 0 Then dtrCorpo("ec_prezivav") = NTSCDec(dtrMovord("mo_prezivav"))
                    If NTSCDec(dtrMovord("mo_preziva")) <> 0 Then dtrCorpo("ec_preziva") = NTSCDec(dtrMovord("mo_preziva"))
                End If
            End If

            ' With no commission recalculation, the flag is raised here so that discounts are also
            ' assigned with it True. The non-zero case raises it later, before the agents.
            If nRicalcProvvOrd = 0 Then
                bolOldNonValidare = bNonValidare
                bNonValidare = True
            End If

            '### INIZIO RIGHE SCONTI
            'Se il preventivo è T allora sconti e provvigioni non devono essere ricalcolati.
            If Not (dttET.Rows(0)("et_tipork").ToString <> "T" AndAlso (nRicalcScontiOrd = -1 OrElse (nRicalcScontiOrd = 1 AndAlso (((NTSCDec(dtrCorpo("ec_scont1")) <> 0 OrElse NTSCDec(dtrCorpo("ec_scont2")) <> 0 OrElse NTSCDec(dtrCorpo("ec_scont3")) <> 0) Or NTSCDec(dtrCorpo("ec_scont4")) <> 0) OrElse NTSCDec(dtrCorpo("ec_scont5")) <> 0 OrElse NTSCDec(dtrCorpo("ec_scont6")) <> 0)))) Then
                dtrCorpo("ec_scont1") = NTSCDec(dtrMovord("mo_scont1"))
                dtrCorpo("ec_scont2") = NTSCDec(dtrMovord("mo_scont2"))
                dtrCorpo("ec_scont3") = NTSCDec(dtrMovord("mo_scont3"))
                dtrCorpo("ec_scont4") = NTSCDec(dtrMovord("mo_scont4"))
                dtrCorpo("ec_scont5") = NTSCDec(dtrMovord("mo_scont5"))
                dtrCorpo("ec_scont6") = NTSCDec(dtrMovord("mo_scont6"))
                dtrCorpo("ec_scontp") = NTSCDec(dtrMovord("mo_scontp"))
            End If
            ' A net-price order line clears discounts 1 to 6 but keeps ec_scontp.
            If dtrMovord("mo_flprznet").ToString = "S" Then
                dtrCorpo("ec_scont1") = 0
                dtrCorpo("ec_scont2") = 0
                dtrCorpo("ec_scont3") = 0
                dtrCorpo("ec_scont4") = 0
                dtrCorpo("ec_scont5") = 0
                dtrCorpo("ec_scont6") = 0
            End If

            'Se il documento che sto evadendo non deve ripassare gli sconti, li azzero.
            If bDocumentoU Then
                dtrCorpo("ec_scont1") = 0
                dtrCorpo("ec_scont2") = 0
                dtrCorpo("ec_scont3") = 0
                dtrCorpo("ec_scont4") = 0
                dtrCorpo("ec_scont5") = 0
                dtrCorpo("ec_scont6") = 0
                dtrCorpo("ec_scontp") = 0
                dtrCorpo("ec_scontv") = 0
            End If
            '### FINE RIGHE SCONTI

            '### INIZIO RIGHE AGENTI ***
            If nRicalcProvvOrd <> 0 Then
                bolOldNonValidare = bNonValidare
                bNonValidare = True
            End If
            dtrCorpo("ec_codrepr1") = dtrMovord("mo_codrepr1")
            dtrCorpo("ec_codrepr2") = dtrMovord("mo_codrepr2")
            dtrCorpo("ec_codrepr3") = dtrMovord("mo_codrepr3")
            dtrCorpo("ec_codrepr4") = dtrMovord("mo_codrepr4")
            dtrCorpo("ec_codrepr5") = dtrMovord("mo_codrepr5")
            dtrCorpo("ec_codrepr6") = dtrMovord("mo_codrepr6")
            dtrCorpo("ec_codrepr1out") = dtrMovord("mo_codrepr1out")
            dtrCorpo("ec_codrepr2out") = dtrMovord("mo_codrepr2out")
            dtrCorpo("ec_codrepr3out") = dtrMovord("mo_codrepr3out")
            dtrCorpo("ec_codrepr4out") = dtrMovord("mo_codrepr4out")
            dtrCorpo("ec_codrepr5out") = dtrMovord("mo_codrepr5out")
            dtrCorpo("ec_codrepr6out") = dtrMovord("mo_codrepr6out")
            dtrCorpo("ec_tiporiga") = dtrMovord("mo_tiporiga")
            dtrCorpo("ec_flprzmod") = dtrMovord("mo_flprzmod")
            dtrCorpo("ec_flsc1mod") = dtrMovord("mo_flsc1mod")
            dtrCorpo("ec_flsc2mod") = dtrMovord("mo_flsc2mod")
            dtrCorpo("ec_flsc3mod") = dtrMovord("mo_flsc3mod")
            dtrCorpo("ec_flsc4mod") = dtrMovord("mo_flsc4mod")
            dtrCorpo("ec_flsc5mod") = dtrMovord("mo_flsc5mod")
            dtrCorpo("ec_flsc6mod") = dtrMovord("mo_flsc6mod")
            dtrCorpo("ec_flscvmod") = dtrMovord("mo_flscvmod")
            'Prendo in prima battuta le percdiff dall'ordine
            dtrCorpo("ec_scpercdiff") = dtrMovord("mo_scpercdiff")
            dtrCorpo("ec_prov1percdiff") = dtrMovord("mo_prov1percdiff")
            dtrCorpo("ec_prov2percdiff") = dtrMovord("mo_prov2percdiff")
            dtrCorpo("ec_prov3percdiff") = dtrMovord("mo_prov3percdiff")
            dtrCorpo("ec_prov4percdiff") = dtrMovord("mo_prov4percdiff")
            dtrCorpo("ec_prov5percdiff") = dtrMovord("mo_prov5percdiff")
            bNonValidare = bolOldNonValidare
            'Se le provvigioni non sono da ricalcolare le riporto dall'ordine
            If Not (dttET.Rows(0)("et_tipork").ToString <> "T" AndAlso (nRicalcProvvOrd = -1 OrElse (nRicalcProvvOrd = 1 AndAlso (NTSCDec(dtrCorpo("ec_provv")) <> 0 Or NTSCDec(dtrCorpo("ec_provv2")) <> 0 Or NTSCDec(dtrCorpo("ec_provv3")) <> 0 Or NTSCDec(dtrCorpo("ec_provv4")) <> 0 Or NTSCDec(dtrCorpo("ec_provv5")) <> 0)))) Then
                ' The header-change message is suppressed only while these fields are assigned,
                ' and the previous value is put back afterwards.
                Dim bolOldAppo As Boolean = bEliminaMessaggioCambioDatiTest
                'Siccome questa funzione è per la riga corrente, allora è inutile che si scateni il messaggio di "cambio dati testata"
                bEliminaMessaggioCambioDatiTest = True
                '
                dtrCorpo("ec_flprov1val") = dtrMovord("mo_flprov1val")
                dtrCorpo("ec_flprov2val") = dtrMovord("mo_flprov2val")
                dtrCorpo("ec_flprov3val") = dtrMovord("mo_flprov3val")
                dtrCorpo("ec_flprov4val") = dtrMovord("mo_flprov4val")
                dtrCorpo("ec_flprov5val") = dtrMovord("mo_flprov5val")
                '
                If bMandati Then
                    dtrCorpo("ec_codagen") = dtrMovord("mo_codagen")
                    dtrCorpo("ec_codagen2") = dtrMovord("mo_codagen2")
                    dtrCorpo("ec_codagen3") = dtrMovord("mo_codagen3")
                    dtrCorpo("ec_codagen4") = dtrMovord("mo_codagen4")
                    dtrCorpo("ec_codagen5") = dtrMovord("mo_codagen5")
                Else
                    dtrCorpo("ec_codagen") = NTSCInt(dttET.Rows(0)("et_codagen"))
                    dtrCorpo("ec_codagen2") = NTSCInt(dttET.Rows(0)("et_codagen2"))
                    dtrCorpo("ec_codagen3") = NTSCInt(dttET.Rows(0)("et_codagen3"))
                    dtrCorpo("ec_codagen4") = NTSCInt(dttET.Rows(0)("et_codagen4"))
                    dtrCorpo("ec_codagen5") = NTSCInt(dttET.Rows(0)("et_codagen5"))
                End If
                '
                dtrCorpo("ec_provv") = dtrMovord("mo_provv")
                dtrCorpo("ec_provv2") = dtrMovord("mo_provv2")
                dtrCorpo("ec_provv3") = dtrMovord("mo_provv3")
                dtrCorpo("ec_provv4") = dtrMovord("mo_provv4")
                dtrCorpo("ec_provv5") = dtrMovord("mo_provv5")
                '
                bEliminaMessaggioCambioDatiTest = bolOldAppo
            End If
            ' From here on the fields are assigned with the flag True, except ec_salcon.
            bolOldNonValidare = bNonValidare
            bNonValidare = True
            dtrCorpo("ec_flprov1mod") = dtrMovord("mo_flprov1mod")
            dtrCorpo("ec_flprov2mod") = dtrMovord("mo_flprov2mod")
            dtrCorpo("ec_flprov3mod") = dtrMovord("mo_flprov3mod")
            dtrCorpo("ec_flprov4mod") = dtrMovord("mo_flprov4mod")
            dtrCorpo("ec_flprov5mod") = dtrMovord("mo_flprov5mod")

            'Scrivo in riga il cliente che trovo nell'ordine
            dtrCorpo("ec_codclie") = dtrMovord("mo_codclie")

            '### COMPETENZA: completo i campi data competenza con le date competenza dell'ordine
            If bNonEreditareDateCompDaOrd = False Then
                dtrCorpo("ec_datini") = dtrMovord("mo_datini")
                dtrCorpo("ec_datfin") = dtrMovord("mo_datfin")
            End If

            'Valore della riga per la disimpegnabilità
            If NTSCStr(dtrCorpo("ec_umprz")) <> "S" Then
                lVal = ArrDbl(ArrDbl(dPrezzo * dQuant / NTSCDec(dtrCorpo("ec_perqta")) * (100 - NTSCDec(dtrCorpo("ec_scont1"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont2"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont3"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont4"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont5"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont6"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scontp"))) / 100 - NTSCDec(dtrCorpo("ec_scontv")), oCldBoll.TrovaNdec(0)) * (100 - NTSCDec(dttET.Rows(0)("et_scont1"))) / 100 * (100 - NTSCDec(dttET.Rows(0)("et_scont2"))) / 100 * (100 - NTSCDec(dttET.Rows(0)("et_scopag"))) / 100, oCldBoll.TrovaNdec(0))
            Else
                lVal = ArrDbl(ArrDbl(dPrezzo * dColli / NTSCDec(dtrCorpo("ec_perqta")) * (100 - NTSCDec(dtrCorpo("ec_scont1"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont2"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont3"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont4"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont5"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scont6"))) / 100 * (100 - NTSCDec(dtrCorpo("ec_scontp"))) / 100 - NTSCDec(dtrCorpo("ec_scontv")), oCldBoll.TrovaNdec(0)) * (100 - NTSCDec(dttET.Rows(0)("et_scont1"))) / 100 * (100 - NTSCDec(dttET.Rows(0)("et_scont2"))) / 100 * (100 - NTSCDec(dttET.Rows(0)("et_scopag"))) / 100, oCldBoll.TrovaNdec(0))
            End If

            'Riportiamo il rk. d'origine (tipo, anno, serie, numero e riga!)
            dtrCorpo("ec_ortipo") = dtrMovord("mo_tipork")
            dtrCorpo("ec_oranno") = dtrMovord("mo_anno")
            dtrCorpo("ec_orserie") = dtrMovord("mo_serie")
            dtrCorpo("ec_ornum") = dtrMovord("mo_numord")
            dtrCorpo("ec_orriga") = dtrMovord("mo_riga")
            'Valorizzo il flag di evasione totale/parziale
            bNonValidare = False
            dtrCorpo("ec_salcon") = strFlevas
            bNonValidare = bolOldNonValidare
            'Riporto in bolla le quantità vendute per gestire la disimpegnabilità
            dtrCorpo("ec_coldisimp") = dColli
            dtrCorpo("ec_qtadisimp") = dQuant
            dtrCorpo("ec_valdisimp") = lVal

            bNonValidare = bolOldNonValidare
            ' The order lot is copied unless the company setting ProponiLottoMagSeLottoManuale for
            ' this document type equals 1. The default is 0.
            If NTSCInt(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "ProponiLottoMagSeLottoManuale", "0", dttET.Rows(0)("et_tipork").ToString, "0")) <> 1 Then
                dtrCorpo("ec_lotto") = dtrMovord("mo_lotto")
            End If
            dtrCorpo("ec_revdis") = dtrMovord("mo_revdis")
            'Inizio Case 2914
            dtrCorpo("ec_disbas") = dtrMovord("mo_disbas")
            ' The parent bill-of-materials links are carried only for bDocumentoU.
            If bDocumentoU Then 'CASO 6824
                dtrCorpo("ec_disbasp") = dtrMovord("mo_disbasp")
                dtrCorpo("ec_disbasriga") = dtrMovord("mo_disbasriga")
            End If
            dtrCorpo("ec_disbasvers") = dtrMovord("mo_disbasvers")
            dtrCorpo("ec_dtvaldb") = dtrMovord("mo_dtvaldb")
            'Fine Case 2914
            'Inizio Case 3497
            dtrCorpo("ec_ciclo") = dtrMovord("mo_ciclo")
            dtrCorpo("ec_ciclovers") = dtrMovord("mo_ciclovers")
            'Fine Case 3497
            dtrCorpo("xxo_orultagg") = dtrMovord("mo_ultagg")
            ' INIZIO MODULO PM
            If bModPM Then
                If ScriviRigaOrdNota_InsertIntoPM(dttCorpo, bDocumentoU, lRifRigaT, NTSCInt(dtrCorpo("ec_commeca")), NTSCInt(dtrCorpo("ec_pmtaskid"))) = False Then
                    CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
                    If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
                    dttCorpo.Rows(dttCorpo.Rows.Count - 1).Delete()
                    Return False
                End If
            End If
            ' FINE MODULO PM

            ' Case 7470
            dtrCorpo("ec_tctaglia") = dtrMovord("mo_tctaglia")
            dtrCorpo("ec_tcindtagl") = dtrMovord("mo_tcindtagl")
            ' The xxo_ size fields are copied only for bDocumentoU.
            If bDocumentoU Then
                dtrCorpo("xxo_tcindtaglf") = dtrMovord("xxo_tcindtaglf")
                dtrCorpo("xxo_tctagliaf") = dtrMovord("xxo_tctagliaf")
            End If
            ' END CASE 7470
            ' Case 10737
            If bModCE = True Then
                dtrCorpo("ec_codcesp") = dtrMovord("mo_codcesp")
                dtrCorpo("ec_codcamc") = dtrMovord("mo_codcamc")
            End If

            'CASO 9364
            SettaValoriRiga(dttEC.Rows(dttEC.Rows.Count - 1))

            ' For bDocumentoU, the ipcl references to the order line are filled only if the header
            ' warehouse et_magimp has a table row with tb_gestipcl S. If no row is found, nothing
            ' is set.
            If bDocumentoU Then
                Dim dtrTabmaga As DataRow = GetTabmagaRow(NTSCInt(dttET.Rows(0)("et_magimp")))
                If dtrTabmaga IsNot Nothing AndAlso NTSCStr(dtrTabmaga("tb_gestipcl")) = "S" Then
                    dtrCorpo("ec_ipcltipo") = dtrMovord("mo_tipork")
                    dtrCorpo("ec_ipclanno") = dtrMovord("mo_anno")
                    dtrCorpo("ec_ipclserie") = dtrMovord("mo_serie")
                    dtrCorpo("ec_ipclnum") = dtrMovord("mo_numord")
                    dtrCorpo("ec_ipclriga") = dtrMovord("mo_riga")
                End If
            End If

            'Riporto il paese d'origine dall'ordine
            If NTSCStr(dtrMovord("mo_paeorigv")).Trim <> "" Then dtrCorpo("ec_paeorigv") = dtrMovord("mo_paeorigv")
            dtrCorpo("ec_codutcn") = dtrMovord("mo_codutcn")

            dtrCorpo = Nothing
            ' Closing the phase is the last step before success.
            CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
            Return True
        Catch ex As Exception
            ' Any exception closes the set-fields phase, is passed to GestErr, and the method
            ' returns False without deleting the row.
            CORPO_EndSetFileds(dttEC.Rows(dttEC.Rows.Count - 1))
            If bDocumentoU Then CORPOIMP_EndSetFileds(dttECIMP.Rows(dttECIMP.Rows.Count - 1))
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

End Class
