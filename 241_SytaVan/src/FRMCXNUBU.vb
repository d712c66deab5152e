' Collects the accounting year and the entity code for a new budget, adapting the inputs and
' lookup tables to the budget type read from the budget row. The caller calls Init and InitEntity,
' then shows the form. Load takes the budget row from oPar.ctlPar1 and runs InitControls, which
' uses pbt_tipork to choose which code editors are visible and what they look up. Each editor's
' Validated handler checks the typed code through oMenu.ValCodiceDb and resets it when the check
' fails. Confirm runs the per-type checks again, copies the values into strString, lEsercizio and
' lNum, sets bOk and closes; Cancel closes and leaves bOk False.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.DXErrorProvider

Partial Public Class FRMCXNUBU
  Inherits FRM__CHIL

  ''' <summary>
  ''' Budget entity set by InitEntity; edDitta_Validated reads its dtrSchema to get the company
  ''' group, so InitEntity must run before a company can be validated.
  ''' </summary>
  Public oCleBudg As CLECXBUDG
  ''' <summary>
  ''' Replaced by the Param argument in Init; Load reads ctlPar1 as the budget row and strPar1 as an
  ''' optional company code.
  ''' </summary>
  Public oPar As New CLE__CLDP

  ''' <summary>
  ''' Budget row copied from oPar.ctlPar1 in Load. Every handler branches on its pbt_tipork field,
  ''' so it must be set before InitControls or any validation runs.
  ''' </summary>
  Public dtrBudget As DataRow
  ''' <summary>
  ''' Results read by the caller after the dialog closes. They are meaningful only when bOk is True,
  ''' because Confirm fills them only after all of its checks pass.
  ''' </summary>
  Public strString As String
  Public lEsercizio As Integer
  Public lNum As Integer
  Public bOk As Boolean

  ''' <summary>
  ''' Stores the menu, the application and the parameters, and picks the working company: Ditta when
  ''' it is non-empty, otherwise oApp.Ditta. Returns True on success. On an exception it reports the
  ''' error and returns the default False.
  ''' </summary>
  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    Try

      oMenu = Menu
      oApp = oMenu.App
      oPar = Param

      ' DittaCorrente is the company passed to every ValCodiceDb lookup and zoom on this form.
      If Ditta <> "" Then
        DittaCorrente = Ditta
      Else
        DittaCorrente = oApp.Ditta
      End If

      ' The controls are created only here, so Init must run before the form loads and before
      ' InitControls touches any editor.
      Me.InitializeComponent()

      ' Fixes the designer size as the minimum so the layout cannot be shrunk below it.
      Me.MinimumSize = Me.Size

      Return True

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' Routes RemoteEvent from the entity to GestisciEventiEntity. Each call adds one more handler,
  ''' so calling it twice delivers every event twice.
  ''' </summary>
  Public Overloads Overridable Sub InitEntity(ByRef CleBudg As CLECXBUDG)
    oCleBudg = CleBudg
    AddHandler Me.oCleBudg.RemoteEvent, New SytaVan.NTSEventHandler(AddressOf GestisciEventiEntity)
  End Sub

  ''' <summary>
  ''' Binds each editor to its lookup table for the budget type in pbt_tipork. pnTopNum holds the
  ''' numeric code editor and pnTopStr the string one. The editor a type does not use still gets a
  ''' "Non usato" setup with default 0, so Confirm can read it as 0 or empty.
  ''' </summary>
  Public Overloads Overridable Sub InitControls()

    Me.InitControlsBeginEndInit(Me, False)
    Try

      ' The accounting year editor is bound to the same table for every budget type.
      edEsercizio.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284027401245993, "Esercizio"), LC__Tabe.TBESCOM)

      Dim strTipo As String = NTSCStr(dtrBudget("pbt_tipork"))

      ' For example, type "E" hides the string panel, labels the numeric editor "Centro di costo"
      ' and binds it to cost centres, while type "L" hides the numeric panel and uses the string
      ' editor for product lines.
      Select Case strTipo

        'Centro di costo
        Case "E"
          pnTopStr.Visible = False
          lbCodNum.Text = oApp.Tr(Me, 129284025533582425, "Centro di costo")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025544837177, "Centri di costo"), LC__Tabe.TBCENTR)
          edCodStr.NTSSetParam(oMenu, oApp.Tr(Me, 129284025567971945, "Non usato"), 0)

          'Commessa
        Case "C"
          pnTopStr.Visible = False
          lbCodNum.Text = oApp.Tr(Me, 129283491875488152, "Commessa")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025575631429, "Commessa"), LC__Tabe.TBCOMMES)
          edCodStr.NTSSetParam(oMenu, oApp.Tr(Me, 129284025583447229, "Non usato"), 0)

          'Divisione
        Case "D"
          pnTopStr.Visible = False
          lbCodNum.Text = oApp.Tr(Me, 129283491863925282, "Divisione")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025590168817, "Divisione"), LC__Tabe.TBDIVIS)
          edCodStr.NTSSetParam(oMenu, oApp.Tr(Me, 129284025599235145, "Non usato"), 0)

          'Cliente
        Case "K"
          pnTopStr.Visible = False
          lbCodNum.Text = oApp.Tr(Me, 129283491854706237, "Cliente")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025607988841, "Cliente"), LC__Tabe.TBCLIENT)
          edCodStr.NTSSetParam(oMenu, oApp.Tr(Me, 129284025617367801, "Non usato"), 0)

          'Linea\Prodotto
        Case "L"
          ' String-only types pass "0" as the default of the unused numeric editor, so lNum
          ' becomes 0 for them.
          pnTopNum.Visible = False
          lbCodStr.Text = oApp.Tr(Me, 129283491839393247, "Linea\Prodotto")
          edCodNum.NTSSetParam(oMenu, oApp.Tr(Me, 129284025634875193, "Non usato"), "0")
          edCodStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025644410469, "Linea\Prodotto"), LC__Tabe.TBFAMPRD, True)

          'Stabilimento\Filiale
        Case "S"
          pnTopStr.Visible = False
          lbCodNum.Text = oApp.Tr(Me, 129285195272986141, "Stab.\Filiale\Negozio")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129285195265485901, "Stab.\Filiale\Negozio"), LC__Tabe.TBNEGOZI)
          edCodStr.NTSSetParam(oMenu, oApp.Tr(Me, 129285195940976266, "Non usato"), 0)

          'Valore di aggregazione Budget
        Case "Z"
          pnTopNum.Visible = False
          lbCodStr.Text = oApp.Tr(Me, 129283491815954997, "Valore di agg. budget")
          edCodNum.NTSSetParam(oMenu, oApp.Tr(Me, 129284025680206833, "Non usato"), "0")
          edCodStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129283493053338342, "Valore di aggregazione budget"), LC__Tabe.TBDICVB, True)

        ' Type "A" is the only type that keeps both panels visible: the string editor takes the
        ' article and the numeric editor takes the phase.
        Case "A"
          ' Articolo-Fase
          lbCodStr.Text = oApp.Tr(Me, 129283491788454117, "Articolo")
          lbCodNum.Text = oApp.Tr(Me, 129283491801892047, "Fase")
          edCodNum.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025695056853, "Fase"), LC__Tabe.TBARTFAS)
          ' Links the phase editor to the article editor, so the phase lookup can depend on the
          ' article typed there.
          edCodNum.ArtiPerFase = edCodStr
          edCodStr.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129284025706780553, "Articolo"), LC__Tabe.TBARTICO, True)

        ' Any other type, such as "X" or "Y", which Confirm accepts with only a year, hides both
        ' code panels.
        Case Else
          pnTopNum.Visible = False
          pnTopStr.Visible = False
      End Select

      ' The script hook runs after the built-in setup and inside the Try, so an error in it is
      ' reported like any other.
      Me.NTSScriptExec("InitControls", Me, Nothing)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    ' Outside the Try, so the end-init call still runs when configuration throws.
    Me.InitControlsBeginEndInit(Me, True)
  End Sub 'InitControls

  ''' <summary>
  ''' Budget row and company come from the parameters. The company panel is shown only when strPar1
  ''' is not blank after trimming. InitControls must follow the assignment of dtrBudget because it
  ''' reads pbt_tipork.
  ''' </summary>
  Public Overridable Sub FRMXXNUBU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim dtTable As New DataTable

    Try

      dtrBudget = oPar.ctlPar1
      If oPar.strPar1.Trim <> "" Then
        pnDitta.Visible = True
        edDitta.Text = oPar.strPar1
      End If

      Me.InitControls()

      Me.GctlSetRoules()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' F5 opens a lookup for the focused editor. Any other key returns at once and is left unhandled
  ''' for normal processing.
  ''' </summary>
  Public Overridable Sub FRMCXNUBU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

    Dim clePatb As New CLE__PATB

    Try
      ' Combo F5
      If e.KeyCode <> Keys.F5 Then Exit Sub

      ' A phase zoom needs an article to list phases for. Without one, F5 is consumed and a
      ' message is shown instead.
      If Me.edCodNum.Focused And NTSCStr(dtrBudget("pbt_tipork")) = "A" Then
        If Me.edCodStr.Text.Trim = "" Then
          e.Handled = True
          oApp.MsgBoxInfo(oApp.Tr(Me, 128576466350788023, "Indicare l'articolo prima di inserire la fase."))
          Exit Sub
        End If

        ' The article code goes into clePatb.strTipo so the zoom lists only that article's phases.
        ' The result comes back through strIn and is written to the editor only when it differs
        ' from the current text.
        SetFastZoom(Me.edCodNum.Text, clePatb)
        clePatb.strTipo = Me.edCodStr.Text
        strIn = Me.edCodNum.Text
        ZoomStrIn("ZOOMARTFASI", DittaCorrente, clePatb)
        If strIn <> Me.edCodNum.Text Then
          Me.edCodNum.Text = strIn
        End If
      ElseIf Me.edCodStr.Focused And NTSCStr(dtrBudget("pbt_tipork")) = "Z" Then
        SetFastZoom(Me.edCodStr.Text, clePatb)
        clePatb.strCodice = NTSCStr(dtrBudget("pbt_coddica"))
        strIn = Me.edCodStr.Text
        ZoomStrIn("ZOOMTABDICV", DittaCorrente, clePatb)
        If strIn <> Me.edCodStr.Text Then
          Me.edCodStr.Text = strIn
        End If

      Else
        ' Every other editor and type falls back to the standard zoom for the focused control.
        NTSCallStandardZoom()
      End If

      ' Set after any of the three zoom paths so F5 is not processed again.
      e.Handled = True

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Checks the numeric code against the table for its budget type and writes the description into
  ''' lbDesNum. On failure it shows a message and resets the code to "0", the value Confirm treats
  ''' as missing.
  ''' </summary>
  Public Overloads Overridable Sub edCodNum_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodNum.Validated

    Dim dtr As New DataTable
    Dim strTipoRK As String

    Try
      strTipoRK = NTSCStr(dtrBudget("pbt_tipork"))

      If strTipoRK = "E" Then ' Centro
        If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "TABCENA", "N", Me.lbDesNum.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168929955280, "Centro inesistente"))
          Me.edCodNum.Text = "0"
        End If
      ElseIf strTipoRK = "C" Then ' Commessa
        If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "COMMESS", "N", Me.lbDesNum.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168914954224, "Commessa inesistente"))
          Me.edCodNum.Text = "0"
        End If
      ElseIf strTipoRK = "D" Then ' Divisione
        If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "TABDIVI", "N", Me.lbDesNum.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168904172215, "Divisione inesistente"))
          Me.edCodNum.Text = "0"
        End If
      ElseIf strTipoRK = "S" Then
        If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "TABSTAB", "N", Me.lbDesNum.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168892140118, "Stabilimenti/Filiali/Negozi inesistente"))
          Me.edCodNum.Text = "0"
        End If
      ElseIf strTipoRK = "K" Then ' Cliente
        If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "ANAGRA", "N", Me.lbDesNum.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168879951760, "Cliente inesistente"))
          Me.edCodNum.Text = "0"
        End If

      ElseIf strTipoRK = "A" Then ' Articolo - Fase
        If Me.edCodStr.Text.Trim = "" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285152965367723, "Indicare l'articolo prima della fase."))
          Exit Sub
        End If
        If Not oMenu.ValCodiceDb(Me.edCodStr.Text.Trim, DittaCorrente, "ARTICO", "S", , dtr) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129313520619013672, "Articolo inesistente"))
          Me.edCodStr.Text = ""
          Exit Sub
        End If
        ' Uses the article row loaded into dtr by the check above. When ar_gesfasi is "N" only
        ' phase 0 is allowed. For example, phase 3 shows the message and becomes 0, while phase 0
        ' passes silently without a table lookup.
        If NTSCStr(dtr.Rows(0)("ar_gesfasi")) = "N" Then
          If NTSCInt(Me.edCodNum.Text) <> 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129313521375644531, "L'articolo non è gestito a 'Fasi', per cui il numero di fase deve essere '0'"))
            Me.edCodNum.Text = "0"
          End If
        Else
          ' For articles that use phases, the phase is looked up with the article code as an extra
          ' key, so the same phase number can be valid for one article and not for another.
          If Not oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "ARTFASI", "S", Me.lbDesNum.Text, , Me.edCodStr.Text) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129285168869951056, "Fase inesistente"))
            Me.edCodNum.Text = "0"
          End If
        End If
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Clears the loaded rows whether validation succeeded, failed or threw.
      dtr.Clear()
    End Try

  End Sub

  ''' <summary>
  ''' Validates the string code for types "L", "A" and "Z" and writes its description into lbDesStr.
  ''' Other types have nothing to check here.
  ''' </summary>
  Public Overloads Overridable Sub edCodStr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodStr.Validated
    Try

      Dim strTipoRK As String = NTSCStr(dtrBudget("pbt_tipork"))

      If strTipoRK = "L" Then ' Linea
        If Not oMenu.ValCodiceDb(Me.edCodStr.Text, DittaCorrente, "TABCFAM", "S", Me.lbDesStr.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168856825132, "Linea\Prodotto inesistente"))
          Me.edCodStr.Text = ""
        End If
      ElseIf strTipoRK = "A" Then ' Articolo
        If Not oMenu.ValCodiceDb(Me.edCodStr.Text, DittaCorrente, "ARTICO", "S", Me.lbDesStr.Text) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168847605733, "Articolo inesistente"))
          Me.edCodStr.Text = ""
        Else
          ' Each accepted article resets the phase to "0", so a phase picked for an earlier
          ' article is not carried over.
          Me.edCodNum.Text = "0"
        End If
      ElseIf strTipoRK = "Z" Then ' Valore Di Aggregazione
        ' The schema's pbt_coddica is passed as an extra key, so an aggregation value is valid
        ' only within that aggregation code.
        If Not oMenu.ValCodiceDb(Me.edCodStr.Text, DittaCorrente, "TABDICV", "S", Me.lbDesStr.Text, , NTSCStr(dtrBudget("pbt_coddica"))) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129285168830417023, "Valore di aggregazione budget inesistente"))
          Me.edCodStr.Text = ""
        End If
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' The company must exist and must belong to the company group of the budget schema. On a
  ''' mismatch both the code and its description are cleared.
  ''' </summary>
  Public Overloads Overridable Sub edDitta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDitta.Validated
    Dim dtr As New DataTable
    Try

      If Not oMenu.ValCodiceDb(Me.edDitta.Text, DittaCorrente, "TABANAZ", "S", Me.lbDesDitta.Text, dtr) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129292042667500000, "Ditta inesistente"))
        Me.edDitta.Text = ""
      Else
        ' Compares the company's group, from the row loaded into dtr, with pbt_codgrua of the
        ' entity's schema row.
        If NTSCInt(dtr.Rows(0)("tb_azcodgrua")) <> NTSCInt(oCleBudg.dtrSchema("pbt_codgrua")) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129292060250625000, "La ditta deve appartenere al gruppo aziende selezionato"))
          Me.edDitta.Text = ""
          Me.lbDesDitta.Text = ""
        End If
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Checks that the chosen accounting year exists and that it maps to the group year recorded in
  ''' the budget row.
  ''' </summary>
  Public Overloads Overridable Sub edEsercizio_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEsercizio.Validated
    Dim dtr As New DataTable
    Try

      ' 0 means no year has been chosen. It is accepted with an empty description, and Confirm
      ' later rejects it.
      If NTSCInt(Me.edEsercizio.Text) = 0 Then
        Me.lbDesEsercizio.Text = ""
        Exit Sub
      End If

      If Not oMenu.ValCodiceDb(Me.edEsercizio.Text, DittaCorrente, "TABESCO", "N", Me.lbDesEsercizio.Text, dtr) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 129284132193675087, "Esercizio di competenza inesistente"))
        Me.edEsercizio.Text = "0"
        Exit Sub
      End If

      ' For example, with pbt_escompg 5 in the budget, a year whose tb_codescg is 4 is rejected
      ' and reset to "0".
      If dtr.Rows.Count <> 0 Then
        If NTSCInt(dtr.Rows(0)("tb_codescg")) <> NTSCInt(dtrBudget("pbt_escompg")) Then
          oApp.MsgBoxErr(oApp.Tr(Me, 129284263662169049, "L'esercizio di competenza selezionato non ha associato lo stesso esercizio di gruppo presente nello schema budget." & vbCrLf & "Verificare se in Anagrafica Ditta -> Dati Esercizio Contabili -> Codice Esercizio di Gruppo è impostato correttamente"))
          Me.edEsercizio.Text = "0"
        End If
      End If
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub



  ''' <summary>
  ''' Closes without touching bOk, so the caller sees it as False.
  ''' </summary>
  Public Overloads Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click

    Me.Close()

  End Sub

  ''' <summary>
  ''' Final gate. ValidaLastControl first applies the focused editor's Validated logic, so a code
  ''' still being typed is checked or reset before the required-field tests. An editor text of "0"
  ''' or a blank string counts as missing.
  ''' </summary>
  Public Overloads Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click

    Dim dtTable As New DataTable
    Dim strTipo As String
    Try

      ValidaLastControl()

      strTipo = NTSCStr(dtrBudget("pbt_tipork"))

      Select Case strTipo

        'Centro di costo
        Case "E"

          If Me.edEsercizio.Text = "0" Or Me.edCodNum.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263893621210, "Per poter proseguire è necessario specificare l'Esericizio e il Centro"))
            Exit Sub
          Else
            ' The entity row is read again here to compare its type code with pbt_codtcdc in the
            ' budget.
            oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "TABCENA", "N", , dtTable)

            ' For example, a budget with pbt_codtcdc 2 and a centre whose tb_codtcdc is 3 shows a
            ' message naming |2| and |3|, and the form stays open.
            If CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) <> CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057508832130, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) & "|."))
              Exit Sub
            End If

          End If

          'Commessa
        Case "C"

          If Me.edEsercizio.Text = "0" Or Me.edCodNum.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263881118730, "Per poter proseguire è necessario specificare l'Esericizio e la Commessa"))
            Exit Sub
          Else
            oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "COMMESS", "N", , dtTable)

            ' Commesse keep their type code in co_codtcdc instead of tb_codtcdc.
            If NTSCInt(dtTable.Rows(0)("co_codtcdc")) <> NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057489931204, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("co_codtcdc")) & "|."))
              Exit Sub
            End If

          End If

          'Divisione
        Case "D"

          If Me.edEsercizio.Text = "0" Or Me.edCodNum.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263872210713, "Per poter proseguire è necessario specificare l'Esericizio e la Divisione"))
            Exit Sub
          Else
            oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "TABDIVI", "N", , dtTable)

            If CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) <> CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057464469626, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) & "|."))
              Exit Sub
            End If

          End If

          'Cliente
        Case "K"
          If Me.edEsercizio.Text = "0" Or Me.edCodNum.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263859239390, "Per poter proseguire è necessario specificare l'Esericizio e il Cliente"))
            Exit Sub
          Else
            oMenu.ValCodiceDb(Me.edCodNum.Text, DittaCorrente, "ANAGRA", "N", , dtTable)
            ' Clients keep their type code in an_codtcdc.
            If CLN__STD.NTSCInt(dtTable.Rows(0)("an_codtcdc")) <> CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057448536614, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("an_codtcdc")) & "|."))
              Exit Sub
            End If

          End If

          'Linea\Prodotto
        Case "L"

          If Me.edEsercizio.Text = "0" Or Me.edCodStr.Text.Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263843455009, "Per poter proseguire è necessario specificare l'Esericizio e la Linea\Prodotto"))
            Exit Sub
          Else
            oMenu.ValCodiceDb(Me.edCodStr.Text, DittaCorrente, "TABCFAM", "S", , dtTable)

            If CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) <> CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057424637096, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("tb_codtcdc")) & "|."))
              Exit Sub
            End If
          End If

          'Stabilimento\Filiale
        Case "S"
          ' Only the required fields are checked for this type. The message appends the code
          ' editor's current label to name the missing field.
          If Me.edEsercizio.Text = "0" Or Me.edCodNum.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263833296744, "Per poter proseguire è necessario specificare l'Esericizio") & vbCrLf & lbCodNum.Text)
            Exit Sub
          End If

          'Valore di Aggregazione
        Case "Y"
          If Me.edEsercizio.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263833296744, "Per poter proseguire è necessario specificare l'Esericizio"))
            Exit Sub
          End If

          'Valore di Aggregazione Budget
        Case "Z"

          ' Only presence is checked here. The value itself was already checked against
          ' pbt_coddica in edCodStr_Validated.
          If Me.edEsercizio.Text = "0" Or Me.edCodStr.Text.Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263823919884, "Per poter proseguire è necessario specificare l'Esericizio e il codice Aggregazione Budget"))
            Exit Sub
          End If

        Case "A"
          ' Articolo-Fase
          If Me.edEsercizio.Text = "0" Or Me.edCodStr.Text.Trim = "" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263807354098, "Per poter proseguire è necessario specificare l'Esericizio e l'Articolo"))
            Exit Sub
          Else
            oMenu.ValCodiceDb(Me.edCodStr.Text, DittaCorrente, "ARTICO", "S", , dtTable)

            ' Articles keep their type code in ar_codtcdc. The phase is not checked again here.
            If CLN__STD.NTSCInt(dtTable.Rows(0)("ar_codtcdc")) <> CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) Then
              oApp.MsgBoxErr(oApp.Tr(Me, 129888057401674814, "Impossibile creare il budget." & vbNewLine & _
                             "Si è scelto di creare un budget per la tipologia di entità |" & CLN__STD.NTSCInt(dtrBudget("pbt_codtcdc")) & "|, ma è indicata la tipologia |" & CLN__STD.NTSCInt(dtTable.Rows(0)("ar_codtcdc")) & "|."))
              Exit Sub
            End If

          End If
        Case "X"
          If Me.edEsercizio.Text = "0" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129284263764845666, "Per poter proseguire è necessario specificare l'Esericizio"))
            Exit Sub
          End If

      End Select

      ' Both editors are copied whatever the type. The unused numeric editor holds "0", so lNum is
      ' 0 for string-only types.
      strString = Me.edCodStr.Text
      lEsercizio = NTSCInt(Me.edEsercizio.Text)
      lNum = NTSCInt(Me.edCodNum.Text)

      ' Set only after every check for the type has passed, just before closing. It is the
      ' caller's signal that the three result fields are valid.
      bOk = True

      Me.Close()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
