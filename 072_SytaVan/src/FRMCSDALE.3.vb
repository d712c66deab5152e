' Shows one lead record in read-only form and lets the user open its extension data and its second
' note. InitEntity must run before the form loads, because Load and both buttons use the entity
' stored in oCleStaa. On Load, InitControls captions and disables every field, then GetLeads fills
' a dataset whose first LEADS row is copied into the controls, and GctlSetRoules runs last.
' Exceptions in each handler are passed to CLN__STD.GestError rather than propagated.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD


Partial Public Class FRMCSDALE
  Inherits SytaVan.FRM__CHIL

#Region " Codice generato da Progress "
  ''' <summary>
  ''' Gives each field a translated caption and then disables it. The checkboxes receive "S" and
  ''' "N", the same letters Load compares le_contattato and le_nonint against. edNote2 gets no setup
  ''' here; its text is shown through cmdNote.
  ''' </summary>
  Public Overridable Sub InitControls()
    ' Opened with False here and closed with True at the end of the method, so the two calls
    ' bracket all control setup.
    Call InitControlsBeginEndInit(Me, False)
    Try
      edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129459536471592832, "Indirizzo"), 0)
      ckContattato.NTSSetParam(oMenu, oApp.Tr(Me, 129459536472217268, "Già contattato"), "S", "N")
      ckNonint.NTSSetParam(oMenu, oApp.Tr(Me, 129459536472373377, "Non interessato"), "S", "N")
      edPrivacy.NTSSetParam(oMenu, oApp.Tr(Me, 129459536472685595, "Privacy"), 0)
      edContatt.NTSSetParam(oMenu, oApp.Tr(Me, 129459536472997813, "Contatto"), 0)
      edWebpwd.NTSSetParam(oMenu, oApp.Tr(Me, 129459536473310031, "Password"), 0)
      edWebuid.NTSSetParam(oMenu, oApp.Tr(Me, 129459536473622249, "Id web"), 0)
      edWebsite.NTSSetParam(oMenu, oApp.Tr(Me, 129459536473934467, "Sito web"), 0)
      edNote.NTSSetParam(oMenu, oApp.Tr(Me, 129459536474090576, "Note"), 0)
      edClascon.NTSSetParam(oMenu, oApp.Tr(Me, 129459536474558903, "Classe sconto"), "0")
      edListino.NTSSetParam(oMenu, oApp.Tr(Me, 129459536475027230, "Listino"), "0")
      edBanc1.NTSSetParam(oMenu, oApp.Tr(Me, 129459536475183339, "Banca 1"), 0)
      edBanc2.NTSSetParam(oMenu, oApp.Tr(Me, 129459536475339448, "Banca 2"), 0)
      edCab.NTSSetParam(oMenu, oApp.Tr(Me, 129459536475651666, "Cab"), "0")
      edAbi.NTSSetParam(oMenu, oApp.Tr(Me, 129459536475963884, "Abi"), "0")
      edCodperv.NTSSetParam(oMenu, oApp.Tr(Me, 129459536476432211, "Modalità acquisizione"), "0")
      edCodpartn.NTSSetParam(oMenu, oApp.Tr(Me, 129459536476900538, "Partner"), "0")
      edCodcana.NTSSetParam(oMenu, oApp.Tr(Me, 129459536477368865, "Canale di vendita"), "0")
      edAgente2.NTSSetParam(oMenu, oApp.Tr(Me, 129459536477837192, "Agente 2"), "0")
      edAgente.NTSSetParam(oMenu, oApp.Tr(Me, 129459536478305519, "Agente 1"), "0")
      edCateg.NTSSetParam(oMenu, oApp.Tr(Me, 129459536478773846, "Categoria"), "0")
      edZona.NTSSetParam(oMenu, oApp.Tr(Me, 129459536479242173, "Zona"), "0")
      edStatus.NTSSetParam(oMenu, oApp.Tr(Me, 129459536479554391, "Status"), 0)
      edUsaem.NTSSetParam(oMenu, oApp.Tr(Me, 129459536480022718, "Modalità corrisp."), 0)
      edEmail.NTSSetParam(oMenu, oApp.Tr(Me, 129459536480334936, "Email"), 0)
      edCell.NTSSetParam(oMenu, oApp.Tr(Me, 129459536480647154, "Cellulare"), 0)
      edFaxtlx.NTSSetParam(oMenu, oApp.Tr(Me, 129459536480959372, "Fax"), 0)
      edTelef.NTSSetParam(oMenu, oApp.Tr(Me, 129459536481271590, "Telefono"), 0)
      edOpinc.NTSSetParam(oMenu, oApp.Tr(Me, 129459536481583808, "Op. incaricato"), "0")
      edPariva.NTSSetParam(oMenu, oApp.Tr(Me, 129459536482052135, "P.Iva"), 0)
      edCodfis.NTSSetParam(oMenu, oApp.Tr(Me, 129459536482208244, "Codice fiscale"), 0)
      edStato.NTSSetParam(oMenu, oApp.Tr(Me, 129459536482520462, "Stato"), 0)
      edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129459536482832680, "Provincia"), 0)
      edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129459536482988789, "Città"), 0)
      edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129459536483144898, "Cap"), 0)
      edDescr2.NTSSetParam(oMenu, oApp.Tr(Me, 129459536483457116, "Ragione sociale2"), 0)
      edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129459536483613225, "Ragione sociale1"), 0)
      edSiglaric.NTSSetParam(oMenu, oApp.Tr(Me, 129459536484237661, "Sigla"), 0)
      edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129459536484393770, "Titolo"), 0)
      edCodlead.NTSSetParam(oMenu, oApp.Tr(Me, 129459536484549879, "Cod lead"), "0")

      ' With every field disabled the form can only display the lead.
      edIndir.Enabled = False
      ckContattato.Enabled = False
      ckNonint.Enabled = False
      edPrivacy.Enabled = False
      edContatt.Enabled = False
      edWebpwd.Enabled = False
      edWebuid.Enabled = False
      edWebsite.Enabled = False
      edNote.Enabled = False
      edClascon.Enabled = False
      edListino.Enabled = False
      edBanc2.Enabled = False
      edBanc1.Enabled = False
      edCab.Enabled = False
      edAbi.Enabled = False
      edCodperv.Enabled = False
      edCodpartn.Enabled = False
      edCodcana.Enabled = False
      edAgente2.Enabled = False
      edAgente.Enabled = False
      edCateg.Enabled = False
      edZona.Enabled = False
      edStatus.Enabled = False
      edUsaem.Enabled = False
      edEmail.Enabled = False
      edCell.Enabled = False
      edFaxtlx.Enabled = False
      edTelef.Enabled = False
      edOpinc.Enabled = False
      edPariva.Enabled = False
      edCodfis.Enabled = False
      edStato.Enabled = False
      edProv.Enabled = False
      edCitta.Enabled = False
      edCap.Enabled = False
      edDescr2.Enabled = False
      edDescr1.Enabled = False
      edSiglaric.Enabled = False
      edTitolo.Enabled = False
      edCodlead.Enabled = False
      ' Runs inside the Try, so a failure in the script is handled by the same Catch as the setup
      ' above.
      Call NTSScriptExec("InitControls", Me, Nothing)
    Catch e As Exception
      Dim strEx As String
      ' The error is reported and execution continues to the closing InitControlsBeginEndInit
      ' call.
      strEx = CLN__STD.GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    ' Placed after the Try block so the begin/end bracket is closed even when setup throws.
    Call InitControlsBeginEndInit(Me, True)
  End Sub

  ''' <summary>
  ''' Stores the entity and subscribes GestisciEventiEntity to its RemoteEvent; each call adds
  ''' another subscription.
  ''' </summary>
  Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
    oCleStaa = cleStaa
    ' Aggancio eventi arrivati dal layer

    AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub
#End Region

  ''' <summary>
  ''' Builds the controls, then fills them from the entity; any failure resets the cursor and is
  ''' reported.
  ''' </summary>
  Public Overridable Sub FRMCSDALE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim ds As DataSet = Nothing
    Dim strEx As String
    Try
      Call InitControls()
      ' The extensions button is hidden unless the entity allows extended records.
      If oCleStaa.bGestAnaExt = False Then
        cmdEstensioni.Visible = False
      End If

      ' Relies on GetLeads assigning ds; if ds stays Nothing, the next line throws and the Catch
      ' handles it.
      Call oCleStaa.GetLeads(ds)
      ' Only the first row is used; with no rows the fields stay blank but GctlSetRoules still
      ' runs.
      If ds.Tables("LEADS").Rows.Count > 0 Then
        With ds.Tables("LEADS").Rows(0)
          edCodlead.Text = NTSCStr(.Item("le_codlead"))
          edDescr1.Text = NTSCStr(.Item("le_descr1"))
          edDescr2.Text = NTSCStr(.Item("le_descr2"))
          edTitolo.Text = NTSCStr(.Item("le_titolo"))
          edIndir.Text = NTSCStr(.Item("le_indir"))
          edCap.Text = NTSCStr(.Item("le_cap"))
          edCitta.Text = NTSCStr(.Item("le_citta"))
          edProv.Text = NTSCStr(.Item("le_prov"))
          edStato.Text = NTSCStr(.Item("le_stato"))
          ' The lbXx labels show descriptions that come as extra columns of the same LEADS row,
          ' for example tb_desstat beside le_stato.
          lbXx_stato.Text = NTSCStr(.Item("tb_desstat"))
          edCodfis.Text = NTSCStr(.Item("le_codfis"))
          edPariva.Text = NTSCStr(.Item("le_pariva"))
          edOpinc.Text = NTSCStr(.Item("le_opinc"))
          lbXx_opinc.Text = NTSCStr(.Item("Desopinc"))

          ' Stato dell'anagrafica
          Select Case NTSCStr(.Item("le_status"))
            Case "A"
              edStatus.Text = "Attivo"
            Case "I"
              edStatus.Text = "Inattivo"
            Case "P"
              edStatus.Text = "Potenziale"
          End Select
          edZona.Text = NTSCStr(.Item("le_zona"))
          lbXx_zona.Text = NTSCStr(.Item("tb_deszone"))
          edCateg.Text = NTSCStr(.Item("le_categ"))
          lbXx_categ.Text = NTSCStr(.Item("tb_descate"))
          edAgente.Text = NTSCStr(.Item("le_agente"))
          lbXx_agente.Text = NTSCStr(.Item("Descage1"))
          edAgente2.Text = NTSCStr(.Item("le_agente2"))
          lbXx_agente2.Text = NTSCStr(.Item("Descage2"))
          edCodcana.Text = NTSCStr(.Item("le_codcana"))
          lbXx_codcana.Text = NTSCStr(.Item("tb_descana"))
          edCodpartn.Text = NTSCStr(.Item("le_codpartn"))
          lbXx_codpartn.Text = NTSCStr(.Item("an_descr1"))
          edCodperv.Text = NTSCStr(.Item("le_codperv"))
          lbXx_codperv.Text = NTSCStr(.Item("tb_desperv"))
          edListino.Text = NTSCStr(.Item("le_listino"))
          lbXx_listino.Text = NTSCStr(.Item("tb_deslist"))
          edClascon.Text = NTSCStr(.Item("le_clascon"))
          lbXx_clascon.Text = NTSCStr(.Item("tb_descscl"))

          edNote.Text = NTSCStr(.Item("le_note"))
          edNote2.Text = NTSCStr(.Item("le_note2"))
          edSiglaric.Text = NTSCStr(.Item("le_siglaric"))
          edTelef.Text = NTSCStr(.Item("le_telef"))
          edFaxtlx.Text = NTSCStr(.Item("le_faxtlx"))
          edCell.Text = NTSCStr(.Item("le_cell"))
          edEmail.Text = NTSCStr(.Item("le_email"))
          ' Modalita invio fax
          Select Case NTSCStr(.Item("le_usaem"))
            Case "H"
              edUsaem.Text = "HylaFAX"
            Case "N"
              edUsaem.Text = "Microsoft Fax"
            Case "S"
              edUsaem.Text = "E-mail Internet"
            Case "W"
              edUsaem.Text = "WinFax PRO Symantec"
          End Select
          edWebsite.Text = NTSCStr(.Item("le_website"))
          edWebuid.Text = NTSCStr(.Item("le_webuid"))
          edWebpwd.Text = NTSCStr(.Item("le_webpwd"))
          edContatt.Text = NTSCStr(.Item("le_contatt"))

          ' Privacy
          Select Case NTSCStr(.Item("le_privacy"))
            ' A single space stands for an undefined privacy choice; any value other than " ", "N"
            ' or "S" leaves the field unchanged.
            Case " "
              edPrivacy.Text = "(Non definita)"
            Case "N"
              edPrivacy.Text = "Non concessa"
            Case "S"
              edPrivacy.Text = "Concessa"
          End Select
          ' Checked only when the stored value is exactly "S"; IIf returns an Object that is
          ' converted to Boolean on assignment.
          ckContattato.Checked = IIf(NTSCStr(.Item("le_contattato")) = "S", True, False)
          ckNonint.Checked = IIf(NTSCStr(.Item("le_nonint")) = "S", True, False)
        End With
      End If
      ' Called after the fields are filled, so it sees the loaded values.
      Call GctlSetRoules()

      ' The cursor is reset on both the normal and the error path.
      Me.Cursor = Cursors.Default

    Catch Excep As Exception
      Me.Cursor = Cursors.Default
      strEx = CLN__STD.GestError(Excep, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Releases dcDett and dsDett; the empty Catch keeps closing from failing, e.g. when either
  ''' object is Nothing.
  ''' </summary>
  Public Overridable Sub FRMCSDALE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      dcDett.Dispose()
      dsDett.Dispose()
    Catch
    End Try
  End Sub

  ''' <summary>
  ''' Opens the extension form only when both extension tables have rows.
  ''' </summary>
  Public Overridable Sub cmdEstensioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEstensioni.Click
    Dim dsAnaext As DataSet = Nothing
    Dim dsTabaext As DataSet = Nothing
    Dim cleCldp As New CLE__CLDP
    Dim strEx As String
    Try
      Call oCleStaa.GetTabaext(dsTabaext)
      ' Returns silently when no extension table is defined; Exit Sub inside Try skips the Catch.
      If dsTabaext.Tables("TABAEXT").Rows.Count = 0 Then
        Exit Sub
      End If
      Call oCleStaa.GetAnaext2(dsAnaext)
      ' No extension rows for this lead also ends the click without a message.
      If dsAnaext.Tables("ANAEXT").Rows.Count = 0 Then
        ' Non faccio apparire messaggio
        Exit Sub
      End If
      ' cleCldp carries the parameters to the child program: company, add-new flag, caller name,
      ' strPar1 "L", and the ANAEXT table through ctlPar1.
      cleCldp.Ditta = DittaCorrente
      cleCldp.bAddNew = True
      cleCldp.strNomProg = "BNCSSTAA"
      cleCldp.strPar1 = "L"
      cleCldp.dPar1 = 0
      cleCldp.ctlPar1 = dsAnaext.Tables("ANAEXT")
      ' The child form FRM__ANEX is started with entity BN__ANEX and receives the data only
      ' through cleCldp.
      Call oMenu.RunChild("SytaVan", "FRM__ANEX", "", DittaCorrente, "", "BN__ANEX", cleCldp, "", True, True)
    Catch Excep As Exception
      Me.Cursor = Cursors.Default
      strEx = CLN__STD.GestError(Excep, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' The inner Try reports errors, while the outer Finally disposes the dialog even when Init or
  ''' ShowDialog throws.
  ''' </summary>
  Public Overridable Sub cmdNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNote.Click
    Dim frmNote As FRMDBMSGB = Nothing
    Dim strEx As String
    Try
      Try
        frmNote = NTSNewFormModal("FRMDBMSGB")
        Call frmNote.Init(oMenu, Nothing, DittaCorrente, Nothing)
        ' The note is copied into the dialog; nothing reads edMess after ShowDialog, so edits
        ' there are not written back.
        frmNote.edMess.Text = edNote2.Text
        frmNote.Text = "Note2"
        frmNote.ShowDialog()
      Catch Excep As Exception
        Me.Cursor = Cursors.Default
        strEx = CLN__STD.GestError(Excep, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
    Finally
      ' frmNote is still Nothing when NTSNewFormModal failed, so the check avoids calling Dispose
      ' on Nothing.
      If Not frmNote Is Nothing Then
        frmNote.Dispose()
      End If
      frmNote = Nothing
    End Try
  End Sub
End Class
