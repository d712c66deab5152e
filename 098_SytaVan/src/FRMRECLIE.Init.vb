''' <summary>The states of the customer screen (SetStato): nothing open, a new customer, an existing one.</summary>
Public Enum CLEAPPSTA As Integer
  NOTINIT = 0
  NUOVO = 1
  MODIFICA = 2
End Enum

' What FRMRECLIE needs: its Init (as the other retail screens have it: the layout,
' the entity CLERECLIE of BERECLIE, the controls), the company's data it reads before opening a
' customer (LeggiDatiDitta), the binding of the fields (Bindcontrols) and the descriptions beside
' the codes (CaricaColonneUnbound), and its Load (the controls, as the other retail screens set
' them up on loading).
Partial Public Class FRMRECLIE

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    ' The caller's parameters take back the account created for the point of sale (Salva, dPar5).
    oParamsReturn = Param
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    GctlTipoDoc = ""

    InitializeComponent()
    MinimumSize = Size

    Dim strErr As String = ""
    Dim oTmp As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRECLIE", "BERECLIE", oTmp, strErr, False, "", "") Then
      oApp.MsgBoxErr(oApp.Tr(Me, 130100000000000120, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleClie = CType(oTmp, CLERECLIE)
    bRemoting = Menu.Remoting("BNRECLIE", strRemoteServer, strRemotePort)
    AddHandler oCleClie.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleClie.Init(oApp, oScript, oMenu.oCleComm, "ANAGRA", bRemoting, strRemoteServer, strRemotePort) Then Return False
    Return True
  End Function

  Public Overridable Sub FRMRECLIE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      InitControls()
      ModificaMaschera()
      SetStato(CLEAPPSTA.NOTINIT)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub InitControls()
    InitControlsBeginEndInit(Me, False)
    Try
      edAn_conto.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000121, "Cliente"), "0", 9, 0, 999999999)
      edAn_descr1.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000122, "Ragione sociale"), 50, False)
      edAn_descr2.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000123, "Ragione sociale (seguito)"), 50, True)
      edAn_titolo.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000124, "Titolo"), 20, True)
      edAn_cognome.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000125, "Cognome"), 50, True)
      edAn_nome.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000126, "Nome"), 50, True)
      edAn_datnasc.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000127, "Data di nascita"), True)
      edAn_citnasc.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000128, "Città di nascita"), 50, True)
      edAn_pronasc.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000129, "Provincia di nascita"), 2, True)
      edAn_codcomn.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000130, "Comune di nascita"), 4, True)
      edAn_stanasc.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000131, "Stato di nascita"), 3, True)
      edAn_telef.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000132, "Telefono"), 30, True)
      edAn_cell.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000133, "Cellulare"), 30, True)
      edAn_faxtlx.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000134, "Fax"), 30, True)
      edAn_email.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000135, "E-mail"), 255, True)
      edAn_codfis.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000136, "Codice fiscale"), 16, True)
      edAn_pariva.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000137, "Partita IVA"), 11, True)
      edAn_statofed.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000138, "Stato federato"), 3, True)
      edAn_indir.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000139, "Indirizzo"), 50, True)
      edAn_cap.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000140, "CAP"), 9, True)
      edAn_citta.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000141, "Città"), 50, True)
      edAn_prov.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000142, "Provincia"), 2, True)
      edAn_codcomu.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000143, "Comune"), 4, True)
      edAn_stato.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000144, "Stato"), 3, True)
      edAn_dtricdati.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000145, "Data ricezione dati"), True)
      edAn_siglaric.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000146, "Sigla di ricerca"), 30, True)
      edAn_destin.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000147, "Destinazione"), "0", 9, 0, 999999999)
      edAn_codpag.NTSSetParamTabe(oMenu, oApp.Tr(Me, 130100000000000148, "Pagamento"), 39)
      edAn_note2.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000149, "Note"))
      opAn_privatoS.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000150, "Privato"), "S")
      opAn_privatoN.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000151, "Azienda"), "N")
      ckAn_omocodice.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000152, "Omocodice"), 1D, 0D)
      ckAn_soggresi.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000153, "Soggetto residente"), "S", "N")

      cbAn_sesso.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000154, "Sesso"))
      cbAn_sesso.DataSource = Valori(New Object() {"", "", "M", oApp.Tr(Me, 130100000000000155, "Maschio"), "F", oApp.Tr(Me, 130100000000000156, "Femmina")})
      cbAn_sesso.DisplayMember = "descr"
      cbAn_sesso.ValueMember = "cod"
      cbAn_usaem.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000157, "Usa e-mail"))
      cbAn_usaem.DataSource = Valori(New Object() {"N", oApp.Tr(Me, 130100000000000158, "No"), "S", oApp.Tr(Me, 130100000000000159, "Sì")})
      cbAn_usaem.DisplayMember = "descr"
      cbAn_usaem.ValueMember = "cod"
      cbAn_tpsogiva.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000160, "Tipo soggetto IVA"))
      cbAn_tpsogiva.DataSource = Valori(New Object() {"", "", "F", oApp.Tr(Me, 130100000000000161, "Persona fisica"), "G", oApp.Tr(Me, 130100000000000162, "Persona giuridica")})
      cbAn_tpsogiva.DisplayMember = "descr"
      cbAn_tpsogiva.ValueMember = "cod"
      cbAn_privacy.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000163, "Privacy"))
      cbAn_privacy.DataSource = Valori(New Object() {0D, oApp.Tr(Me, 130100000000000164, "Non richiesta"), 1D, oApp.Tr(Me, 130100000000000165, "Consenso dato"), 2D, oApp.Tr(Me, 130100000000000166, "Consenso negato")})
      cbAn_privacy.DisplayMember = "descr"
      cbAn_privacy.ValueMember = "cod"

      edAn_conto.Enabled = False
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  ''' <summary>A table cod / descr from the pairs of aoCoppie (code, description, code, ...).</summary>
  Private Function Valori(ByVal aoCoppie() As Object) As DataTable
    Dim dtt As New DataTable
    dtt.Columns.Add("cod", aoCoppie(0).GetType)
    dtt.Columns.Add("descr", GetType(String))
    For i As Integer = 0 To aoCoppie.Length - 1 Step 2
      dtt.Rows.Add(aoCoppie(i), aoCoppie(i + 1))
    Next
    Return dtt
  End Function

  ''' <summary>Reads the company's data (chart of accounts, account structure, modules) before a customer is opened.</summary>
  Public Overridable Function LeggiDatiDitta() As Boolean
    Try
      Return oCleClie.LeggiDatiDitta(DittaCorrente)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return False
    End Try
  End Function

  Public Overridable Sub Bindcontrols()
    Try
      NTSFormClearDataBinding(Me)

      edAn_conto.NTSDbField = "ANAGRA.an_conto"
      edAn_descr1.NTSDbField = "ANAGRA.an_descr1"
      edAn_descr2.NTSDbField = "ANAGRA.an_descr2"
      edAn_titolo.NTSDbField = "ANAGRA.an_titolo"
      edAn_cognome.NTSDbField = "ANAGRA.an_cognome"
      edAn_nome.NTSDbField = "ANAGRA.an_nome"
      cbAn_sesso.NTSDbField = "ANAGRA.an_sesso"
      ckAn_omocodice.NTSDbField = "ANAGRA.an_omocodice"
      edAn_datnasc.NTSDbField = "ANAGRA.an_datnasc"
      edAn_citnasc.NTSDbField = "ANAGRA.an_citnasc"
      edAn_pronasc.NTSDbField = "ANAGRA.an_pronasc"
      edAn_codcomn.NTSDbField = "ANAGRA.an_codcomn"
      edAn_stanasc.NTSDbField = "ANAGRA.an_stanasc"
      edAn_telef.NTSDbField = "ANAGRA.an_telef"
      edAn_cell.NTSDbField = "ANAGRA.an_cell"
      edAn_faxtlx.NTSDbField = "ANAGRA.an_faxtlx"
      edAn_email.NTSDbField = "ANAGRA.an_email"
      cbAn_usaem.NTSDbField = "ANAGRA.an_usaem"
      edAn_codfis.NTSDbField = "ANAGRA.an_codfis"
      edAn_pariva.NTSDbField = "ANAGRA.an_pariva"
      cbAn_tpsogiva.NTSDbField = "ANAGRA.an_tpsogiva"
      edAn_statofed.NTSDbField = "ANAGRA.an_statofed"
      edAn_indir.NTSDbField = "ANAGRA.an_indir"
      edAn_cap.NTSDbField = "ANAGRA.an_cap"
      edAn_citta.NTSDbField = "ANAGRA.an_citta"
      edAn_prov.NTSDbField = "ANAGRA.an_prov"
      edAn_codcomu.NTSDbField = "ANAGRA.an_codcomu"
      edAn_stato.NTSDbField = "ANAGRA.an_stato"
      cbAn_privacy.NTSDbField = "ANAGRA.an_privacy"
      edAn_dtricdati.NTSDbField = "ANAGRA.an_dtricdati"
      edAn_siglaric.NTSDbField = "ANAGRA.an_siglaric"
      ckAn_soggresi.NTSDbField = "ANAGRA.an_soggresi"
      edAn_destin.NTSDbField = "ANAGRA.an_destin"
      edAn_codpag.NTSDbField = "ANAGRA.an_codpag"
      edAn_note2.NTSDbField = "ANAGRA.an_note2"
      opAn_privatoS.NTSDbField = "ANAGRA.an_privato"
      opAn_privatoN.NTSDbField = "ANAGRA.an_privato"

      NTSFormAddDataBinding(dcClie, Me)
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>A payment typed or picked (F5) shows its description beside it.</summary>
  Public Overridable Sub edAn_codpag_ValidatedAndChanged(ByVal sender As Object, ByVal e As EventArgs) Handles edAn_codpag.ValidatedAndChanged
    If TypeOf dcClie.Current Is DataRowView Then CaricaColonneUnbound(DirectCast(dcClie.Current, DataRowView).Row)
  End Sub

  ''' <summary>The descriptions beside the codes of the customer dtrClie: its ledger, payment and delivery address.</summary>
  Public Overridable Sub CaricaColonneUnbound(ByVal dtrClie As DataRow)
    Dim strDesMastro As String = "", strDesPaga As String = "", strDesDest As String = ""
    Try
      oCleClie.DescrCodici(dtrClie, strDesMastro, strDesPaga, strDesDest)
      lbXx_codmast.Text = NTSCStr(dtrClie("an_codmast")) & " " & strDesMastro
      lbXx_codpag.Text = strDesPaga
      lbXx_destin.Text = strDesDest
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
