' Drives the editing of one bank batch of due items (SCADEN rows) and the accounting entry it
' produces, validating header values before handing work to the CLDCGDIST data layer or to the
' CLELBMENU object held in oCleComm. LeggiDatiDitta loads the company first; Nuovo or Apri then
' fill the caller's DataSet, keep it as dsShared and hook column handlers on SCADEN, after which
' the edXxx_Validated methods set the header fields one by one. TestPreSalva checks the whole
' entry, Salva writes it through SaveReg, and Cancella deletes it and calls Ripristina to reset
' the fields. Public fields carry the state between calls and several methods read them in place
' of parameters, so the order of calls matters. Messages and questions reach the caller through
' ThrowRemoteEvent, and the user's answer comes back in the event's RetValue.
Imports System.Drawing
Imports System.Reflection
Imports SytaVan.CLN__STD

''' <summary>
''' Holds the batch being edited in public fields that the caller reads and writes directly.
''' TestEscomp, CalcolaValutaMedia, CalcolaDataValuta and Salva take much of their input from these
''' fields rather than from parameters, so the fields must already hold the company, batch and
''' registration data when those methods run.
''' </summary>
Public Class CLECGDIST
    Inherits CLE__BASN

#Region " Proprietà e costanti x GetFlag(Moduli) "

    ''' <summary>
    ''' Mask returned by the read-only Moduli property. The region title ties these six values to
    ''' GetFlag(Moduli), and nothing in the class writes them after initialization.
    ''' </summary>
    Private Moduli_P As Int32 = 37
    Public ReadOnly Property Moduli() As Int32
        Get
            Return Moduli_P
        End Get
    End Property

    ''' <summary>
    ''' Second mask, read through ModuliExt; like Moduli it keeps its initial value for the object's
    ''' whole life.
    ''' </summary>
    Private ModuliExt_P As Int32 = 5120
    Public ReadOnly Property ModuliExt() As Int32
        Get
            Return ModuliExt_P
        End Get
    End Property

    ''' <summary>
    ''' A zero mask has no bit set; the supplementary and partner masks and their extended forms
    ''' below all start at zero.
    ''' </summary>
    Private ModuliSup_P As Int32 = 0
    Public ReadOnly Property ModuliSup() As Int32
        Get
            Return ModuliSup_P
        End Get
    End Property

    Private ModuliSupExt_P As Int32 = 0
    Public ReadOnly Property ModuliSupExt() As Int32
        Get
            Return ModuliSupExt_P
        End Get
    End Property


    Private ModuliPtn_P As Int32 = 0
    Public ReadOnly Property ModuliPtn() As Int32
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Private ModuliPtnExt_P As Int32 = 0
    Public ReadOnly Property ModuliPtnExt() As Int32
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Set in Init by casting the base class's ocldBase. The lookups through ValCodiceDb and every
    ''' load, save and delete of the entry go through this object, so it cannot be used before Init.
    ''' </summary>
    Public oCldDist As CLDCGDIST
    ''' <summary>
    ''' When True (the default) the causal is mandatory, Apri reads the two journal rows from
    ''' PRINOT, and TestPreSalva checks the accounts, competence dates and debit/credit balance.
    ''' When False those steps are skipped and Apri blanks the description, date, causal and rate
    ''' instead.
    ''' </summary>
    Public bModuliAcquistati As Boolean = True
    Public bRiferimFattureInCG As Boolean = False
    Public bRidCodClieDebTurnoDest As Boolean = False
    Public bStampaRiferimentiFatture As Boolean = False
    ''' <summary>
    ''' Enables, in TestPreSalva, the check that the PRIANA analytic rows carry the expenses account
    ''' and add up to its amount. That check is skipped when bCa2 is True, where ControllaPriana2
    ''' checks PRIANA2 instead.
    ''' </summary>
    Public bModuloCA As Boolean = False
    ''' <summary>
    ''' Single-row tables of the current selection, each read as Rows(0): dttAnaz is the company row
    ''' loaded by LeggiDatiDitta, dttTabesco the fiscal year loaded by TestEscomp, dttTabbanc and
    ''' dttTabcauc the bank and causal accepted by their validators, dttConto and dttContoSpese the
    ''' counter account and the expenses account. An empty dttConto or dttContoSpese means that
    ''' account has not been chosen.
    ''' </summary>
    Public dttAnaz As New System.Data.DataTable, dttTabesco As New System.Data.DataTable, dttTabbanc As New System.Data.DataTable, dttTabcauc As New System.Data.DataTable, dttConto As New System.Data.DataTable, dttContoSpese As New System.Data.DataTable
    ''' <summary>
    ''' "A" or "P", set by Nuovo from the filter and by Apri from the first item's sc_darave; items
    ''' on the 'A' side give "P". CalcolaTotali, TestPreSalva and ControllaPriana2 flip amount signs
    ''' by it, RecordNuovo uses it to stop mixing sides, and Ripristina sets it to "".
    ''' </summary>
    Public strTipoScadenze As String = "A"
    ''' <summary>
    ''' Batch type, year and number identify the batch for CaricaReg, SaveReg, the duplicate check
    ''' in Salva and the file generators. TestPreSalva rejects a zero year or number, and type "1"
    ''' turns on the single RID type check.
    ''' </summary>
    Public strDistTipo As String = ""
    Public nDistAnno As Integer = 0
    Public lDistNum As Integer = 0
    ''' <summary>
    ''' Currency code of the batch, 0 when none. Nuovo reads it from the "SC_CODVALU = " part of the
    ''' filter and Apri from the first SCADEN row. A non-zero code makes edCambio_Validated and
    ''' TestPreSalva demand a non-zero dCambio, and RecordNuovo refuses items in another currency.
    ''' </summary>
    Public nValuta As Integer = 0
    ''' <summary>
    ''' Bank code accepted by edBanca_Validated; zero is allowed there but refused by TestPreSalva.
    ''' CalcolaDataValuta passes it on, so the bank should be set before value dates are computed.
    ''' </summary>
    Public nBanca As Integer = 0
    ''' <summary>
    ''' Causal code accepted by edCausale_Validated or read by Apri. Zero with bModuliAcquistati
    ''' blocks saving, and a non-zero value drives the permission checks in Salva and Cancella.
    ''' </summary>
    Public nCausale As Integer = 0
    Public dCambio As Decimal = 0
    ''' <summary>
    ''' Fiscal year accepted by the last successful TestEscomp, or read from the journal row by
    ''' Apri, and passed to SaveReg.
    ''' </summary>
    Public nEscompCorr As Integer = 0
    Public strDatreg As String = "" 'data reg prima nota
    ''' <summary>
    ''' Registration number. Nuovo holds it at 999999999 until LegAggRegcDitt supplies the real one,
    ''' so TestEscomp's "same date and number not above the last printed one" test treats a new
    ''' entry as numbered after every existing one on that date.
    ''' </summary>
    Public lNumreg As Integer = 0
    ''' <summary>
    ''' Value dates for the counter account row (Con) and the expenses row (Acc). Nuovo and Apri
    ''' seed them with the registration date, and they are recomputed from the weighted due date
    ''' when the account has an_accperi "V", unless the matching bForzataDataValuta flag is set.
    ''' </summary>
    Public strDtvalutaCon As String
    Public strDtvalutaAcc As String
    ''' <summary>
    ''' While True, the value date of that row is kept as entered. Nuovo and Apri reset both flags
    ''' to False, and the class never sets them True itself.
    ''' </summary>
    Public bForzataDataValutaCon As Boolean = False
    Public bForzataDataValutaAcc As Boolean = False
    ''' <summary>
    ''' Competence start and end dates for the two rows; TestPreSalva requires them to differ when
    ''' the account has an_accperi "S".
    ''' </summary>
    Public strDatiniCon As String = ""
    Public strDatiniAcc As String = ""
    Public strDatfinCon As String = ""
    Public strDatfinAcc As String = ""
    ''' <summary>
    ''' Set by TestEscomp when an opened entry is already on the printed journal and the password is
    ''' wrong. TestPreSalva and Cancella then refuse, so the entry can be viewed but not saved or
    ''' deleted.
    ''' </summary>
    Public bNonmodif As Boolean = False
    ''' <summary>
    ''' Passed to SaveReg; Ripristina sets it to True, while its initial value is False.
    ''' </summary>
    Public bConfnumpro As Boolean = False
    ''' <summary>
    ''' Values for pn_spunta and pn_chiusecb of the two rows: "N" for a new entry, copied from
    ''' PRINOT by Apri.
    ''' </summary>
    Public strSpuntaCon As String = ""
    Public strChiusecbCon As String = ""
    Public strSpuntaAcc As String = ""
    Public strChiusecbAcc As String = ""
    ''' <summary>
    ''' The journal-print check in TestEscomp runs only when this is "N". It is also passed to the
    ''' loads, saves and lookups, and RecordNuovo uses it as the sc_integr value in its duplicate
    ''' test.
    ''' </summary>
    Public strPnint As String = "N"
    ''' <summary>
    ''' The DataSet being edited, the same object the caller passed to Nuovo or Apri as dsDist.
    ''' Clearing its tables, as Nuovo, Apri and Ripristina do, also empties the caller's DataSet.
    ''' </summary>
    Public dsShared As System.Data.DataSet
    ''' <summary>
    ''' bNew is True between Nuovo and the first successful Salva. bOpen is True after Apri or a
    ''' successful Salva; with it set, TestEscomp only marks the entry read-only on a wrong password
    ''' instead of refusing it.
    ''' </summary>
    Public bNew As Boolean = False
    Public bOpen As Boolean = False
    ''' <summary>
    ''' Passed to SaveReg as is.
    ''' </summary>
    Public bGestabp As Boolean = False
    Public bUsaDataValBon As Boolean = False
    Public bOldPrefixBonif As Boolean = False
    Public bRidCodCLieDeb As Boolean = False
    ''' <summary>
    ''' bGestMav and bGestMavExt go to GenMav. bGestRid goes to GenRid and enables the RID type
    ''' check in TestPreSalva for batch type "1".
    ''' </summary>
    Public bGestMav As Boolean = False
    Public bGestMavExt As Boolean = False
    Public bGestRid As Boolean = False
    Public bOldPrefixRiba As Boolean = False
    ''' <summary>
    ''' Options forwarded to the file generators GenAbiBonifRiba, GenRid, GenMav and GenBonifEst,
    ''' together with the path in strPathFileAbi.
    ''' </summary>
    Public bPrefissaFileAbiConDitta As Boolean = False
    Public bRaggruppaBonificiForn As Boolean = False
    Public bDataScadInDataValBenef As Boolean = False
    Public strPathFileAbi As String = ""
    ''' <summary>
    ''' Compared, ignoring case, with the text the user types when TestEscomp asks for a password to
    ''' touch an entry already on the printed journal.
    ''' </summary>
    Public strPassw As String = "CHANGE_ME"
    ''' <summary>
    ''' Company closing type, read from ANADITAC by LeggiDatiDitta. When it is "S", TestEscomp
    ''' compares against the tb_dtullg/tb_rgullg pair even for a year other than the current one.
    ''' </summary>
    Public strTipoChiusure As String = ""
    ''' <summary>
    ''' Set by every SCADEN column change and by Nuovo. Salva calls SaveReg only while it is True
    ''' and clears it after a successful save.
    ''' </summary>
    Public bHasChanged As Boolean = False
    ''' <summary>
    ''' True only inside Cancella and Ripristina, and reset in their Finally blocks. While it is
    ''' set, edCambio_Validated accepts the rate as is, edCausale_Validated skips the permission
    ''' check, and edContoSpese_Validated skips the analytic checks and the clearing of analytic
    ''' rows.
    ''' </summary>
    Public bInApri As Boolean = False
    ''' <summary>
    ''' Set by Nuovo and Apri when ModuliSupDittaDitt has bit 128 for the company, and cleared by
    ''' Nuovo when the fiscal year has tb_gestcadp "N". While it is True, PRIANA2 rows are checked
    ''' by edContoSpese_Validated and Cancella, and stamped and checked by TestPreSalva.
    ''' </summary>
    Public bCa2 As Boolean = False 'duplice contabilita'
    ''' <summary>
    ''' Passed through unchanged to every CaricaReg call.
    ''' </summary>
    Public lIIttproesebappo As Integer = 0
    Public lIItttasks As Integer = 0
    ''' <summary>
    ''' Permission blocks loaded for the company by AccconfGetBlocchi in LeggiDatiDitta and passed
    ''' to each AccconfCheck. They are consulted only when oApp.oGvar.bGestAccconf is set.
    ''' </summary>
    Public dttAccconf As System.Data.DataTable = New System.Data.DataTable
    ''' <summary>
    ''' Causal as it was when Apri loaded the entry (0 for a new one). If the user has changed the
    ''' causal since, Salva and Cancella require permission on this one as well as on the new one.
    ''' </summary>
    Public nCodCaucOpen As Integer = 0

    ''' <summary>
    ''' The default data layer name "BD__BASE" is replaced by "BDCGDIST" before MyBase.Init runs,
    ''' while a name already set by a subclass is kept. ocldBase is then cast to CLDCGDIST, which
    ''' throws if it holds another type. Returns True without looking at the base result.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT,
                        ByRef oCleLbmenu As Object, strTabella As String,
                        bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BDCGDIST"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldDist = CType(ocldBase, CLDCGDIST)
        oCldDist.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Must run before any method that reads dttAnaz or strDittaCorrente. It loads the company row,
    ''' publishes the company code, refuses a company with no account managed by due items, reads
    ''' the closing type and loads the permission blocks. Returns False after a message on refusal
    ''' or error.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(strDitta As String) As Boolean

        Dim dtrTmp As System.Data.DataTable = New System.Data.DataTable

        Try
            oCldDist.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz, "", "", "")
            ' The menu object in oCleComm keeps its own copy of the current company, so both are
            ' set together.
            strDittaCorrente = strDitta
            CType(oCleComm, CLELBMENU).strDittaCorrente = strDittaCorrente
            'verifica l'app possa girare
            If Not oCldDist.CheckContiScad(strDittaCorrente) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237064524866164, "Il programma non può essere utilizzato in quanto per la ditta selezionata nessun conto è gestito a SCADENZE!")))
                Return False
            End If
            'carica la tipologia chiusure
            oCldDist.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dtrTmp, "", "", "")
            ' Rows(0) expects ANADITAC to return a row; with none, the exception lands in the
            ' Catch and the method returns False.
            strTipoChiusure = dtrTmp.Rows(0)("ac_flgiobol").ToString
            ' The scratch table is emptied once the closing type has been read.
            dtrTmp.Clear()
            CType(oCleComm, CLELBMENU).AccconfGetBlocchi(strDitta, "1", dttAccconf)
            Return True

        Catch ex As Exception
            ' Most methods end the same way: when GestErrorCallThrow is true the exception is
            ' rethrown as NTSException; otherwise it is reported with ThrowRemoteEvent, and the
            ' function returns its default (False, 0 or Nothing) unless it returns something
            ' explicitly.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Accepts a fiscal year that is not below the company's lowest open year, which is tb_escompp
    ''' or, when that is 0, tb_escomp. For example, with tb_escompp 0 and tb_escomp 12, year 11 is
    ''' refused, while 12 or 13 go on to the TABESCO lookup. The description comes back through
    ''' strDesEscomp.
    ''' </summary>
    Public Overridable Function ValidaEsComp(nEscomp As Integer, ByRef strDesEscomp As String) As Boolean

        Dim nEscompp As Integer = 0

        Try
            nEscompp = NTSCInt(dttAnaz.Rows(0)("tb_escompp"))
            If nEscompp = 0 Then nEscompp = NTSCInt(dttAnaz.Rows(0)("tb_escomp"))
            ' Year 0 passes only when the lowest open year is 0 as well, and in that case the
            ' lookup below is skipped.
            If nEscomp < nEscompp Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972718860156250, "L'esercizio contabile |" & nEscomp.ToString & "| non può essere minore dell'esercizio |" & nEscompp & "|")))
                Return False
            End If

            If nEscomp > 0 Then
                If oCldDist.ValCodiceDb(nEscomp.ToString, strDittaCorrente, "TABESCO", "N", strDesEscomp, Nothing, "", "", "") = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972619762343750, "Esercizio contabile |" & nEscomp.ToString & "| inesistente")))
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Checks that nEscomp may be used for the entry at strDatreg and, for a new entry, that the
    ''' date fits the fiscal year. When the entry sits at or before the last printed journal
    ''' position, it asks for the password. It loads the year into dttTabesco and, on success,
    ''' stores nEscompCorr. strDatreg and lNumreg here are parameters that hide the fields of the
    ''' same names.
    ''' </summary>
    Public Overridable Function TestEscomp(nEscomp As Integer,
                                           strDatreg As String, lNumreg As Integer, bNewReg As Boolean,
                                           strEscomp As String) As Boolean
        Dim nEscompp As Integer = 0
        Dim strMsgPwd As String = ""

        Try

            If bNewReg Then

                Select Case strEscomp

                    Case "A"

                        If nEscomp = NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                            nEscompp = 0
                        ElseIf nEscomp = NTSCInt(dttAnaz.Rows(0)("tb_escompp")) Then
                            nEscompp = 0
                        End If
                        If nEscompp > 0 Then
                            If nEscompp < NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129017139857075750, "E' possibile inserire registrazioni solo con esercizio di competenza uguale o superiore a quello corrente o, se in doppio esercizio, uguale a quello precedente!")))
                                Return False
                            End If
                        End If

                    ' "P" asks for the previous year, which a new entry may use only when the
                    ' company's status is double year ("S").
                    Case "P"

                        If dttAnaz.Rows(0)("tb_azdoppes").ToString <> "S" Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129017136929732000, "Non è possibile inserire/modificare registrazioni nell'esercizio precedente in quanto in anagrafica ditta lo status non è impostato su 'doppio esercizio'.")))
                            Return False
                        End If

                End Select

            End If

            ' Year rules by company status: "N" and "C" allow only the current year, "S" also the
            ' previous one. In both cases a later year passes when the BSCGPRIN setting
            ' AccettaEsercizioSuperiore is true, which is what the empty Then branches express.
            Select Case dttAnaz.Rows(0)("tb_azdoppes").ToString
                Case "N", "C"
                    If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                        If nEscomp > NTSCInt(dttAnaz.Rows(0)("tb_escomp")) And CType(oCldDist.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "AccettaEsercizioSuperiore", "0", " ", "0"), Boolean) Then
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972723219062500, "Possono essere inserite/modificate/cancellate solo registrazioni relative all'esercizio CORRENTE")))
                            ' For an existing entry this branch only warns and validation
                            ' continues; under "S" an unsuitable year is refused for new and
                            ' existing entries alike.
                            If bNewReg Then Return False
                        End If
                    End If
                Case "S"
                    If nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) And _
                        nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escompp")) Then

                        If nEscomp > NTSCInt(dttAnaz.Rows(0)("tb_escomp")) And CType(oCldDist.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "AccettaEsercizioSuperiore", "0", " ", "0"), Boolean) Then
                        Else
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972724981875000, "Possono essere inserite/modificate/cancellate solo registrazioni relative all'esercizio CORRENTE o PRECEDENTE ")))
                            Return False
                        End If
                    End If
            End Select

            ' The year row loaded here is what Nuovo later reads tb_gestcadp from, unless one of
            ' the branches below clears it.
            oCldDist.ValCodiceDb(nEscomp.ToString, strDittaCorrente, "TABESCO", "N", "", dttTabesco, "", "", "")

            If bNewReg Then

                ' Assigns the local parameter only; the field of the same name is untouched.
                lNumreg = 999999999

                ' For a new entry, the date may not precede tb_dtineser and may exceed tb_dtfieser
                ' by at most six months (DateAdd "m"). Any date past tb_dtfieser also needs a YES
                ' from the user.
                If CDate(strDatreg) < NTSCDate(dttTabesco.Rows(0)("tb_dtineser")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972735662500000, "La data di registrazione non può essere inferiore alla data di inizio esercizio di competenza (|" & IntSetDate(dttTabesco.Rows(0)("tb_dtineser").ToString) & "|)")))
                    dttTabesco.Clear()
                    Return False
                End If

                If CDate(strDatreg) > DateAdd("m", 6, NTSCDate(dttTabesco.Rows(0)("tb_dtfieser"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972736322500000, "La data di registrazione non può essere oltre 6 mesi dalla data di fine esercizio di competenza (|" & IntSetDate(dttTabesco.Rows(0)("tb_dtfieser").ToString) & "|)")))
                    dttTabesco.Clear()
                    Return False
                End If

                If CDate(strDatreg) > NTSCDate(dttTabesco.Rows(0)("tb_dtfieser")) Then
                    ' The table is cleared before the question, so even after YES dttTabesco stays
                    ' empty and Nuovo's tb_gestcadp check finds no row.
                    dttTabesco.Clear()
                    Dim evento As NTSEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 127972737498906250, "Data non compresa nell'esercizio. Confermi ugualmente ? "))
                    ThrowRemoteEvent(evento)
                    If evento.RetValue = "NO" Then Return False
                End If

                ' Only the prompt text differs between new and existing entries; the password
                ' check that follows is shared.
                strMsgPwd = oApp.Tr(Me, 127972740411562500, "Libro giornale stampato fino a data successiva a quella indicata per la nuova registrazione. Digitare Password per forzare l'inserimento:")

            Else

                strMsgPwd = oApp.Tr(Me, 127972740520468750, "Registrazione già stampata su libro giornale. Digitare Password per forzare modifica:")

            End If

            ' The printed-journal checks run only when strPnint is "N".
            If strPnint = "N" Then
                ' Chooses the printed-journal position to compare with: tb_dtullgp/tb_rgullgp when
                ' the closing type is not "S" and the year is not the current one,
                ' tb_dtullg/tb_rgullg otherwise.
                If strTipoChiusure <> "S" And nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                    ' The entry counts as printed if its date is earlier than the printed date, or
                    ' the same date with a number not above the printed number. For example, if
                    ' the journal is printed up to number 40 on date D, entry D/40 asks for the
                    ' password and D/41 does not; a new entry on D carries 999999999, so it asks
                    ' only if the printed number reaches that.
                    If NTSCDate(strDatreg) < NTSCDate(dttAnaz.Rows(0)("tb_dtullgp")) Or (NTSCDate(strDatreg) = NTSCDate(dttAnaz.Rows(0)("tb_dtullgp")) And lNumreg <= NTSCInt(dttAnaz.Rows(0)("tb_rgullgp"))) Then

                        ' The "INPUTPWD" event asks the caller for a password, and the caller puts
                        ' the typed text in RetValue.
                        Dim evPassw As NTSEventArgs = New NTSEventArgs("INPUTPWD", strMsgPwd)
                        ThrowRemoteEvent(evPassw)
                        If strPassw.ToUpper <> evPassw.RetValue.ToUpper Then
                            ' For an opened entry, a wrong password leaves the entry viewable but
                            ' sets bNonmodif; for a new entry, it stops the insertion.
                            If bOpen Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869107450000, "Password non corretta : modifica non consentita")))
                                bNonmodif = True
                            Else
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128097825489733662, "Password non corretta : inserimento non consentito")))
                                Return False
                            End If
                        End If

                    End If
                Else
                    If NTSCDate(strDatreg) < NTSCDate(dttAnaz.Rows(0)("tb_dtullg")) Or (NTSCDate(strDatreg) = NTSCDate(dttAnaz.Rows(0)("tb_dtullg")) And lNumreg <= NTSCInt(dttAnaz.Rows(0)("tb_rgullg"))) Then

                        Dim evPassw As NTSEventArgs = New NTSEventArgs("INPUTPWD", strMsgPwd)
                        ThrowRemoteEvent(evPassw)
                        If strPassw.ToUpper <> evPassw.RetValue.ToUpper Then
                            If bOpen Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127972746119843750, "Password non corretta : modifica non consentita")))
                                bNonmodif = True
                            Else
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869125702000, "Password non corretta : inserimento non consentito")))
                                Return False
                            End If
                        End If

                    End If
                End If
            End If

            ' Reached only when every check has passed; this is the year later passed to SaveReg.
            nEscompCorr = nEscomp
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Accepts a causal code. Zero passes only when bModuliAcquistati is False. A non-zero code
    ''' must exist in TABCAUC, match the company's chart of accounts if it names one, have no VAT
    ''' register (tb_tipreg blank or a single space) and have tb_tipmov "X". When permissions are
    ''' managed and the code is not inside Cancella/Ripristina, it must also be allowed for insert
    ''' or modify. nCausale and dttTabcauc are replaced only after all checks pass, so a rejected
    ''' code keeps the previous causal.
    ''' </summary>
    Public Overridable Function edCausale_Validated(nCodcaus As Integer, ByRef strDescaus As String) As Boolean

        Dim dttTemp As System.Data.DataTable = New System.Data.DataTable

        Try

            If nCodcaus = 0 Then

                If bModuliAcquistati Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869547070000, "Causale contabile obbligatoria")))
                    Return False
                Else
                    strDescaus = ""
                    Return True
                End If

            End If

            If oCldDist.ValCodiceDb(nCodcaus.ToString, strDittaCorrente, "TABCAUC", "N", "", dttTemp, "", "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242298772251431, "Codice causale |'" & nCodcaus.ToString & "'| inesistente")))
                Return False
            End If

            'piano dei conti ----------------------------------------------------------------------
            If dttTemp.Rows(0)("tb_codpcon").ToString.Trim <> "" Then
                ' The causal's side is trimmed and upper-cased; the company's side is only
                ' upper-cased.
                If dttTemp.Rows(0)("tb_codpcon").ToString.Trim.ToUpper <> dttAnaz.Rows(0)("tb_azcodpcon").ToString.ToUpper Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129397238026904297, "La causale selezionata è associata ad un piano dei conti diverso da quello utilizzato dalla ditta in uso!")))
                    Return False
                End If
            End If
            'Fine piano dei conti ------------------------------------------------------------------

            'controlla IVA
            If Not (dttTemp.Rows(0)("tb_tipreg").ToString = "" Or dttTemp.Rows(0)("tb_tipreg").ToString = " ") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242300496580531, "Causale IVA non ammessa")))
                Return False
            End If
            'controlla tipmov
            If dttTemp.Rows(0)("tb_tipmov").ToString <> "X" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869631084000, "Causale non di tipo 'saldo scadenze'")))
                Return False
            End If

            If oApp.oGvar.bGestAccconf And Not bInApri Then
                ' The IIf asks permission for "INS" on a new entry and "MOD" on an opened one.
                If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, IIf(bNew, "INS", "MOD").ToString, strDittaCorrente, "1", "", 0, 0, 0, nCodcaus) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129542697987812500, "Utente non abilitato all'utilizzo della causale |'" & nCodcaus.ToString & "'|")))
                    Return False
                End If
            End If

            nCausale = nCodcaus
            dttTabcauc = dttTemp
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Zero clears the description and is accepted without a lookup, but leaves dttTabbanc as it
    ''' was; TestPreSalva later refuses a zero bank. A non-zero code must exist in TABBANC, and its
    ''' description comes back through strDesbanc.
    ''' </summary>
    Public Overridable Function edBanca_Validated(nCodbanc As Integer, ByRef strDesbanc As String) As Boolean

        Dim bRes As Boolean = False
        Dim dttTemp As System.Data.DataTable = New System.Data.DataTable

        Try

            If nCodbanc = 0 Then
                strDesbanc = ""
                nBanca = nCodbanc
                Return True
            Else
                bRes = oCldDist.ValCodiceDb(nCodbanc.ToString, strDittaCorrente, "TABBANC", "N", strDesbanc, dttTemp, "", "", "")
            End If

            If Not bRes Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237854240504900, "Codice banca |'" & nCodbanc.ToString & "'| inesistente")))
                Return False
            End If

            ' The bank row and code change only on success, so a rejected code keeps the previous
            ' bank.
            dttTabbanc = dttTemp
            nBanca = nCodbanc

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' For a foreign currency (nValuta &gt; 0), a non-zero rate is offered for the exchange-rate
    ''' table on strDatDoc, stored there only on YES; dCambio takes the rate either way. With
    ''' nValuta 0 nothing is stored.
    ''' </summary>
    Public Overridable Function edCambio_Validated(ByRef dCambioIn As Decimal, strDatDoc As String) As Boolean
        Dim dApp As Decimal = 0, evento As NTSEventArgs
        Try
            ' Inside Cancella/Ripristina the rate is taken without prompts or checks, even when it
            ' is zero.
            If bInApri Then
                dCambio = dCambioIn
                Return True
            Else
                ' In local currency (nValuta 0) the call succeeds without touching dCambio.
                If nValuta > 0 Then
                    If dCambioIn <> 0 Then
                        evento = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128242311364657991, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & nValuta.ToString & "|'"))
                        ThrowRemoteEvent(evento)
                        ' Any answer other than "YES" skips the table update but still keeps the
                        ' typed rate.
                        If evento.RetValue = "YES" Then
                            oCldDist.AggiornaCambio(nValuta, strDatDoc, dCambioIn, True)
                        End If
                        dCambio = dCambioIn
                    Else
                        ' A zero rate for a foreign currency is refused, and dCambio keeps its old
                        ' value.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127979722607588704, "Digitare il valore del cambio")))
                        Return False
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Accepts the counter account. Zero empties dttConto, meaning no counter account, which
    ''' TestPreSalva then refuses when bModuliAcquistati is set. A non-zero code must exist in
    ''' ANAGRA and must not be managed by items (an_partite "S").
    ''' </summary>
    Public Overridable Function edConto_Validated(nCod As Integer, ByRef strDescr As String) As Boolean

        Dim bRes As Boolean = False
        Dim dttTemp As System.Data.DataTable = New System.Data.DataTable
        Dim strDtvaluta As String = ""
        Dim bConvalmedia As Boolean = False

        Try
            If nCod = 0 Then
                strDescr = ""
                dttConto.Clear()
                Return True
            Else
                bRes = oCldDist.ValCodiceDb(nCod.ToString, strDittaCorrente, "ANAGRA", "N", strDescr, dttTemp, "", "", "")
            End If

            If Not bRes Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242344700912563, "Codice conto |'" & nCod.ToString & "'| inesistente")))
                Return False
            End If

            If dttTemp.Rows(0)("an_partite").ToString = "S" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242345110447987, "Il codice conto contropartita non deve essere gestito a partite/scadenze")))
                Return False
            End If

            ' The table is replaced before the value date is computed; CalcolaDataValuta receives
            ' the code, not the table.
            dttConto = dttTemp
            ' Recomputed only for an an_accperi "V" account on a new entry whose value date is not
            ' forced. For example, selected items whose weighted due date falls 25 days after
            ' strDatreg give that date from CalcolaValutaMedia, and CalcolaDataValuta then adjusts
            ' it for bank, account and causal.
            If dttTemp.Rows(0)("an_accperi").ToString = "V" And Not bForzataDataValutaCon And bNew Then
                strDtvaluta = CalcolaValutaMedia()
                strDtvalutaCon = CalcolaDataValuta(nCod, strDtvaluta)
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Accepts the expenses account and keeps the analytic rows in step with it. Zero empties
    ''' dttContoSpese and, outside Cancella/Ripristina, the PRIANA and PRIANA2 tables. A non-zero
    ''' code must exist and must not be managed by items. If it differs from the previous account,
    ''' the analytic rows are cleared and, for an_accperi "V", the value date is recomputed;
    ''' re-entering the same account keeps the analytic rows.
    ''' </summary>
    Public Overridable Function edContoSpese_Validated(nCod As Integer, ByRef strDescr As String) As Boolean

        Dim bApp As Boolean = False
        Dim bRes As Boolean = False
        Dim dttDescrSponseAppo() As System.Data.DataRow = Nothing
        Dim dttTemp As System.Data.DataTable = New System.Data.DataTable
        Dim lDocNum As Integer = 0
        Dim strDtvaluta As String = ""

        Try

            If bCa2 And Not bInApri Then
                If dsShared.Tables.Contains("PRIANA2") Then
                    ' Under double accounting with second-row PRIANA2 rows present, the account
                    ' cannot be changed once the company's last analytic update (tb_dtulaca) has
                    ' reached pa2_datreg of the table's first row.
                    If dsShared.Tables("PRIANA2").Select("pa2_riga = 2").Length > 0 Then
                        If NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")) >= NTSCDate(dsShared.Tables("PRIANA2").Rows(0)("pa2_datreg")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129235668317656250, "Conto non modificabile: il conto da sostituire contiene dei collegamenti alla Contabilità analitica 'Duplice contabile' e la data di registrazione non è successiva alla data ultimo aggiornamento contabilità analitica indicata in anagrafica ditta (|" & NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")).ToShortDateString & "|)")))
                            Return False
                        End If
                    End If
                End If
            End If

            If nCod = 0 Then
                strDescr = ""
                dttContoSpese.Clear()
                If Not bInApri Then
                    If dsShared.Tables.Contains("PRIANA") Then dsShared.Tables("PRIANA").Clear()
                    If dsShared.Tables.Contains("PRIANA2") Then dsShared.Tables("PRIANA2").Clear() 'duplice contabilita'
                End If
                Return True
            Else
                bRes = oCldDist.ValCodiceDb(nCod.ToString, strDittaCorrente, "ANAGRA", "N", strDescr, dttTemp, "", "", "")
            End If

            If Not bRes Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242350889551987, "Codice conto spese |'" & nCod.ToString & "'| inesistente")))
                Return False
            End If

            If dttTemp.Rows(0)("an_partite").ToString = "S" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242350907201683, "Il codice conto spese non deve essere gestito a partite/scadenze")))
                Return False
            End If

            If Not bInApri Then

                ' With no previous account, the analytic tables are cleared as long as a batch is
                ' loaded (dsShared has tables).
                If dttContoSpese.Rows.Count = 0 And dsShared.Tables.Count > 0 Then
                    dsShared.Tables("PRIANA").Clear()
                    If bCa2 Then dsShared.Tables("PRIANA2").Clear() 'duplice contabilita'
                    If dttTemp.Rows(0)("an_accperi").ToString = "V" And Not bForzataDataValutaAcc And bNew Then
                        strDtvaluta = CalcolaValutaMedia()
                        strDtvalutaAcc = CalcolaDataValuta(nCod, strDtvaluta)
                    End If

                Else
                    ' If the same account code is entered again, nothing is cleared or recomputed.
                    If Not dttContoSpese.Rows(0)("an_conto").ToString = dttTemp.Rows(0)("an_conto").ToString Then
                        dsShared.Tables("PRIANA").Clear()
                        If bCa2 Then dsShared.Tables("PRIANA2").Clear() 'duplice contabilita'
                        If dttTemp.Rows(0)("an_accperi").ToString = "V" And Not bForzataDataValutaAcc And bNew Then
                            strDtvaluta = CalcolaValutaMedia()
                            strDtvalutaAcc = CalcolaDataValuta(nCod, strDtvaluta)
                        End If
                    End If
                End If

            End If
            ' Stored on success, including inside Cancella/Ripristina, where the table checks were
            ' skipped.
            dttContoSpese = dttTemp
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Next batch number for the type and year, from the "DA" numbering; after a handled error the
    ''' function returns 0.
    ''' </summary>
    Public Overridable Function GenNewNumDist(strDistTipo As String, nDistAnno As Integer) As Integer

        Try
            GenNewNumDist = oCldDist.LegNuma(strDittaCorrente, "DA", strDistTipo, nDistAnno, True)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Totals the selected items (sc_flsaldato = 'S') into dSaldo/dSaldoV and the unbalanced
    ''' remainder into dDiff/dDiffV, in company and foreign currency. For "P" both the sums and the
    ''' remainders change sign. Example "A": items 100 and 50 give dSaldo 150, and with account 140
    ''' and expenses 10, dDiff is 150 - 140 - 10 = 0. Example "P": items summing -150 give dSaldo
    ''' 150 and, after the second flip, dDiff 0.
    ''' </summary>
    Public Overridable Function CalcolaTotali(ByRef dSaldo As Decimal, ByRef dSaldoV As Decimal, dImportoConto As Decimal, dImportoContoV As Decimal, dImportoContoSpese As Decimal, dImportoContoSpeseV As Decimal, ByRef dDiff As Decimal, ByRef dDiffV As Decimal) As Boolean

        Dim dtrT() As System.Data.DataRow = Nothing
        Dim n As Integer = 0

        Try

            ' Outputs are zeroed first, so callers see zeros even when nothing is loaded.
            dSaldo = 0
            dSaldoV = 0
            dDiff = 0
            dDiffV = 0

            ' With no batch loaded yet, the totals stay zero and the result is True.
            If dsShared.Tables.Count = 0 Then Return True

            dtrT = dsShared.Tables("SCADEN").Select("sc_flsaldato = 'S'")

            For n = 0 To dtrT.Length - 1
                dSaldo += NTSCDec(dtrT(n)("sc_importo"))
                dSaldoV += NTSCDec(dtrT(n)("sc_impval"))
            Next

            'se scadenze passive inverto il segno del residuo
            If strTipoScadenze = "P" Then
                dSaldo = dSaldo * -1
                dSaldoV = dSaldoV * -1
            End If

            ' Remainder before the sign correction; a non-zero dDiff is what TestPreSalva reports
            ' as a missing balance.
            dDiff = dSaldo - dImportoConto - dImportoContoSpese
            dDiffV = dSaldoV - dImportoContoV - dImportoContoSpeseV
            'se scadenze attive il segno del residuo resta invariato
            If strTipoScadenze = "A" Then
            Else
                ' For "P" the remainder flips back, so -5 becomes 5.
                dDiff = dDiff * -1
                dDiffV = dDiffV * -1
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Exchange rate for the currency on the given date, taken from the data layer.
    ''' </summary>
    Public Overridable Function CercaCambioDiOggi(nCodVal As Integer, dtDataValidita As String) As Decimal
        Try
            CercaCambioDiOggi = oCldDist.CercaCambioDiOggi(nCodVal, dtDataValidita)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Converts for the current company; bCancel comes back from the data layer.
    ''' </summary>
    Public Overridable Function ConvImpValuta(dImpval As Decimal, nCodVal As Integer, dtDataValidita As Date, dCambiout As Decimal, Optional ByRef bCancel As Boolean = False) As Decimal
        Try
            ConvImpValuta = oCldDist.ConvImpValuta(strDittaCorrente, False, dImpval, nCodVal, dtDataValidita, dCambiout, bCancel)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Weighted average due date of the selected items, returned as a short date string. Each
    ''' item's sc_importo is weighted by the days between strDatreg and its sc_datsca. For example,
    ''' 100 due 10 days after strDatreg and 300 due 30 days after give (100*10 + 300*30) / 400 = 25,
    ''' so the result is strDatreg plus 25 days.
    ''' </summary>
    Public Overridable Function CalcolaValutaMedia() As String

        Dim dtrT() As System.Data.DataRow = Nothing
        Dim n As Integer = 0
        Dim nPtot As Decimal = 0
        Dim nGiorni As Integer = 0
        Dim nNum As Decimal = 0
        Dim strDtValutaMedia As String

        Try

            dtrT = dsShared.Tables("SCADEN").Select("sc_flsaldato = 'S'")

            For n = 0 To dtrT.Length - 1

                ' The FirstDayOfWeek and FirstWeekOfYear arguments matter only for week intervals,
                ' so a "d" difference is a plain day count, negative for items due before
                ' strDatreg.
                nPtot += NTSCDec(dtrT(n)("sc_importo")) * DateDiff("d", NTSCDate(strDatreg), NTSCDate(dtrT(n)("sc_datsca").ToString()), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                nNum += NTSCDec(dtrT(n)("sc_importo"))

            Next

            If nNum <> 0 Then

                ' Int rounds down, so 24.75 becomes 24 and -2.5 becomes -3.
                nGiorni = NTSCInt(Int(nPtot / nNum))
                strDtValutaMedia = DateAdd("d", nGiorni, NTSCDate(strDatreg)).ToShortDateString
                Return strDtValutaMedia

            End If

            ' With no selected items, or amounts summing to zero, the registration date itself is
            ' returned.
            strDtValutaMedia = strDatreg
            Return strDtValutaMedia

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' An error that is not rethrown also yields strDatreg.
            Return strDatreg
        End Try

    End Function

    ''' <summary>
    ''' Asks the menu helper for the value date from the average date, passing the current nBanca
    ''' and nCausale, so bank and causal should be set first. The helper's extra Boolean output is
    ''' discarded, and an error yields strDatreg.
    ''' </summary>
    Public Overridable Function CalcolaDataValuta(nCodConto As Integer, strDtValutamedia As String) As String
        Dim bApp As Boolean = False

        Try
            Return CType(oCleComm, CLELBMENU).CalcolaDataValuta(strDittaCorrente, nBanca, nCodConto, nCausale, strDtValutamedia, bApp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return strDatreg
        End Try

    End Function

    ''' <summary>
    ''' Runs the checks needed before Salva and stops at the first failure with a message. The order
    ''' is: read-only flag, causal, batch year and number, rate, bank, at least one selected item,
    ''' registration date not before the batch date, and a single RID type. With bModuliAcquistati
    ''' it then checks accounts, competence dates, balance and counter account, followed by the
    ''' analytic checks. Under double accounting it stamps the second-row PRIANA2 rows with header
    ''' values before checking them.
    ''' </summary>
    Public Overridable Function TestPreSalva(dTotConto As Decimal, dTotContoV As Decimal, dTotContoSpese As Decimal, dTotContoSpeseV As Decimal, strDatdoc As String) As Boolean

        Dim dtrTmp() As System.Data.DataRow
        Dim i As Integer = 0
        Dim dSaldo As Decimal = 0
        Dim dSaldoV As Decimal = 0
        Dim dDiff As Decimal = 0
        Dim dDiffV As Decimal = 0
        Dim dtsTemp As DataSet = New DataSet
        Dim oGrby As CLEGROUPBY = Nothing
        Dim dttRaggruppato As DataTable = New DataTable

        Try

            If bNonmodif Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243137682552706, "ATTENZIONE: la registrazione non può essere modificata!")))
                Return False
            End If


            If nCausale = 0 And bModuliAcquistati Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242328610332294, "Il codice causale è obbligatorio. Inserirlo prima di salvare")))
                Return False
            End If

            If lDistNum = 0 Or nDistAnno = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242336321367955, "Anno e numero distinta sono obbligatori. Inserirli prima di salvare")))
                Return False
            End If

            If nValuta <> 0 And dCambio = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128242328593463666, "Indicare il cambio. Inserirlo prima di salvare")))
                Return False
            End If

            If nBanca = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237927474959977, "Il codice banca è obbligatorio. Inserirlo prima di salvare")))
                Return False
            End If

            dtrTmp = dsShared.Tables("SCADEN").Select("sc_flsaldato = 'S'")
            If dtrTmp.Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237928211242617, "Non è stata selezionata nessuna scadenza da autorizzare")))
                Return False
            End If

            ' An empty batch date skips the date test; otherwise the registration date must be the
            ' same or later.
            If strDatdoc <> "" Then
                If NTSCDate(strDatreg) < NTSCDate(strDatdoc) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243138409172026, "Data distinta posteriore a data registrazione")))
                    Return False
                End If
            End If
            'Gestione Trattenuta RID
            If bGestRid And strDistTipo = "1" Then

                ' Applies to batch type "1" when RID is managed. More than one row in the grouped
                ' result means the selected items carry more than one RID type, which one entry
                ' cannot hold.
                oGrby = New CLEGROUPBY()
                dttRaggruppato.Clear()
                If oGrby.NTSGroupBy(dsShared.Tables("SCADEN"), dttRaggruppato, "sc_conto", "sc_flsaldato = 'S'", "sc_tiporid") Then

                    If dttRaggruppato.Rows.Count > 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130318556526399091, "Attenzione!" & vbCrLf & "Non è possibile indicare più 'Tipi RID' nella stessa registrazione.")))
                        Return False
                    End If
                End If
            End If

            ' The result is not needed: a failed total leaves zeros, and the differences are
            ' checked below.
            CalcolaTotali(dSaldo, dSaldoV, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, dDiff, dDiffV)

            If bModuliAcquistati Then

                ' An amount in either currency without a chosen account is refused; the same rule
                ' follows for the expenses account.
                If (dTotConto <> 0 Or dTotContoV <> 0) And dttConto.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243131971063006, "Indicare il conto contropartita (è stato indicato un importo da assegnargli)")))
                    Return False
                End If

                If dttConto.Rows.Count > 0 Then
                    ' For an_accperi "S" accounts, equal start and end competence dates are
                    ' refused.
                    If dttConto.Rows(0)("an_accperi").ToString = "S" And NTSCDate(strDatiniCon) = NTSCDate(strDatfinCon) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128251570758194000, "Le date di inizio e fine competenza sul conto contropartita devono essere diverse")))
                        Return False
                    End If
                End If

                If (dTotContoSpese <> 0 Or dTotContoSpeseV <> 0) And dttContoSpese.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243132429291406, "Indicare il conto spese accessorie (è stato indicato un importo da assegnargli)")))
                    Return False
                End If

                If dttContoSpese.Rows.Count > 0 Then
                    If dttContoSpese.Rows(0)("an_accperi").ToString = "S" And NTSCDate(strDatiniAcc) = NTSCDate(strDatfinAcc) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128251570305482000, "Le date di inizio e fine competenza sul conto spese accessorie devono essere diverse")))
                        Return False
                    End If
                End If

                ' The balance must be exact in both currencies; CalcolaTotali shows how dDiff and
                ' dDiffV are formed.
                If dDiff <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243133504257826, "Manca quadratura dare/avere")))
                    Return False
                End If

                If dDiffV <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243133729319666, "Manca quadratura dare/avere in valuta")))
                    Return False
                End If

                ' The counter account is mandatory even when its amount is zero.
                If dttConto.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243145913363446, "Obbligatorio conto di contropartita!")))
                    Return False
                End If

            End If
            'Controllo mancato inserimento dati in Contabilita' analitica se contospese e' gest a costo ricavo.

            If bModuloCA And dttContoSpese.Rows.Count > 0 And Not bCa2 Then 'duplice contabilita'


                ' An expenses account with a non-blank an_flci must have PRIANA rows that carry
                ' the same account and add up to its amount. For "A" each pa_importo is subtracted
                ' and for "P" it is added; for example, "A" with expenses 30 and rows 20 and 10
                ' ends at 0.
                If dttContoSpese.Rows(0)("an_flci").ToString.Trim <> "" Then
                    Dim dTotalecontospeseCa As Decimal = dTotContoSpese
                    For i = 0 To dsShared.Tables("PRIANA").Rows.Count - 1
                        If strTipoScadenze = "A" Then
                            dTotalecontospeseCa -= NTSCDec(dsShared.Tables("PRIANA").Rows(i)("pa_importo"))
                        Else
                            dTotalecontospeseCa -= NTSCDec(dsShared.Tables("PRIANA").Rows(i)("pa_importo")) * -1
                        End If
                        If NTSCInt(dsShared.Tables("PRIANA").Rows(i)("pa_contocg")) <> NTSCInt(dttContoSpese.Rows(0)("an_conto")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243150212138106, "Conto mov. in contabilità analitica diverso dal conto movim. in CG")))
                            Return False
                        End If
                    Next

                    If dTotalecontospeseCa <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128243150622517486, "Costo/ricavo non inputato totalmente in C.A.")))
                        Return False
                    End If
                End If

            End If


            If bCa2 Then

                ' Header values are copied into the analytic rows before ControllaPriana2 checks
                ' them; pa2_ultagg and pa2_opnome get the current time and user.
                For Each dtrT As DataRow In dsShared.Tables("PRIANA2").Select("pa2_riga = 2")
                    dtrT("pa2_datdoc") = strDatreg
                    dtrT("pa2_datreg") = strDatreg
                    dtrT("pa2_numreg") = lNumreg
                    dtrT("pa2_integr") = strPnint
                    dtrT("pa2_origine") = "C"
                    dtrT("pa2_datini") = strDatiniAcc
                    dtrT("pa2_datfin") = strDatfinAcc
                    dtrT("pa2_ultagg") = System.DateTime.Now
                    dtrT("pa2_opnome") = oApp.User.Nome
                Next

                If Not ControllaPriana2(dTotContoSpese) Then
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For an expenses account with a non-blank an_flci, checks that the PRIANA2 rows with pa2_riga
    ''' = 2 on the matching side cover the expenses amount and point to that account. The side is
    ''' chosen as follows: for "A", a negative amount is "A" and any other is "D"; for "P" it is the
    ''' reverse. "D" looks at pa2_rigarg 2 and "A" at pa2_rigarg 1. Example "A" with expenses 30:
    ''' side "D", rows -20 and -10 sum to -30, which negated gives 30 and matches.
    ''' </summary>
    Public Overridable Function ControllaPriana2(dTotContoSpese As Decimal) As Boolean

        Dim dtrT() As DataRow = Nothing
        Dim i As Integer = 0
        Dim dTotalePriana2 As Decimal = 0, nContocg As Integer = 0, strDarave As String = ""
        Dim strDarave2 As String = ""
        Dim strDarave3 As String = ""

        Try

            ' With no expenses account there is nothing to check.
            If dttContoSpese.Rows.Count = 0 Then Return True

            If Not dttContoSpese.Rows(0)("an_flci").ToString.Trim = "" Then
                'Verifica quadratura contabilita analitica
                If strTipoScadenze = "A" Then
                    If dTotContoSpese < 0 Then
                        strDarave = "A"
                    Else
                        strDarave = "D"
                    End If
                Else
                    If dTotContoSpese < 0 Then
                        strDarave = "D"
                    Else
                        strDarave = "A"
                    End If
                End If

                dtrT = dsShared.Tables("PRIANA2").Select("pa2_riga = 2 AND pa2_rigarg = " & IIf(strDarave = "D", "2", "1").ToString)
                ' With no rows, the total stays 0 and the account code 0, so any non-zero expenses
                ' amount fails the first check below.
                If dtrT.Length = 0 Then
                    dTotalePriana2 = 0
                    nContocg = 0
                    strDarave2 = strDarave
                Else
                    strDarave2 = dtrT(0)("pa2_darave").ToString
                    For i = 0 To dtrT.Length - 1
                        dTotalePriana2 += NTSCDec(dtrT(i)("pa2_importo"))
                        nContocg = NTSCInt(dtrT(i)("pa2_contocg"))
                    Next
                End If
                dTotalePriana2 = dTotalePriana2 * -1
                ' For "P" the expenses amount is flipped so it can be compared with the flipped
                ' analytic total.
                If strTipoScadenze = "P" Then dTotContoSpese = dTotContoSpese * -1

                If dTotContoSpese <> dTotalePriana2 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129230733496992187, "Costo/ricavo non imputato totalmente in C.A. sul conto |" & dttContoSpese.Rows(0)("an_conto").ToString & "|")))
                    Return False
                End If

                ' nContocg comes from the last matching row, so that row's account is the one
                ' compared.
                If Not NTSCInt(dttContoSpese.Rows(0)("an_conto")) = nContocg Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129230733523476562, "Conto di collegamento in CA diverso dal conto movimentato in CG |" & dttContoSpese.Rows(0)("an_conto").ToString & "|" & vbCrLf & "(oppure dopo aver compilato i dati di CA è stato spostato l'importo da DARE ad AVERE - o viceversa - in CG)." & vbCrLf & "Reinserire i dati relativi alla CA")))
                    Return False
                End If


            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' Looks up any registration already tied to the batch identified by type, year and number, and
    ''' returns its date and number through the ByRef arguments; Salva uses the same lookup to
    ''' detect duplicates.
    ''' </summary>
    Public Overridable Function GetDatregNumregDaDist(strTipPaga As String, nAnndist As Integer, lNumdist As Integer, ByRef strDatareg As String, ByRef lNumeroreg As Integer) As Boolean

        Try
            GetDatregNumregDaDist = oCldDist.GetDatregNumregDaDist(strDittaCorrente, strTipPaga, nAnndist, lNumdist, strPnint, strDatareg, lNumeroreg)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Starts a new entry from the due items matched by strWhere. It resets the header fields to
    ''' strDtreg and decides the side and currency from the filter. It then loads once without the
    ''' filter, validates the year with TestEscomp, gets a registration number for the date, loads
    ''' again with the filter, trims to dImpMax and keeps the result as dsShared. Returns False
    ''' after a message when the filter mixes sides, the year fails, or no item remains.
    ''' </summary>
    Public Overridable Function Nuovo(strWhere As String, dImpMax As Decimal, strTpDist As String, nAnnDist As Integer, nNumDist As Integer, strDtreg As String, nEscom As Integer, strEscomp As String, ByRef dsDist As System.Data.DataSet) As Boolean

        Dim n As Integer = 0

        Try

            bForzataDataValutaCon = False
            bForzataDataValutaAcc = False
            strDtvalutaCon = strDtreg
            strDtvalutaAcc = strDtreg
            strDatiniCon = strDtreg
            strDatiniAcc = strDtreg
            strDatfinCon = strDtreg
            strDatfinAcc = strDtreg

            strSpuntaCon = "N"
            strChiusecbCon = "N"
            strSpuntaAcc = "N"
            strChiusecbAcc = "N"
            bNonmodif = False 'When True duplice contabilita'

            'Gestione duplice contabilita'
            bCa2 = False
            nCodCaucOpen = 0

            ' Double accounting follows bit 128 of the company's supplementary modules; the fiscal
            ' year may still turn it off below.
            If (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0 Then bCa2 = True
            'modalita dare avere - trova tutte le scadenze con un segno selezionato -----------------
            If strWhere.ToUpper.IndexOf("SC_DARAVE =") = -1 Then
                ' The filter must name a side explicitly, so active and passive items cannot be
                ' mixed in one batch.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869366266000, "Non possibile scadenze attive e passive insieme!")))
                Return False
            End If

            ' Items on the 'A' side make a passive batch ("P"); any other side gives "A".
            If strWhere.ToUpper.IndexOf("SC_DARAVE = 'A'") > -1 Then
                strTipoScadenze = "P"
            Else
                strTipoScadenze = "A"
            End If

            n = strWhere.ToUpper.IndexOf("SC_CODVALU = ")

            If n > -1 Then
                ' Reads the text between "SC_CODVALU = " and the next "§"; for example,
                ' "...sc_codvalu = 3§..." gives 3. The position found in the upper-cased copy is
                ' applied to the original string.
                nValuta = NTSCInt(strWhere.Substring(n + 13, strWhere.IndexOf("§"c, n + 13) - (n + 13)))
            Else
                nValuta = 0
            End If

            strDistTipo = strTpDist
            nDistAnno = nAnnDist
            lDistNum = nNumDist
            dttTabbanc.Clear()
            dttTabcauc.Clear()
            dttConto.Clear()
            dttContoSpese.Clear()

            ' Tables of a previous entry are emptied before loading.
            If Not dsShared Is Nothing Then dsShared.Tables.Clear()

            If Not oCldDist.CaricaReg(strDittaCorrente, False, strDistTipo, nDistAnno, lDistNum, strPnint, "", True, _
                                      strDatreg, lNumreg, bModuliAcquistati, dsDist, bCa2, 0, lIIttproesebappo, _
                                      lIItttasks, (ModuliDittaDitt(strDittaCorrente) And 128) <> 0 And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0 _
   ) Then Return False

            'Questo blocco deve stare dopo la lettura delle scadenze
            nEscompCorr = nEscom
            strDatreg = strDtreg
            lNumreg = 999999999
            ' Year check for a new entry with the placeholder number; a failure ends Nuovo with
            ' dsShared already emptied.
            If Not TestEscomp(nEscom, strDatreg, lNumreg, True, strEscomp) Then Return False


            If dttTabesco.Rows.Count > 0 Then
                ' A year with tb_gestcadp "N" turns off double accounting before the second load,
                ' so that load receives the final bCa2.
                If NTSCStr(dttTabesco.Rows(0)("tb_gestcadp")).ToUpper = "N" Then bCa2 = False
            End If

            ' The real registration number for the date replaces the placeholder.
            lNumreg = oCldDist.LegAggRegcDitt(strDittaCorrente, strDatreg)

            ' The second load applies strWhere and fills the item rows the batch will hold.
            If Not oCldDist.CaricaReg(strDittaCorrente, True, strDistTipo, nDistAnno, lDistNum, strPnint, strWhere, False, _
                                      strDatreg, lNumreg, bModuliAcquistati, dsDist, bCa2, 0, lIIttproesebappo, _
                                      lIItttasks, (ModuliDittaDitt(strDittaCorrente) And 128) <> 0 And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0 _
                                      ) Then Return False

            ' Column defaults for PRIANA and PNNOTE are taken from the database so that rows added
            ' later start with them.
            oCldDist.SetTableDefaultValueFromDB("PRIANA", dsDist)
            oCldDist.SetTableDefaultValueFromDB("PNNOTE", dsDist)

            'Gestione importo massimo
            If dImpMax > 0 Then
                ' Keeps items in table order while their sc_importoda fits the remaining budget. A
                ' row that does not fit is deleted, but later, smaller rows can still fit.
                ' Example: budget 100 and rows 60, 50, 30 keep 60 (40 left), delete 50 and keep 30
                ' (10 left).
                For n = 0 To dsDist.Tables("SCADEN").Rows.Count - 1
                    If dImpMax - NTSCDec(dsDist.Tables("SCADEN").Rows(n)("sc_importoda")) < 0 Then
                        dsDist.Tables("SCADEN").Rows(n).Delete()
                    Else
                        dImpMax = dImpMax - NTSCDec(dsDist.Tables("SCADEN").Rows(n)("sc_importoda"))
                    End If
                Next
            End If

            ' Commits the deletions and marks every remaining row as unchanged, so the loaded rows
            ' are not seen as edits.
            dsDist.AcceptChanges()

            If dsDist.Tables("SCADEN").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237768696816800, "Nessuna scadenza trovata!")))
                Return False
            End If

            ' From here on, dsShared and the caller's dsDist are the same object.
            dsShared = dsDist

            ' Removing before adding keeps each handler attached once, even when the table was
            ' already hooked.
            RemoveHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            RemoveHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate

            ' A new entry counts as changed, so Salva writes it even without edits.
            bNew = True
            bHasChanged = True

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Opens with document number 0.
    ''' </summary>
    Public Overridable Function Apri(strEscomp As String, ByRef strDescr As String, ByRef strDtDist As String, ByRef lConto As Integer, ByRef lContoSpese As Integer, ByRef dTotConto As Decimal, ByRef dTotContoV As Decimal, ByRef dTotContoSpese As Decimal, ByRef dTotContospeseV As Decimal, ByRef dsDist As DataSet) As Boolean
        Try
            Return Apri(strEscomp, strDescr, strDtDist, lConto, lContoSpese, dTotConto, dTotContoV, dTotContoSpese, dTotContospeseV, dsDist, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Opens the saved entry for the batch held in strDistTipo, nDistAnno and lDistNum, which the
    ''' caller sets beforehand. It loads the entry, reads the two journal rows from PRINOT into the
    ''' ByRef outputs and header fields, checks view permission, and runs TestEscomp as for an
    ''' existing entry. It then takes currency, bank, batch identity and side from the first item.
    ''' Returns False when the batch does not exist, was not created by this program, or fails a
    ''' check.
    ''' </summary>
    Public Overridable Function Apri(strEscomp As String, ByRef strDescr As String, ByRef strDtDist As String, ByRef lConto As Integer, ByRef lContoSpese As Integer, ByRef dTotConto As Decimal, ByRef dTotContoV As Decimal, ByRef dTotContoSpese As Decimal, ByRef dTotContospeseV As Decimal, ByRef dsDist As DataSet, ByRef lDocNum As Integer) As Boolean
        Dim i As Integer = 0
        Dim lstPass As ArrayList
        Dim nApp As Object

        Try

            nApp = Nothing
            Dim lstQui() As Object = New Object() {strEscomp, strDescr, strDtDist, lConto, lContoSpese, dTotConto, dTotContoV, dTotContoSpese, dTotContospeseV, dsDist, lDocNum}
            lstPass = New ArrayList(lstQui)
            ' When a custom class handles the method, its possibly changed arguments are copied
            ' back in order and its result is returned; the rest of the method is skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, lstPass, nApp) Then
                strDescr = NTSCStr(lstPass(1))
                strDtDist = NTSCStr(lstPass(2))
                lConto = NTSCInt(lstPass(3))
                lContoSpese = NTSCInt(lstPass(4))
                dTotConto = NTSCDec(lstPass(5))
                dTotContoV = NTSCDec(lstPass(6))
                dTotContoSpese = NTSCDec(lstPass(7))
                dTotContospeseV = NTSCDec(lstPass(8))
                dsDist = CType(lstPass(9), DataSet)
                lDocNum = NTSCInt(lstPass(10))
                Apri = CBool(nApp)
                Exit Function
            End If

            ' Tables of an earlier entry are emptied so they are not reused by this one.
            dttTabbanc.Clear()
            dttTabcauc.Clear()
            dttConto.Clear()
            dttContoSpese.Clear()

            If Not dsShared Is Nothing Then dsShared.Tables.Clear()

            bForzataDataValutaCon = False
            bForzataDataValutaAcc = False
            bNonmodif = False 'When True duplice contabilita'

            'Gestione duplice contabilita'
            bCa2 = False
            nCodCaucOpen = 0

            If (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0 Then bCa2 = True

            ' Loads without a filter, passing lDocNum on; the registration date and number it
            ' receives are the current fields.
            If Not oCldDist.CaricaReg(strDittaCorrente, False, strDistTipo, nDistAnno, lDistNum, strPnint, "", False, _
                        strDatreg, lNumreg, bModuliAcquistati, dsDist, bCa2, lDocNum, lIIttproesebappo, _
                        lIItttasks, (ModuliDittaDitt(strDittaCorrente) And 128) <> 0 And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0) Then Return False

            oCldDist.SetTableDefaultValueFromDB("PRIANA", dsDist)
            oCldDist.SetTableDefaultValueFromDB("PNNOTE", dsDist)

            ' No item rows means there is no such batch.
            If dsDist.Tables("SCADEN").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237863795123450, "Distinta inesistente!")))
                Return False
            End If

            ' Defaults taken from the registration date; they are overwritten below when the
            ' journal rows exist.
            strDtvalutaCon = strDatreg
            strDtvalutaAcc = strDatreg
            strDatiniCon = strDatreg
            strDatiniAcc = strDatreg
            strDatfinCon = strDatreg
            strDatfinAcc = strDatreg

            strSpuntaCon = "N"
            strChiusecbCon = "N"
            strSpuntaAcc = "N"
            strChiusecbAcc = "N"

            If bModuliAcquistati Then

                For i = 0 To dsDist.Tables("PRINOT").Rows.Count - 1

                    ' pn_riga 1 is the counter account row and pn_riga 2 the expenses row; each
                    ' amount is read from pn_dare or pn_avere according to pn_darave, in both
                    ' currencies.
                    If NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_riga")) = 1 Then
                        strDescr = NTSCStr(dsDist.Tables("PRINOT").Rows(i)("pn_descr"))
                        strDtDist = NTSCStr(dsDist.Tables("PRINOT").Rows(i)("pn_datdoc"))
                        lConto = NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_conto"))
                        If dsDist.Tables("PRINOT").Rows(i)("pn_darave").ToString = "D" Then
                            dTotConto = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_dare"))
                            dTotContoV = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_dareval"))
                        Else
                            dTotConto = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_avere"))
                            dTotContoV = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_avereval"))
                        End If

                        nEscompCorr = NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_escomp"))
                        strDtvalutaCon = NTSCDate(dsDist.Tables("PRINOT").Rows(i)("pn_dtvaluta")).ToShortDateString
                        strDatiniCon = NTSCDate(dsDist.Tables("PRINOT").Rows(i)("pn_datini")).ToShortDateString
                        strDatfinCon = NTSCDate(dsDist.Tables("PRINOT").Rows(i)("pn_datfin")).ToShortDateString
                        strSpuntaCon = dsDist.Tables("PRINOT").Rows(i)("pn_spunta").ToString
                        strChiusecbCon = dsDist.Tables("PRINOT").Rows(i)("pn_chiusecb").ToString
                        nCausale = NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_causale"))
                        dCambio = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_cambio"))

                        ' The account and causal rows are reloaded so the validators' tables match
                        ' the opened entry.
                        oCldDist.ValCodiceDb(dsDist.Tables("PRINOT").Rows(i)("pn_conto").ToString, strDittaCorrente, "ANAGRA", "N", "", dttConto, "", "", "")
                        oCldDist.ValCodiceDb(dsDist.Tables("PRINOT").Rows(i)("pn_causale").ToString, strDittaCorrente, "TABCAUC", "N", "", dttTabcauc, "", "", "")

                    End If

                    If NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_riga")) = 2 Then

                        lContoSpese = NTSCInt(dsDist.Tables("PRINOT").Rows(i)("pn_conto"))
                        If dsDist.Tables("PRINOT").Rows(i)("pn_darave").ToString = "D" Then
                            dTotContoSpese = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_dare"))
                            dTotContospeseV = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_dareval"))
                        Else
                            dTotContoSpese = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_avere"))
                            dTotContospeseV = NTSCDec(dsDist.Tables("PRINOT").Rows(i)("pn_avereval"))
                        End If
                        strDtvalutaAcc = NTSCDate(dsDist.Tables("PRINOT").Rows(1)("pn_dtvaluta")).ToShortDateString
                        strDatiniAcc = NTSCDate(dsDist.Tables("PRINOT").Rows(1)("pn_datini")).ToShortDateString
                        strDatfinAcc = NTSCDate(dsDist.Tables("PRINOT").Rows(1)("pn_datfin")).ToShortDateString
                        strSpuntaAcc = dsDist.Tables("PRINOT").Rows(1)("pn_spunta").ToString
                        strChiusecbAcc = dsDist.Tables("PRINOT").Rows(1)("pn_chiusecb").ToString

                        oCldDist.ValCodiceDb(dsDist.Tables("PRINOT").Rows(i)("pn_conto").ToString, strDittaCorrente, "ANAGRA", "N", "", dttContoSpese, "", "", "")

                    End If

                Next
                ' No causal on row 1 means the entry was not created by batch management and must
                ' be handled in the general journal program.
                If nCausale = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128244042515749584, "ATTENZIONE: la registrazione non è stata generata da 'Gestione distinte'. Utilizzare il programma 'Prima nota'")))
                    Return False
                End If

                If oApp.oGvar.bGestAccconf Then
                    If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "VIS", strDittaCorrente, "1", "", 0, 0, 0, nCausale) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129542678504814453, "Utente non abilitato a visualizzare documenti con causale |'" & nCausale.ToString & "'|")))
                        Return False
                    End If
                End If
                ' Remembered so that a later change of causal needs permission on both causals.
                nCodCaucOpen = nCausale
            Else
                strDescr = ""
                strDtDist = ""
                ' Without the purchased modules, the current year is used and the header values
                ' stay blank.
                nEscompCorr = NTSCInt(dttAnaz.Rows(0)("tb_escomp"))
                nCausale = 0
                dCambio = 0
            End If

            ' PRINOT is emptied and removed once read, so dsShared does not carry it.
            dsDist.Tables("PRINOT").Clear()
            dsDist.Tables.Remove("PRINOT")
            ' Set before TestEscomp so that a wrong password marks the entry read-only rather than
            ' refusing to open it.
            bOpen = True
            If Not TestEscomp(nEscompCorr, strDatreg, lNumreg, False, strEscomp) Then
                bOpen = False
                Return False
            End If

            ' Batch identity, currency, bank and side are read from the first item row only.
            nValuta = NTSCInt(dsDist.Tables("SCADEN").Rows(0)("sc_codvalu"))
            nBanca = NTSCInt(dsDist.Tables("SCADEN").Rows(0)("sc_codbanc"))
            nDistAnno = NTSCInt(dsDist.Tables("SCADEN").Rows(0)("sc_anndist"))
            lDistNum = NTSCInt(dsDist.Tables("SCADEN").Rows(0)("sc_numdist"))
            strDistTipo = dsDist.Tables("SCADEN").Rows(0)("sc_tippaga").ToString
            ' Items on the 'A' side give "P", as in Nuovo.
            If dsDist.Tables("SCADEN").Rows(0)("sc_darave").ToString = "A" Then strTipoScadenze = "P" Else strTipoScadenze = "A"

            dsShared = dsDist

            RemoveHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            RemoveHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("SCADEN").ColumnChanged, AddressOf AfterColUpdate

            bNew = False
            bOpen = True
            bHasChanged = False

            Return True


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Saves with document number 0.
    ''' </summary>
    Public Overridable Function Salva(strOperat As String, dTotConto As Decimal, dTotContoV As Decimal, dTotContoSpese As Decimal, dTotContoSpeseV As Decimal, strDtdist As String, strDescr As String, ByRef strMsgout As String) As Boolean

        Try
            Return Salva(strOperat, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, strDtdist, strDescr, strMsgout, 0)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Saves the entry, unless a custom class takes over. For a new entry with the
    ''' SegnalaCreazDocumCliFornBloccati setting on, it refuses any selected item whose
    ''' contropartita or account has an_blocco "B" and an an_tipo other than "S". It then recomputes
    ''' the counter account's value date and refuses when the batch is already registered under
    ''' another date or number. Finally it checks insert or modify permission and calls SaveReg, but
    ''' only if something changed. A successful save leaves bNew False, bOpen True and bHasChanged
    ''' False.
    ''' </summary>
    Public Overridable Function Salva(strOperat As String, dTotConto As Decimal, dTotContoV As Decimal, dTotContoSpese As Decimal, dTotContoSpeseV As Decimal, strDtdist As String, strDescr As String, ByRef strMsgout As String, lNumdoc As Integer) As Boolean

        Dim bContrullaAgg As Boolean = CType(oCldDist.GetSettingBus("BSCGPRIN", "OPZIONI", ".", "SegnalaCreazDocumCliFornBloccati", "0", " ", "0"), Boolean), bRes As Boolean = False
        Dim dtrT As DataRow, i As Integer = 0, nApp As Integer = 0, strData As String = "", tmpData As String = ""
        Dim blTempCheck As Boolean = False, oGrby As CLEGROUPBY = Nothing
        Dim dttScaden, dttTemp As DataTable

        dttScaden = New DataTable
        dttTemp = New DataTable

        Try

            Dim lstPass As ArrayList
            Dim app As Object = Nothing
            Dim lstQui() As Object = New Object() {strOperat, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, strDtdist, strDescr, strMsgout, lNumdoc}
            lstPass = New ArrayList(lstQui)
            ' Only strMsgout is copied back from a custom override.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, lstPass, app) Then
                strMsgout = NTSCStr(lstPass(7))
                Salva = CBool(app)
                Exit Function
            End If

            If bNew And bContrullaAgg Then
                oGrby = New CLEGROUPBY()
                dttScaden.Clear()
                ' Items are grouped by sc_controp so that each distinct contropartita is looked up
                ' once; the second pass does the same for sc_conto. The first blocked account
                ' found stops the save.
                If oGrby.NTSGroupBy(dsShared.Tables("SCADEN"), dttScaden, "sc_controp", "sc_flsaldato = 'S' AND sc_controp <> 0", "sc_controp") Then

                    If dttScaden.Rows.Count > 0 Then
                        For i = 0 To dttScaden.Rows.Count - 1
                            If oCldDist.ValCodiceDb(NTSCStr(dttScaden.Rows(i)("sc_controp")), strDittaCorrente, "ANAGRA", "N", "", dttTemp, "", "", "") Then
                                dtrT = dttTemp.Rows(0)
                                ' Accounts with an_tipo "S" pass here; for any other, an_blocco
                                ' "B" blocks the save.
                                If NTSCStr(dtrT("an_tipo")) <> "S" And NTSCStr(dtrT("an_blocco")) = "B" Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130818720907063037, "Attenzione!" & vbCrLf & "Fra le righe selezionate esitono Contropartite" & vbCrLf & "con 'Blocco Fisso'." & vbCrLf & "Il primo trovato è il |" & IIf(NTSCStr(dtrT("an_tipo")) = "C", "Cliente", "Fornitore").ToString & "|: '|" & NTSCStr(dtrT("an_conto")) & "|'" & vbCrLf & "Procedere con lo sblocco, in Anagrafica Clienti/Fornitori, prima di salvare.")))
                                    Return False
                                End If
                                dtrT = Nothing
                            End If
                        Next
                    End If
                End If

                oGrby = New CLEGROUPBY()
                dttScaden.Clear()
                If oGrby.NTSGroupBy(dsShared.Tables("SCADEN"), dttScaden, "sc_conto", "sc_flsaldato = 'S' AND sc_conto <> 0", "sc_conto") Then

                    If dttScaden.Rows.Count > 0 Then
                        For i = 0 To dttScaden.Rows.Count - 1
                            If oCldDist.ValCodiceDb(NTSCStr(dttScaden.Rows(i)("sc_conto")), strDittaCorrente, "ANAGRA", "N", "", dttTemp, "", "", "") Then
                                dtrT = dttTemp.Rows(0)
                                If NTSCStr(dtrT("an_tipo")) <> "S" And NTSCStr(dtrT("an_blocco")) = "B" Then
                                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130818708857048149, "Attenzione!" & vbCrLf & "Fra le righe selezionate esitono Clienti/Fornitori" & vbCrLf & "con 'Blocco Fisso'." & vbCrLf & "Il primo trovato è il |" & IIf(NTSCStr(dtrT("an_tipo")) = "C", "Cliente", "Fornitore").ToString & "|: '|" & NTSCStr(dtrT("an_conto")) & "|'" & vbCrLf & "Procedere con lo sblocco, in Anagrafica Clienti/Fornitori, prima di salvare.")))
                                    Return False
                                End If
                                dtrT = Nothing
                            End If
                        Next
                    End If
                End If
            End If

            If dttConto.Rows.Count > 0 Then
                ' The value date is refreshed from the current selection just before saving, under
                ' the same rule as edConto_Validated.
                If dttConto.Rows(0)("an_accperi").ToString = "V" And Not bForzataDataValutaCon And bNew Then
                    strData = CalcolaValutaMedia()
                    strDtvalutaCon = CalcolaDataValuta(NTSCInt(dttConto.Rows(0)("an_conto")), strData)
                End If
            End If

            ' nApp 0 means the batch has no registration yet.
            oCldDist.GetDatregNumregDaDist(strDittaCorrente, strDistTipo, nDistAnno, lDistNum, strPnint, tmpData, nApp)
            If nApp <> 0 Then
                ' The same date and number means the entry being edited; anything else is another
                ' registration of the same batch.
                If NTSCDate(tmpData) <> NTSCDate(strDatreg) Or nApp <> lNumreg Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834864019742000, "Esiste già una distinta con lo stesso anno/tipo/numero emessa in data |" & NTSCDate(tmpData).ToShortDateString & "| (numero registrazione |" & nApp.ToString & "|)")))
                    Return False
                End If
            End If

            If bNew Then

                If oApp.oGvar.bGestAccconf And Not nCausale = 0 Then
                    If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "INS", strDittaCorrente, "1", "", 0, 0, 0, nCausale) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129542697095917969, "Utente non abilitato all'inserimento di registrazioni con causale |'" & nCausale.ToString & "'|")))
                        Return False
                    End If
                End If
            Else
                If oApp.oGvar.bGestAccconf And Not nCausale = 0 Then
                    ' When the opened entry's causal was changed, modifying it also needs
                    ' permission on the original causal.
                    If Not nCodCaucOpen = 0 And Not nCodCaucOpen = nCausale Then

                        If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "MOD", strDittaCorrente, "1", "", 0, 0, 0, nCodCaucOpen) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129543488404638672, "Utente non abilitato alla modifica di registrazioni con causale di apertura |'" & nCodCaucOpen.ToString & "'|")))
                            Return False
                        End If
                    End If

                    If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "MOD", strDittaCorrente, "1", "", 0, 0, 0, nCausale) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129542697111103516, "Utente non abilitato alla modifica di registrazioni con causale |'" & nCausale.ToString & "'|")))
                        Return False
                    End If
                End If
            End If


            If bHasChanged Then
                ' Composite module flag passed to SaveReg, built from bit 128 of either module set
                ' and bit 131072 of the main one.
                blTempCheck = ((ModuliDittaDitt(strDittaCorrente) And 128) <> 0 Or (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0) And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0
                bRes = oCldDist.SaveReg(strDittaCorrente, bGestabp, strDistTipo, nDistAnno, lDistNum, strPnint, strOperat, nBanca, strDtdist, bNew, strDatreg, lNumreg, dsShared, bConfnumpro, bModuliAcquistati, dttConto, dttContoSpese, dttTabcauc, strTipoScadenze, dTotConto, dTotContoV, dTotContoSpese, dTotContoSpeseV, nEscompCorr, nValuta, dCambio, strDescr, bRiferimFattureInCG, strDtvalutaCon, strDatiniCon, strDatfinCon, strSpuntaCon, strChiusecbCon, strDtvalutaAcc, strDatiniAcc, strDatfinAcc, strSpuntaAcc, strChiusecbAcc, strMsgout, lNumdoc, blTempCheck)
            Else
                ' If nothing changed, the entry is reported as saved without writing.
                bRes = True
            End If

            ' The flags are reset only after a successful save, so a failed new entry can be saved
            ' again as new.
            If bRes Then
                bHasChanged = False
                bNew = False
                bOpen = True
            End If

            Return bRes

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' The scratch tables are released whichever way the method ends.
            dttScaden.Clear()
            dttScaden.Dispose()
            dttTemp.Clear()
            dttTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Deletes the opened entry. It refuses a read-only entry, an entry whose double-accounting
    ''' analytic rows are not later than the company's last analytic update, and a user without
    ''' delete permission on the causal (and on the opening causal when that was changed). Deletion
    ''' runs with bInApri set, and success clears the state through Ripristina.
    ''' </summary>
    Public Overridable Function Cancella() As Boolean

        Dim bRes As Boolean = False, bApp As Boolean = False

        Try

            If bNonmodif Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869430382000, "ATTENZIONE: la registrazione non può essere cancellata!")))
                Return False
            End If

            'Controllo su duplice contabilita'
            If bCa2 Then
                If dsShared.Tables("PRIANA2").Rows.Count > 0 Then
                    If NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")) >= NTSCDate(dsShared.Tables("PRIANA2").Rows(0)("pa2_datreg")) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129289484073154297, "Registrazione non cancellabile: contiene dei collegamenti alla Contabilità analitica 'Duplice contabile' e la data di registrazione non è successiva alla data ultimo aggiornamento contabilità analitica indicata in anagrafica ditta (|" & NTSCDate(dttAnaz.Rows(0)("tb_dtulaca")).ToShortDateString & "|)")))
                        Return False
                    End If
                End If
            End If


            If oApp.oGvar.bGestAccconf And Not nCausale = 0 Then
                ' The opening causal matters only for an entry loaded by Apri.
                If Not nCodCaucOpen = 0 And Not nCodCaucOpen = nCausale And Not bNew Then

                    If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "CANC", strDittaCorrente, "1", "", 0, 0, 0, nCodCaucOpen) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129543487919130860, "Utente non abilitato alla cancellazione di registrazioni con causale di apertura |'" & nCodCaucOpen.ToString & "'|")))
                        Return False
                    End If

                End If

                If Not CType(oCleComm, CLELBMENU).AccconfCheck(dttAccconf, "CANC", strDittaCorrente, "1", "", 0, 0, 0, nCausale) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129542693300927735, "Utente non abilitato alla cancellazione di registrazioni con causale |'" & nCausale.ToString & "'|")))
                    Return False
                End If
            End If

            ' The validators see bInApri while the delete and reset run; the Finally clears it.
            bInApri = True

            bApp = ((ModuliDittaDitt(strDittaCorrente) And 128) <> 0 Or (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0) And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0
            bRes = oCldDist.DeleteReg(strDittaCorrente, strPnint, strDatreg, lNumreg, False, Nothing, bApp, dsShared)

            ' Ripristina also empties dsShared, which is the caller's DataSet too.
            If bRes Then Ripristina()

            Return bRes

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally
            bInApri = False
        End Try

    End Function

    ''' <summary>
    ''' Resets the entry fields and empties dsShared (the caller's DataSet as well) and the
    ''' selection tables, leaving the company data from LeggiDatiDitta in place. Value dates, tick
    ''' and closing flags and the forced-date flags are not reset here; Nuovo and Apri set them
    ''' again.
    ''' </summary>
    Public Overridable Function Ripristina() As Boolean

        Try
            bInApri = True

            If Not dsShared Is Nothing Then dsShared.Tables.Clear()

            dttConto.Clear()
            dttContoSpese.Clear()
            dttTabbanc.Clear()
            dttTabcauc.Clear()
            dttTabesco.Clear()

            nEscompCorr = 0
            strDatreg = ""
            lNumreg = 0
            nBanca = 0
            nValuta = 0
            nDistAnno = 0
            lDistNum = 0
            strTipoScadenze = ""
            strDistTipo = ""
            nCausale = 0
            dCambio = 0
            strDatiniCon = ""
            strDatfinCon = ""
            strDatiniAcc = ""
            strDatfinAcc = ""
            bNonmodif = False 'When True duplice contabilita
            ' The reset sets bConfnumpro to True, unlike its initial False.
            bConfnumpro = True
            bNew = False
            bOpen = False
            bHasChanged = False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        Finally
            bInApri = False
        End Try

    End Function

    ''' <summary>
    ''' Adds to the loaded batch the items matched by strWhere. The filter must name a side that
    ''' matches the batch: the 'A' side needs "P" and the 'D' side needs "A". Items are loaded into
    ''' a separate DataSet, refused if in another currency, and only those not already in SCADEN are
    ''' imported. The number added is shown through a MSG_INFO event.
    ''' </summary>
    Public Overridable Function RecordNuovo(strWhere As String, dImpMax As Decimal) As Boolean

        Dim dttX As New DataSet, dtrT() As System.Data.DataRow = Nothing, i As Integer = 0
        Dim n As Integer = 0, dtrX As DataRow

        Try

            'modalita dare avere - trova tutte le scadenze con un segno selezionato -----------------
            If strWhere.ToUpper.IndexOf("SC_DARAVE =") = -1 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128237165327951137, "Non possibile scadenze attive e passive insieme!")))
                Return False
            End If

            If strWhere.ToUpper.IndexOf("SC_DARAVE = 'A'") > -1 And strTipoScadenze = "A" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128834869311978000, "Non è possibile selezione scadenze di tipo diverso ")))
                Return False
            End If

            If strWhere.ToUpper.IndexOf("SC_DARAVE = 'D'") > -1 And strTipoScadenze = "P" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128238056741313439, "Non è possibile selezione scadenze di tipo diverso ")))
                Return False
            End If

            If Not oCldDist.CaricaReg(strDittaCorrente, True, strDistTipo, nDistAnno, lDistNum, strPnint, strWhere, False, strDatreg, lNumreg, bModuliAcquistati, dttX, bCa2, 0, lIIttproesebappo, lIItttasks, (ModuliDittaDitt(strDittaCorrente) And 128) <> 0 And (ModuliDittaDitt(strDittaCorrente) And 131072) <> 0) Then Return False

            If dttX.Tables("SCADEN").Rows.Count > 0 Then
                ' Only the first loaded row's currency is compared with nValuta.
                If nValuta <> NTSCInt(dttX.Tables("SCADEN").Rows(0)("sc_codvalu")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128238061996685379, "Non è possibile selezione con valuta diversa da |" & nValuta.ToString & "|")))
                    dttX.Tables.Clear()
                    Return False
                End If
            End If

            For n = 0 To dttX.Tables("SCADEN").Rows.Count - 1

                dtrX = dttX.Tables("SCADEN").Rows(n)

                ' An item is matched by sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata and
                ' sc_integr equal to strPnint; text values are quoted through CStrSQL.
                dtrT = dsShared.Tables("SCADEN").Select("sc_conto = " & dtrX("sc_conto").ToString & " AND sc_annpar = " & dtrX("sc_annpar").ToString & " " & _
                                                        "AND sc_alfpar = " & CStrSQL(dtrX("sc_alfpar").ToString) & " AND sc_numpar = " & dtrX("sc_numpar").ToString & " " & _
                                                        "AND sc_numrata = " & dtrX("sc_numrata").ToString & " AND sc_integr = " & CStrSQL(strPnint))

                If dtrT.Length = 0 Then
                    ' ImportRow copies the row's values and state into dsShared's SCADEN.
                    dsShared.Tables("SCADEN").ImportRow(dttX.Tables("SCADEN").Rows(n))
                    i = i + 1
                End If

                dtrX = Nothing

            Next

            ' Imported rows are marked unchanged, like those loaded by Nuovo.
            dsShared.Tables("SCADEN").AcceptChanges()
            dttX.Clear()

            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 128834869241934000, "Aggiunte  |" & i.ToString & "| righe")))

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Commits the pending SCADEN edits in memory, setting the point RecordRipristina returns to;
    ''' nothing is written to the database.
    ''' </summary>
    Public Overridable Function RecordSalva() As Boolean
        Try
            dsShared.Tables("SCADEN").AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Undoes one row's edits since the last AcceptChanges; nRow indexes the rows matched by
    ''' strFilter, not the whole table.
    ''' </summary>
    Public Overridable Function RecordRipristina(nRow As Integer, strFilter As String) As Boolean
        Try
            dsShared.Tables("SCADEN").Select(strFilter)(nRow).RejectChanges()
            Return True
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' ColumnChanging handler on SCADEN. An unchanged value is noted in strPrevCelValue as
    ''' "COLUMN;" so that AfterColUpdate skips it. Otherwise the value is checked by CheckCellaShort
    ''' and then passed to a method named BeforeColUpdate_ followed by the lower-case column name,
    ''' if one exists, so a subclass adds a column rule by naming a method that way. A failed check
    ''' raises NTSException, which the Catch handles.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(sender As Object, e As DataColumnChangeEventArgs)

        Dim strError As String = "", myMeth As MethodInfo, strMet As String

        Try
            ' Set before the equality test, so even an unchanged edit marks the entry as changed.
            bHasChanged = True

            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CheckCellaShort(e, strError) Then Throw New NTSException(strError)

            strMet = "BeforeColUpdate" & "_" & e.Column.ColumnName.ToLower
            ' GetMethod called with a name alone finds only public methods, so a column handler
            ' must be Public.
            myMeth = Me.GetType().GetMethod(strMet)

            If Not myMeth Is Nothing Then myMeth.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Handles a change of sc_abi. A non-zero code not found in ABI is rejected by putting back the
    ''' current value. A found code fills sc_banc1 with its description, asking first when sc_banc1
    ''' already has text. Writing sc_banc1 here raises that column's own change events.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_abi(sender As Object, e As DataColumnChangeEventArgs)

        Dim strDesAbi As String = "", evento As NTSEventArgs
        Dim dtTab As System.Data.DataTable

        Try

            If NTSCInt(e.ProposedValue) <> 0 Then

                dtTab = Nothing
                If oCldDist.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", strDesAbi, dtTab, "", "", "") = False Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128238010537450615, "Codice abi non corretto")))
                Else
                    ' Answering "NO" keeps the existing description alongside the new code.
                    If NTSCStr(e.Row.Item("sc_banc1")).Trim <> "" Then

                        evento = Nothing
                        evento = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128238010559160491, "Correggere la descrizione della Banca?"))
                        ThrowRemoteEvent(evento)
                        If evento.RetValue = "NO" Then
                            Exit Sub
                        Else
                            e.Row.Item("sc_banc1") = strDesAbi
                        End If
                    Else
                        e.Row.Item("sc_banc1") = strDesAbi
                    End If
                End If

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for sc_cab: the lookup is also keyed by the row's sc_abi, and the found row
    ''' supplies sc_swift from abcswift.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_cab(sender As Object, e As DataColumnChangeEventArgs)

        Dim strDesCab As String = "", evento As NTSEventArgs, dttTab As New System.Data.DataTable

        Try

            If NTSCInt(e.ProposedValue) <> 0 Then

                If Not oCldDist.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", strDesCab, dttTab, e.Row.Item("sc_abi").ToString, "", "") Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128238010581518423, "Codice cab non corretto")))
                Else
                    If NTSCStr(e.Row.Item("sc_banc2")).Trim <> "" Then

                        evento = Nothing
                        evento = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128238010597881837, "Correggere la descrizione della Filiale?"))
                        ThrowRemoteEvent(evento)
                        If evento.RetValue = "NO" Then
                            Exit Sub
                        Else
                            e.Row.Item("sc_banc2") = strDesCab
                            e.Row.Item("sc_swift") = NTSCStr(dttTab.Rows(0)("abcswift"))
                        End If
                    Else
                        e.Row.Item("sc_banc2") = strDesCab
                        e.Row.Item("sc_swift") = NTSCStr(dttTab.Rows(0)("abcswift"))
                    End If
                End If

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            dttTab.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' The series is replaced with the value TestSerieMaxLen returns whenever it differs from the
    ''' typed one; sc_alfdoc below follows the same rule.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfpar(sender As Object, e As DataColumnChangeEventArgs)

        Dim strSer As String = ""

        Try

            strSer = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If strSer <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strSer

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub BeforeColUpdate_sc_alfdoc(sender As Object, e As DataColumnChangeEventArgs)

        Dim strSer As String = ""

        Try

            strSer = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If strSer <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strSer

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' ColumnChanged handler on SCADEN. For a column noted as unchanged by BeforeColUpdate, one
    ''' "COLUMN;" mark is removed (for example "SC_ABI;" becomes "") and nothing else happens.
    ''' Otherwise the caller gets a "GRIAGG" event with "table§column", the row edit is ended, and
    ''' an AfterColUpdate_ method for the column runs if one exists.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(sender As Object, e As DataColumnChangeEventArgs)

        Dim myMeth As MethodInfo, strMet As String

        Try

            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()

            strMet = "AfterColUpdate" & "_" & e.Column.ColumnName.ToLower
            myMeth = Me.GetType().GetMethod(strMet)

            If Not myMeth Is Nothing Then myMeth.Invoke(Me, New Object() {sender, e})

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' A new due date is also copied to sc_dtprevip; a blank one leaves sc_dtprevip as it was.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_datsca(sender As Object, e As DataColumnChangeEventArgs)

        Try

            If e.ProposedValue.ToString.Trim <> "" Then

                e.Row.Item("sc_dtprevip") = e.ProposedValue

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Colours sc_abi and sc_banc1: both are first set to -1, then to Color.Salmon as ARGB when a
    ''' non-zero code is not in ABI or its abiabichk is 1. A zero code keeps -1.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_abi(sender As Object, e As DataColumnChangeEventArgs)

        Dim strDesAbi As String = "", dttT As System.Data.DataTable

        Try

            e.Row.Item("backcolor_sc_abi") = -1
            e.Row.Item("backcolor_sc_banc1") = -1

            If NTSCInt(e.Row.Item("sc_abi")) <> 0 Then
                dttT = New System.Data.DataTable
                oCldDist.ValCodiceDb(NTSCStr(e.Row.Item("sc_abi")), strDittaCorrente, "ABI", "N", "", dttT, "", "", "")
                If dttT.Rows.Count = 0 OrElse NTSCInt(dttT.Rows(0).Item("abiabichk")) = 1 Then
                    e.Row.Item("backcolor_sc_abi") = Color.Salmon.ToArgb
                    e.Row.Item("backcolor_sc_banc1") = e.Row.Item("backcolor_sc_abi")
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Same rule for sc_cab and sc_banc2, looking up CAB together with the row's sc_abi and testing
    ''' abcabichk.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_cab(sender As Object, e As DataColumnChangeEventArgs)

        Dim strDesCab As String = "", dttT As System.Data.DataTable

        Try

            e.Row.Item("backcolor_sc_cab") = -1
            e.Row.Item("backcolor_sc_banc2") = -1

            If NTSCInt(e.Row.Item("sc_cab")) <> 0 Then
                dttT = New System.Data.DataTable
                oCldDist.ValCodiceDb(NTSCStr(e.Row.Item("sc_cab")), strDittaCorrente, "CAB", "N", "", dttT, NTSCStr(e.Row.Item("sc_abi")), "", "")
                If dttT.Rows.Count = 0 OrElse NTSCInt(dttT.Rows(0).Item("abcabichk")) = 1 Then
                    e.Row.Item("backcolor_sc_cab") = Color.Salmon.ToArgb
                    e.Row.Item("backcolor_sc_banc2") = Color.Salmon.ToArgb
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Selecting or deselecting an item sends "CALCOLATOT" so the caller can refresh the totals.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_flsaldato(sender As Object, e As DataColumnChangeEventArgs)

        Try
            ThrowRemoteEvent(New NTSEventArgs("CALCOLATOT", ""))
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Converts using the row's own currency, registration date and rate.
    ''' </summary>
    Public Overridable Function ConvImpValuta(dImporto As Decimal, dtrT As System.Data.DataRow) As Decimal

        Try

            ConvImpValuta = oCldDist.ConvImpValuta(strDittaCorrente, False, dImporto, NTSCInt(dtrT("sc_codvalu")), NTSCDate(dtrT("sc_datreg")), NTSCDec(dtrT("sc_cambio")), False)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Number of decimals for the currency, from the data layer.
    ''' </summary>
    Public Overridable Function TrovaNdec(nCodValuta As Integer) As Integer

        Try
            Return oCldDist.TrovaNdec(nCodValuta)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function


    ''' <summary>
    ''' Splits one item row when only part of it is paid. A copy gets dImportoda and dImpvalda under
    ''' a new instalment number, with xx_spezza "S" and the old number in xx_rataold. The original
    ''' keeps dDiffDa and dDiffvalDa, with xx_spezza "O". For strDarave "A", sc_importo and
    ''' sc_impval are negated while the "da" columns stay as given. Example "D", row 100 with 60
    ''' paid: new row 60, original 40; with "A" their sc_importo values are -60 and -40.
    ''' </summary>
    Public Overridable Function SpezzaRiga(dDiffDa As Decimal, dDiffvalDa As Decimal, dImportoda As Decimal, dImpvalda As Decimal, strDarave As String, dtrT As System.Data.DataRow) As Boolean

        Dim dImp As Decimal = 0, dImpVal As Decimal = 0, dSaldato As Decimal = 0, dSaldatoV As Decimal = 0
        Dim nRateMax As Integer = 0, dtrTmp() As System.Data.DataRow = Nothing
        Dim dttShared As System.Data.DataTable = New System.Data.DataTable, nRigaNew As Integer = 0

        Try

            If strDarave = "A" Then
                dImp = dDiffDa * -1
                dImpVal = dDiffvalDa * -1
                dSaldato = dImportoda * -1
                dSaldatoV = dImpvalda * -1
            Else
                dImp = dDiffDa
                dImpVal = dDiffvalDa
                dSaldato = dImportoda
                dSaldatoV = dImpvalda
            End If

            ' Highest instalment number stored in the database for this item's account, year,
            ' series, number and sc_integr.
            nRateMax = oCldDist.GetScadenNumMaxRata(strDittaCorrente, NTSCInt(dtrT("sc_conto")), NTSCInt(dtrT("sc_annpar")), dtrT("sc_alfpar").ToString, NTSCInt(dtrT("sc_numpar")), dtrT("sc_integr").ToString)

            If nRateMax <> 0 Then
                nRigaNew = nRateMax
            End If

            dtrTmp = dsShared.Tables("SCADEN").Select("sc_conto = " & dtrT("sc_conto").ToString & " AND sc_annpar = " & dtrT("sc_annpar").ToString & " AND sc_alfpar = " & CStrSQL(dtrT("sc_alfpar").ToString) & " " & _
                                                      "AND sc_numpar = " & dtrT("sc_numpar").ToString & " AND sc_integr = " & CStrSQL(dtrT("sc_integr").ToString), "sc_numrata DESC")

            ' The new number is one above the highest of the database and the loaded rows; for
            ' example, database 3 and loaded 4 give 5. dtrT itself matches the filter, so dtrTmp
            ' has a first row.
            If nRigaNew < NTSCInt(dtrTmp(0)("sc_numrata")) Then nRigaNew = NTSCInt(dtrTmp(0)("sc_numrata"))

            nRigaNew = nRigaNew + 1

            dttShared.Clear()
            ' Clone copies only the schema; ImportRow then brings in the row's values, which are
            ' edited in the one-row table before being imported into SCADEN.
            dttShared = dsShared.Tables("SCADEN").Clone
            dttShared.ImportRow(dtrT)
            dttShared.Rows(0)("sc_importo") = dSaldato
            dttShared.Rows(0)("sc_importoda") = dImportoda
            dttShared.Rows(0)("sc_impval") = dSaldatoV
            dttShared.Rows(0)("sc_impvalda") = dImpvalda
            dttShared.Rows(0)("xx_rataold") = NTSCInt(dttShared.Rows(0)("sc_numrata"))
            dttShared.Rows(0)("sc_numrata") = nRigaNew
            dttShared.Rows(0)("xx_spezza") = "S" 'spezzatura riga nuova
            dsShared.Tables("SCADEN").ImportRow(dttShared.Rows(0))
            dttShared.Clear()

            dtrT("sc_importo") = dImp
            dtrT("sc_importoda") = dDiffDa
            dtrT("sc_impval") = dImpVal
            dtrT("sc_impvalda") = dDiffvalDa
            dtrT("xx_spezza") = "O" 'spezzatura riga vecchia

            ' Both rows are marked unchanged after the split.
            dsShared.Tables("SCADEN").AcceptChanges()

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Fills the scratch table from the saved registration identified by strDatreg and lNumreg.
    ''' </summary>
    Public Overridable Function RiempiTTScaden2(lIITTscaden2 As Integer) As Boolean

        Try
            RiempiTTScaden2 = oCldDist.RiempiTTScaden2(strDittaCorrente, strPnint, strDatreg, lNumreg, lIITTscaden2)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Fills the scratch table from the in-memory SCADEN rows and the given batch values, so no
    ''' saved entry is needed.
    ''' </summary>
    Public Overridable Function RiempiTTScaden2NoSalva(lIITTscaden2 As Integer, strDtDist As String, nAnnDist As Integer, nNumDist As Integer, strOpDist As String) As Boolean

        Try
            RiempiTTScaden2NoSalva = oCldDist.RiempiTTScaden2NoSalva(strDittaCorrente, strPnint, lIITTscaden2, dsShared.Tables("SCADEN"), strDtDist, nAnnDist, nNumDist, strOpDist)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Builds the bank file for the batch through the menu helper, passing the batch identity, side
    ''' and format options. A message from the helper is shown whatever the result, and the file
    ''' name comes back in strNomeFile.
    ''' </summary>
    Public Overridable Function GenAbiBonifRiba(strOperat As String, strDtdist As String, strDtvalbon As String, ByRef strNomeFile As String) As Boolean

        Dim bRes As Boolean = False, strMsg As String = ""
        Try
            bRes = CType(oCleComm, CLELBMENU).GenAbiBonifRiba(strDittaCorrente, strOperat, strDtdist, strDtvalbon, strNomeFile, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, bPrefissaFileAbiConDitta, bOldPrefixRiba, bOldPrefixBonif, bRaggruppaBonificiForn, bStampaRiferimentiFatture, bDataScadInDataValBenef, strPathFileAbi, strMsg)
            If Not strMsg = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If
            Return bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Plain RID file, with bSepa False.
    ''' </summary>
    Public Overridable Function GenRid(strOperat As String, strDtdist As String, ByRef strNomeFile As String) As Boolean

        Try
            GenRid = GenRid(strOperat, strDtdist, strNomeFile, False)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' A custom class may take over; otherwise bSepa chooses between GenRidSepa and GenRid, which
    ''' receive the same arguments. The helper's message is shown whatever the result.
    ''' </summary>
    Public Overridable Function GenRid(strOperat As String, strDtdist As String, ByRef strNomeFile As String, bSepa As Boolean) As Boolean

        Dim bRes As Boolean = False, strMsg As String = ""

        Try

            Dim lstPass As ArrayList
            Dim app As Object = Nothing
            Dim lstQui() As Object = New Object() {strOperat, strDtdist, strNomeFile, bSepa}
            lstPass = New ArrayList(lstQui)
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, lstPass, app) Then
                strNomeFile = CStr(lstPass(2))
                GenRid = CBool(app)
                Exit Function
            End If

            If bSepa Then
                bRes = CType(oCleComm, CLELBMENU).GenRidSepa(strDittaCorrente, strOperat, strDtdist, strNomeFile, strTipoScadenze, _
                                                     strDistTipo, nDistAnno, lDistNum, strPnint, bPrefissaFileAbiConDitta, bGestRid,
                                                     bRidCodCLieDeb, bRidCodClieDebTurnoDest, bStampaRiferimentiFatture, strPathFileAbi, strMsg)
            Else
                bRes = CType(oCleComm, CLELBMENU).GenRid(strDittaCorrente, strOperat, strDtdist, strNomeFile, strTipoScadenze, _
                                                     strDistTipo, nDistAnno, lDistNum, strPnint, bPrefissaFileAbiConDitta, bGestRid,
                                                     bRidCodCLieDeb, bRidCodClieDebTurnoDest, bStampaRiferimentiFatture, strPathFileAbi, strMsg)
            End If
            If Not strMsg = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If
            Return bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' MAV file, passing the bGestMav and bGestMavExt options.
    ''' </summary>
    Public Overridable Function GenMav(strOperat As String, strDtdist As String, strDtvalbon As String, ByRef strNomeFile As String) As Boolean

        Dim bRes As Boolean = False, strMsg As String = ""

        Try
            bRes = CType(oCleComm, CLELBMENU).GenMav(strDittaCorrente, strOperat, strDtdist, strDtvalbon, strNomeFile, strTipoScadenze, _
                                                     strDistTipo, nDistAnno, lDistNum, strPnint, bPrefissaFileAbiConDitta, bGestMav, bGestMavExt, strPathFileAbi, strMsg)
            If Not strMsg = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If
            Return bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' Builds the file through GenBonifEst, with bRaggruppaBonificiForn passed as the last
    ''' argument.
    ''' </summary>
    Public Overridable Function GenBonifEst(strOperat As String, strDtdist As String, strDtvalbon As String, ByRef strNomeFile As String) As Boolean

        Dim bRes As Boolean = False, strMsg As String = ""

        Try
            bRes = CType(oCleComm, CLELBMENU).GenBonifEst(strDittaCorrente, strOperat, strDtdist, strDtvalbon, strNomeFile, strTipoScadenze, strDistTipo, nDistAnno, lDistNum, strPnint, bPrefissaFileAbiConDitta, strPathFileAbi, strMsg, bRaggruppaBonificiForn)
            If Not strMsg = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If
            Return bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

End Class
