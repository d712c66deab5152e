' Edits bank records of the tabbanc table through the dataset dsBanc and its record source dcBanc.
' Load fills three fixed combo lists, then sets captions, lengths and ranges on every editor.
' First activation reads company data, then either starts a new record or moves to the bank code
' passed by the caller, and ends with ColoraCampoAbiCab. Bindcontrols clears the old bindings,
' maps each control to a tabbanc column and binds the form to dcBanc. Closing is held back until
' Salva succeeds, and only the later Closed event disposes dcBanc and dsBanc.
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class FRMVEBANC : Inherits FRM__CHIL

#Region " Methods chiamate dagli eventi della form "

  'FireEvent Closed
  ' Evento che si verifica alla chiusura della Form
  Public Overridable Sub FRMVEBANC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' FormClosed fires only after FormClosing has let the close go ahead, so both data objects are
    ' released only after Salva has returned True.
    Try

      'Rilascio le risorse DataSet
      dcBanc.Dispose()
      dsBanc.Dispose()

    Catch ex As Exception

    End Try

  End Sub

  'Fire Event FormClosing
  Public Overridable Sub FRMVEBANC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try

      ' A False result keeps the form open with its unsaved edits still on screen. If Salva
      ' throws, the error is reported and e.Cancel is left as it was, so the close goes on.
      If Not Salva() Then
        e.Cancel = True
      End If

    Catch ex As Exception
      Dim strApp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  'FireEvent Load
  Public Overridable Sub FRMVEBANC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try

      ' The three combos get their data sources before InitControls sets their parameters.
      CaricaCombo()

      InitControls()

      GctlSetRoules()
    Catch ex As Exception
      Dim strApp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  'FireEvent ActivatedFirst
  Public Overridable Sub FRMVEBANC_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    ' Receives the text returned by GestError. It is not used further here.
    Dim strError As String
    ' Index into dcBanc while the loop searches for the requested bank code.
    Dim Bottone As Integer = 0
    Try

      LeggiDatiDitta()

      ' Posizionamento record
      If Not oCallParams Is Nothing Then
        ' The first five characters select the mode. "NUOV;" asks for a new record, and any other
        ' prefix leaves the code that follows it to the ElseIf branch.
        If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
          ' If the only row is already in Added state, a new record is pending and another is not
          ' started. This keeps repeated calls from piling up blank rows.
          If Not (dsBanc.Tables("TABBANC").Rows.Count = 1 AndAlso dsBanc.Tables("TABBANC").Rows(0).RowState = DataRowState.Added) Then
            tlbNuovo_ItemClick(Me, Nothing)
          End If
        ElseIf Mid(oCallParams.strParam, 6) <> "" Then
          ' Linear scan over the rows in dcBanc, stopping at the first match. If no row matches,
          ' Position stays where it was.
          For Bottone = 0 To dcBanc.List.Count - 1
            If CType(dcBanc.Item(Bottone), DataRowView)("tb_codbanc").ToString = Mid(oCallParams.strParam, 6) Then
              dcBanc.Position = Bottone
              Exit For
            End If
          Next
        End If
      End If

      ' Runs in both branches and also when no call parameters were passed.
      ColoraCampoAbiCab()

    Catch ex As Exception
      strError = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

  ' Funzione che si occupa di caricare le combo con le informazioni statiche
  Public Overridable Sub CaricaCombo()
    ' Each combo gets its own lookup table with a string or integer "cod" column for the stored
    ' value and a "val" column for the shown text.
    Dim dtbTipoRap As New DataTable
    Dim dtbAccreditoInt As New DataTable
    Dim dtbAddebitoInt As New DataTable
    Try
      ' tipo rapporto
      dtbTipoRap.Columns.Add("cod", GetType(String))
      dtbTipoRap.Columns.Add("val", GetType(String))
      dtbTipoRap.Rows.Add(New Object() {"B", "C/C"})
      dtbTipoRap.Rows.Add(New Object() {"C", "C/SBF"})
      dtbTipoRap.Rows.Add(New Object() {"D", "Anticipi Estero"})
      dtbTipoRap.Rows.Add(New Object() {"E", "Anticipi Italia"})
      dtbTipoRap.Rows.Add(New Object() {"Z", "C/Antic. da SBF"})
      ' AcceptChanges leaves the fixed rows in Unchanged state.
      dtbTipoRap.AcceptChanges()
      cbTb_tiprap.DataSource = dtbTipoRap
      ' The single-letter code is what gets written to tb_tiprap through the binding. The
      ' description is only displayed.
      cbTb_tiprap.ValueMember = "cod"
      cbTb_tiprap.DisplayMember = "val"

      ' Accredito int. attivi
      dtbAccreditoInt.Columns.Add("cod", GetType(Integer))
      dtbAccreditoInt.Columns.Add("val", GetType(String))
      dtbAccreditoInt.Rows.Add(New Object() {0, "Annuale"})
      dtbAccreditoInt.Rows.Add(New Object() {1, "Mensile"})
      dtbAccreditoInt.Rows.Add(New Object() {2, "Bimestrale"})
      dtbAccreditoInt.Rows.Add(New Object() {3, "Trimestrale"})
      dtbAccreditoInt.Rows.Add(New Object() {4, "Quadrimestrale"})
      ' The codes skip 5, so a stored 5 matches no row in this list.
      dtbAccreditoInt.Rows.Add(New Object() {6, "Semestrale"})
      dtbAccreditoInt.AcceptChanges()
      cbTb_accinat.DataSource = dtbAccreditoInt
      cbTb_accinat.ValueMember = "cod"
      cbTb_accinat.DisplayMember = "val"

      ' addebito interessi
      dtbAddebitoInt.Columns.Add("cod", GetType(Integer))
      dtbAddebitoInt.Columns.Add("val", GetType(String))
      dtbAddebitoInt.Rows.Add(New Object() {0, "Annuale"})
      dtbAddebitoInt.Rows.Add(New Object() {1, "Mensile"})
      dtbAddebitoInt.Rows.Add(New Object() {2, "Bimestrale"})
      dtbAddebitoInt.Rows.Add(New Object() {3, "Trimestrale"})
      dtbAddebitoInt.Rows.Add(New Object() {4, "Quadrimestrale"})
      dtbAddebitoInt.Rows.Add(New Object() {6, "Semestrale"})
      dtbAddebitoInt.AcceptChanges()
      cbTb_addimpa.DataSource = dtbAddebitoInt
      cbTb_addimpa.ValueMember = "cod"
      cbTb_addimpa.DisplayMember = "val"
    Catch ex As Exception
      Dim strApp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#Region " InitControls "
  ' Routine di inizializzazione dei controlli
  Public Overridable Sub InitControls()

    ' Begins the init phase. The matching call with True sits after the Try, so init is always
    ' closed even when a step below throws.
    InitControlsBeginEndInit(Me, False)

    Try
      ' Inizializzo i bottoni della toolbar
      Try
        tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.gif")
        tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.gif")
        tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.gif")
        tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.gif")
        tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.gif")
        tlbPrimo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movefirst.gif")
        tlbPrecedente.Glyph = Image.FromFile(oApp.ChildImageDir & "\moveprevious.gif")
        tlbSuccessivo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movenext.gif")
        tlbUltimo.Glyph = Image.FromFile(oApp.ChildImageDir & "\movelast.gif")
        tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir & "\options.gif")
        tlbStampa.Glyph = Image.FromFile(oApp.ChildImageDir & "\print.gif")
        tlbStampaVideo.Glyph = Image.FromFile(oApp.ChildImageDir & "\prnscreen.gif")
        tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.gif")
        tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
      Catch ex As Exception
      End Try


      ' Attivo i tooltip sulla barra degli strumenti
      tlbMain.NTSSetToolTip()

      ' Controlla proprietà dei controlli
      ' Parametri di riferimento: controllo, caption, lunghezza, obbligatorio 

      edTb_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322337308, "Cod. Banca"), 62)
      ' For text editors the trailing arguments follow the header comment: maximum length, then
      ' the flag. oApp.Tr supplies the caption, with the quoted text as its default.
      edTb_desbanc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023322493481, "Descr. Banca"), 30, True)
      edTb_conbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322649654, "Cod. Conto P.d.C."), 6)

      edTb_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322805827, "Cod. ABI"), 48)
      edTb_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322962000, "Cod. CAB"), 49)

      edTb_swift.NTSSetParam(oMenu, oApp.Tr(Me, 130187110440982855, "Codice BIC/SWIFT"), 14, True)
      edTb_codcuc.NTSSetParam(oMenu, oApp.Tr(Me, 130187110465382524, "Codice CUC/Identificativo creditore"), 35, True)
      edTb_rididcred.NTSSetParam(oMenu, oApp.Tr(Me, 130198267672870756, "RID: Identificativo creditore"), 35, True)

      edTb_rifriba.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323118173, "Cod. SIA"), 12, True)

      edTb_csbf.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323274346, "N° Conto"), 12, True)

      ' Numeric editors take a display format, a length, then the minimum and maximum. This amount
      ' must lie between 0 and 9999999999999.
      edTb_fido.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323430519, "Importo Fido"), oApp.FormatImporti, 20, 0, 9999999999999D)

      ' Percentages are limited to 0–100 in the FormatSconti format.
      edTb_ritfisc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323586692, "% Ritenuta Fiscale"), oApp.FormatSconti, 6, 0, 100D)

      cbTb_tiprap.NTSSetParam(oApp.Tr(Me, 128230023323742865, "Tipo di rapporto"))

      edTb_desbanc2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323899038, "Descr. agg. 1"), 30, True)
      edTb_desbanc3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324055211, "Descr. agg. 2"), 30, True)

      edTb_iban.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324211384, "Cod. IBAN"), 50, True)
      ' A whole-number count shown with format "0", from 0 to 9999.
      edTb_opcompr.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324367557, "Operazioni annuali incluse"), "0", 4, 0, 9999)
      edTb_tenutcc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324523730, "Spese fisse conto corrente"), oApp.FormatImporti, 20, 0, 9999999999999D)
      edTb_spechiusann.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324679903, "Spese tenuta conto corrente annuali"), oApp.FormatImporti, 20, 0, 9999999999999D)
      edTb_speseop.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324836076, "Spese per operazione"), oApp.FormatImporti, 20, 0, 9999999999999D)
      edTb_impboll.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324992249, "Imposta bolli"), oApp.FormatImporti, 20, 0, 9999999999999D)
      ' Three-decimal percentage, from 0 to 100.
      edTb_maxscop.NTSSetParam(oMenu, oApp.Tr(Me, 128230023325148422, "% Massimo scoperto"), "0.000", 7, 0, 100D)
      edTb_maxscop2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023325304595, "% Massimo scoperto oltre scaglione"), "0.000", 7, 0, 100D)
      edTb_scaglcms.NTSSetParam(oMenu, oApp.Tr(Me, 128230023325460768, "Importo scaglione per massimo scoperto"), oApp.FormatImporti, 20, 0, 9999999999999D)
      edTb_scaglconsm1.NTSSetParam(oMenu, oApp.Tr(Me, 128230023325616941, "Importo scaglione per cons. media 1"), oApp.FormatImporti, 20, 0, 9999999999999D)
      edTb_scaglconsm2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023325773114, "Importo scaglione per cons. media 2"), oApp.FormatImporti, 20, 0, 9999999999999D)
      cbTb_accinat.NTSSetParam(oApp.Tr(Me, 128230023325929287, "Periodo accredito interessi attivi"))
      cbTb_addimpa.NTSSetParam(oApp.Tr(Me, 128230023326085460, "Periodo addebito interessi passivi"))
      edTb_dtulacint.NTSSetParam(oMenu, oApp.Tr(Me, 128230023326241633, "Data ultimo accredito interessi"), False)
      edTb_dtuladint.NTSSetParam(oMenu, oApp.Tr(Me, 128230023326397806, "Data ultimo addebito interessi"), False)
      edTb_dtulchiu.NTSSetParam(oMenu, oApp.Tr(Me, 128230023326553979, "Data ultima chiusura"), False)
      ' Closing totals and balances accept negatives, from -9999999999999 to 9999999999999. This
      ' differs from the fee and limit fields, which start at 0.
      edTb_numaulchiu.NTSSetParam(oMenu, oApp.Tr(Me, 128230023326710152, "Numeri avere ultima chiusura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_numdulchiu.NTSSetParam(oMenu, oApp.Tr(Me, 128230023326866325, "Numeri dare ultima chiusura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_saldoulchiu.NTSSetParam(oMenu, oApp.Tr(Me, 128230023327022498, "Saldo contabile all'ultima chiusura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_saldovalulch.NTSSetParam(oMenu, oApp.Tr(Me, 128230023327178671, "Saldo valuta all'ultima chiusura"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_saldovalulac.NTSSetParam(oMenu, oApp.Tr(Me, 128230023327334844, "Saldo valuta ultimo accredito interessi attivi"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_saldovalulad.NTSSetParam(oMenu, oApp.Tr(Me, 128230023327491017, "Saldo valuta ultimo addebito interessi passivi"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_cin.NTSSetParam(oMenu, oApp.Tr(Me, 128378861751612000, "Cin"), 1, True)
      edTb_prefiban.NTSSetParam(oMenu, oApp.Tr(Me, 128378861751924000, "Prefisso IBAN"), 4, True)
      edTb_codbdoc.NTSSetParam(oMenu, oApp.Tr(Me, 129471855433835768, "Cod. banca Doc.Finance"), 8, True)
      edTb_tiporapdf.NTSSetParam(oMenu, oApp.Tr(Me, 129471855458363878, "Tipo Rapporto Doc.Finance"), 4, True)

      ' Uses the same signed range as the closing balances.
      edTb_saldoanticipaz.NTSSetParam(oMenu, oApp.Tr(Me, 129555555576015625, "Saldo anticipazioni su C/C da conto portafoglio"), oApp.FormatImporti, 20, -9999999999999D, 9999999999999D)
      edTb_conanticip.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129555559109316406, "Conto x giroconto anticipazioni su C/C"), 6)

      ' Visualizzazione dei bottoni di zoom
      edTb_codbanc.NTSForzaVisZoom = False
      edTb_desbanc.NTSForzaVisZoom = True
      edTb_conbanc.NTSForzaVisZoom = True
      edTb_abi.NTSForzaVisZoom = True
      edTb_cab.NTSForzaVisZoom = True


      edTb_desbanc.NTSSetParamZoom("")
      edTb_codbanc.NTSSetRichiesto()

      ' The script runs after every standard setting above, so whatever it changes is applied on
      ' top of them.
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      Dim strApp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    ' Fine Inizializzazione
    InitControlsBeginEndInit(Me, True)
  End Sub
#End Region

#Region " BindControls "
  Public Overridable Sub Bindcontrols()
    Try
      ' Rimuove i vecchi bind
      NTSFormClearDataBinding(Me)
      ' Each NTSDbField value names a column as table.column. The value must match a column in the
      ' table behind dcBanc.
      edTb_codbanc.NTSDbField = "tabbanc.tb_codbanc"
      edTb_desbanc.NTSDbField = "tabbanc.tb_desbanc"
      edTb_conbanc.NTSDbField = "tabbanc.tb_conbanc"
      edTb_abi.NTSDbField = "tabbanc.tb_abi"
      edTb_cab.NTSDbField = "tabbanc.tb_cab"
      edTb_rifriba.NTSDbField = "tabbanc.tb_rifriba"
      edTb_swift.NTSDbField = "tabbanc.tb_swift"
      edTb_codcuc.NTSDbField = "tabbanc.tb_codcuc"
      edTb_rididcred.NTSDbField = "tabbanc.tb_rididcred"
      edTb_csbf.NTSDbField = "tabbanc.tb_csbf"
      edTb_fido.NTSDbField = "tabbanc.tb_fido"
      edTb_ritfisc.NTSDbField = "tabbanc.tb_ritfisc"
      cbTb_tiprap.NTSDbField = "tabbanc.tb_tiprap"
      edTb_desbanc2.NTSDbField = "tabbanc.tb_desbanc2"
      edTb_desbanc3.NTSDbField = "tabbanc.tb_desbanc3"
      edTb_iban.NTSDbField = "tabbanc.tb_iban"
      edTb_opcompr.NTSDbField = "tabbanc.tb_opcompr"
      edTb_tenutcc.NTSDbField = "tabbanc.tb_tenutcc"
      edTb_spechiusann.NTSDbField = "tabbanc.tb_spechiusann"
      edTb_speseop.NTSDbField = "tabbanc.tb_speseop"
      edTb_impboll.NTSDbField = "tabbanc.tb_impboll"
      edTb_maxscop.NTSDbField = "tabbanc.tb_maxscop"
      edTb_maxscop2.NTSDbField = "tabbanc.tb_maxscop2"
      edTb_scaglcms.NTSDbField = "tabbanc.tb_scaglcms"
      edTb_scaglconsm1.NTSDbField = "tabbanc.tb_scaglconsm1"
      edTb_scaglconsm2.NTSDbField = "tabbanc.tb_scaglconsm2"
      cbTb_accinat.NTSDbField = "tabbanc.tb_accinat"
      cbTb_addimpa.NTSDbField = "tabbanc.tb_addimpa"
      edTb_dtulacint.NTSDbField = "tabbanc.tb_dtulacint"
      edTb_dtuladint.NTSDbField = "tabbanc.tb_dtuladint"
      edTb_dtulchiu.NTSDbField = "tabbanc.tb_dtulchiu"
      edTb_numaulchiu.NTSDbField = "tabbanc.tb_numaulchiu"
      edTb_numdulchiu.NTSDbField = "tabbanc.tb_numdulchiu"
      edTb_saldoulchiu.NTSDbField = "tabbanc.tb_saldoulchiu"
      edTb_saldovalulch.NTSDbField = "tabbanc.tb_saldovalulch"
      edTb_saldovalulac.NTSDbField = "tabbanc.tb_saldovalulac"
      edTb_saldovalulad.NTSDbField = "tabbanc.tb_saldovalulad"
      edTb_cin.NTSDbField = "tabbanc.tb_cin"
      edTb_prefiban.NTSDbField = "tabbanc.tb_prefiban"
      edTb_codbdoc.NTSDbField = "tabbanc.tb_codbdoc"
      edTb_tiporapdf.NTSDbField = "tabbanc.tb_tiporapdf"

      edTb_saldoanticipaz.NTSDbField = "tabbanc.tb_saldoanticipaz"
      edTb_conanticip.NTSDbField = "tabbanc.tb_conanticip"


      ' Labels take the xx_ columns, which are display-only values next to the account codes and
      ' are not edited by the user.
      lbXx_conbanc.NTSDbField = "tabbanc.xx_conbanc"
      lbXx_conanticip.NTSDbField = "tabbanc.xx_conanticip"
      ' Every NTSDbField value has been set before this call, which binds the whole form to
      ' dcBanc. A control assigned after this point would not be included.
      NTSFormAddDataBinding(dcBanc, Me)
    Catch ex As Exception
      Dim strApp As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
#End Region

End Class
