' Shows the movements of a single gift card and lets the user print them, block the card or refund
' it. A barcode comes either from the call parameters when the form loads or from edBarcode when
' Enter is pressed. GetMovimenti asks the entity oCleMovg to validate the card and fill dttMov,
' binds the table to the read-only grid and computes the value, used and residual totals. Init
' must run before Load, because it sets oMenu, oApp and oCallParams and creates oCleMovg, which
' every later step uses. Stampa, blocking and refund all read the card's identity from the first
' row of dttMov.
Imports System.IO.Directory
Imports System.IO.File
Imports System.Windows.Forms

Public Class FRMREMOVG
  Inherits FRM__CHIL

#Region "Dichiarazioni"
  ''' <summary>
  ''' These fixed values are returned by the read-only properties below, and nothing in this class
  ''' changes them; ModuliSup_P evaluates to 3 * 4096 = 12288.
  ''' </summary>
  Private Moduli_P As Integer = 0
  Private ModuliExt_P As Integer = &H0
  Private ModuliSup_P As Integer = 3 * &H1000
  Private ModuliSupExt_P As Integer = &H0
  Private ModuliPtn_P As Integer = &H0
  Private ModuliPtnExt_P As Integer = &H0
  ''' <summary>
  ''' Entity created in Init through NTSIstanziaDll; GetMovimenti uses it to validate and load
  ''' movements, and the block and refund handlers use it to close the card.
  ''' </summary>
  Public oCleMovg As CLEREMOVG
  ''' <summary>
  ''' May be Nothing; when set, its strPar1 is used as the barcode to load when the form opens.
  ''' </summary>
  Public oCallParams As CLE__CLDP

  ''' <summary>
  ''' Filled by ValidaGiftCard; row 0 supplies the card type, description, dates, barcode and
  ''' mg_codtes used for the labels and for printing.
  ''' </summary>
  Public dttMov As DataTable
  ''' <summary>
  ''' Sits between dttMov and grMovg so the grid follows whatever table the last lookup loaded.
  ''' </summary>
  Public dcMov As New BindingSource
#End Region

#Region "Proprietà"
  ReadOnly Property Moduli() As Integer
    Get
      Return Moduli_P
    End Get
  End Property

  ReadOnly Property ModuliExt() As Integer
    Get
      Return ModuliExt_P
    End Get
  End Property

  ReadOnly Property ModuliSup() As Integer
    Get
      Return ModuliSup_P
    End Get
  End Property

  ReadOnly Property ModuliSupExt() As Integer
    Get
      Return ModuliSupExt_P
    End Get
  End Property

  ReadOnly Property ModuliPtn() As Integer
    Get
      Return ModuliPtn_P
    End Get
  End Property

  ReadOnly Property ModuliPtnExt() As Integer
    Get
      Return ModuliPtnExt_P
    End Get
  End Property
#End Region


#Region "Inizializzazione"
  ''' <summary>
  ''' Returns False if the entity cannot be created or its own Init fails; an empty Ditta falls back
  ''' to the application's current company.
  ''' </summary>
  Public Function Init(ByRef Menu As CLE__MENU, _
                       ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", _
                       Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param

    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If

    Me.GctlTipoDoc = ""
    Me.InitializeComponent()

    ' Set after InitializeComponent so the designer size becomes the smallest size the user can
    ' shrink the form to.
    Me.MinimumSize = Me.Size

    Dim strErr As String = ""
    Dim oEnt As Object = Nothing

    ' On failure the error text is shown between pipe markers and the form is not usable, so Init
    ' stops here.
    If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                                 "BNREMOVG", "BEREMOVG", _
                                 oEnt, strErr, False, "", "") Then
      oApp.MsgBoxErr(oApp.Tr(Me, 129996921305099335, "ERRORE in fase di creazione Entity:" & vbCrLf & _
                 "|" & strErr & "|"))
      Return False
    Else
      oCleMovg = oEnt
    End If


    ' Remoting settings are read before the entity's Init because bRemoting, server and port are
    ' passed to it; the event handler is attached first so events raised during Init reach the
    ' form.
    bRemoting = Menu.Remoting("BNREMOVG", strRemoteServer, strRemotePort)
    AddHandler oCleMovg.RemoteEvent, AddressOf GestisciEventiEntity

    If Not oCleMovg.Init(oApp, _
                       Me.oScript, _
                       oMenu.oCleComm, _
                       "MOVGIFT", _
                       bRemoting, _
                       strRemoteServer, strRemotePort) Then
      Return False
    Else
      Return True
    End If

  End Function

  ''' <summary>
  ''' Fills the two combo sources as code/description tables: mg_tipork uses the document kinds and
  ''' mg_fltipo the movement kinds. Any exception is logged, and BeginEndInit is closed with True
  ''' whether or not setup succeeded.
  ''' </summary>
  Public Overridable Sub InitControls()
    Dim bolEsito As String
    InitControlsBeginEndInit(Me, False)
    Dim dttCmbVenUti As New DataTable, dttCmbTipo As New DataTable
    Try
      With dttCmbVenUti
        .Columns.Add("cod", GetType(String))
        .Columns.Add("val", GetType(String))
        .Rows.Add(New Object() {"A", "Fattura Immediata"})
        .Rows.Add(New Object() {"C", "Corrispettivo"})
        .Rows.Add(New Object() {"S", "Ricevuta Fiscale"})
        .Rows.Add(New Object() {"F", "Fatt. Ricevuta Fiscale"})
        .AcceptChanges()
      End With

      With dttCmbTipo
        .Columns.Add("cod", GetType(String))
        .Columns.Add("val", GetType(String))

        .Rows.Add(New Object() {"G", "Vendita Gift Card"})
        .Rows.Add(New Object() {"T", "Ricarica Tessera"})
        .Rows.Add(New Object() {"X", "Generazione Buono"})
        .Rows.Add(New Object() {"U", "Consumo"})
        .Rows.Add(New Object() {"R", "Rimborso"})
        .Rows.Add(New Object() {"B", "Blocca"})
        .AcceptChanges()
      End With

      grvMovg.NTSSetParam(oMenu, "Movimenti Gift Card")
      ' Value columns accept amounts from -9999999999999 to 9999999999999 in the application's
      ' amount format.
      mg_valore.NTSSetParamNUM(oMenu, _
                                oApp.Tr(Me, 129996921303693229, "Valore"), _
                                                     oApp.FormatImporti, 20, _
                                                     -9999999999999D, _
                                                     9999999999999D)

      ' Movement dates are limited to the range 1900 to 2099.
      mg_dtmov.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129996921303849463, "Data movimento"), _
                      True, "D", CLN__STD.NTSCDate("01/01/1900"), CLN__STD.NTSCDate("31/12/2099"))

      mg_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129996921304005697, "Documento"), _
                          dttCmbVenUti, _
                          "val", "cod")

      mg_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129996921304161931, "Anno"), _
                          "0", 4, 0, 9999)

      mg_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129996921304318165, "Serie"), _
                          CLN__STD.SerieMaxLen, False)

      mg_numdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129996921304474399, "Numero"), _
                          "0", 9, 0, 999999999)

      mg_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129996921304630633, "Riga"), _
                          "0", 9, 0, 999999999)

      mg_fltipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129996921304786867, "Tipo"), _
                          dttCmbTipo, "val", "cod")

      mg_valoreivato.NTSSetParamNUM(oMenu, _
                                oApp.Tr(Me, 129996921304943101, "Valore ivato"), _
                                                     oApp.FormatImporti, 20, _
                                                     -9999999999999D, _
                                                     9999999999999D)

      edBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 129996979837976433, "Barcode"), 0, True)

      ' The grid is display-only: no insert, update or delete, and it is disabled as a whole.
      grvMovg.NTSAllowDelete = False
      grvMovg.NTSAllowInsert = False
      grvMovg.NTSAllowUpdate = False
      grvMovg.Enabled = False

      ' Script hook that runs after the standard setup, so a script can override any of the
      ' settings above.
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

    InitControlsBeginEndInit(Me, True)
  End Sub
#End Region

  ''' <summary>
  ''' Controls and roles are set up before any lookup, so that GetMovimenti can show the labels and
  ''' buttons it needs.
  ''' </summary>
  Public Overridable Sub FRMREMOVG_Load(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      InitControls()
      GctlSetRoules()

      If Not oCallParams Is Nothing Then
        GetMovimenti(oCallParams.strPar1)
      End If

    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#Region "MyCode"


  ''' <summary>
  ''' nDestin is 1 from cmdStampa and 0 from cmdAVideo. The selection restricts the report to the
  ''' current company and to this card, identified either by barcode or by mg_codtes.
  ''' </summary>
  Public Overridable Sub Stampa(ByVal nDestin As Integer)
    Dim nPnt As Integer
    Dim nErr As Integer = 0
    Dim strSelec As String = ""
    Try
      strSelec = "{movgift.codditt} = '" & DittaCorrente & "'"

      ' With mg_codtes 0 the filter uses the quoted barcode; with mg_codtes 57 it appends " AND
      ' {movgift.mg_codtes} = 57".
      If CLN__STD.NTSCInt(dttMov.Rows(0).Item("mg_codtes")) = 0 Then
        strSelec &= " AND {movgift.mg_barcode} = " & CLN__STD.CStrSQL(dttMov.Rows(0).Item("mg_barcode"))

      Else
        strSelec &= " AND {movgift.mg_codtes} = " & CLN__STD.NTSCInt(dttMov.Rows(0).Item("mg_codtes"))
      End If


      Dim repmgr As Object = oMenu.ReportPEInit(oApp.Ditta, Me, "BSREMOVG", _
                                              "Reports1", " ", _
                                              0, nDestin, "BSREMOVG.RPT", False, _
                                              "MOVIMENTI GIFT CARD", False)

      ' Without a report manager nothing is printed.
      If repmgr Is Nothing Then Exit Sub
      ' Each column of the returned array describes one report: element 0 is its handle and
      ' element 2 its selection formula, which is merged with strSelec.
      For nPnt = LBound(repmgr, 2) To UBound(repmgr, 2)

        nErr = Me.oMenu.PESetFormula(CLN__STD.NTSCInt(CType(repmgr, Array).GetValue(0, nPnt)), _
                                          "OPERAT", "'" & oApp.User.Nome & "'")

        nErr = Me.oMenu.PESetFormula(CLN__STD.NTSCInt(CType(repmgr, Array).GetValue(0, nPnt)), _
                                          "DESAZ", "'" & DittaCorrente & "'")

        ' Prints the residual exactly as GetMovimenti formatted it in lbTotResiduo.
        nErr = Me.oMenu.PESetFormula(CLN__STD.NTSCInt(CType(repmgr, Array).GetValue(0, nPnt)), _
                                          "RESIDUO", "'" & lbTotResiduo.Text & "'")

        nErr = Me.oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(repmgr, Array).GetValue(0, nPnt)), _
                                            Me.CrpeResolveFormula(Me, CStr(CType(repmgr, Array).GetValue(2, nPnt)), strSelec))

        nErr = Me.oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(repmgr, Array).GetValue(0, nPnt)))
      Next

    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


#Region "Ricerca"
  ''' <summary>
  ''' Returns False when ValidaGiftCard rejects the barcode, leaving the display unchanged. On an
  ''' exception the error is logged and the function returns its default value, False.
  ''' </summary>
  Public Overridable Function GetMovimenti(ByVal strBarcode As String) As Boolean

    Dim nInd As Integer
    Dim decGC As Decimal
    Dim decGCU As Decimal

    Try

      If Not oCleMovg.ValidaGiftCard(strBarcode, dttMov) Then
        Return False
      End If

      dcMov.DataSource = dttMov
      Me.grMovg.DataSource = dcMov

      ' Marks the freshly loaded rows as unchanged, so the table starts with no pending edits.
      dttMov.AcceptChanges()

      ' For type G, row 0 carries the card's initial value and every later row is a usage. For
      ' example, row 0 = 50 with rows of -10 and -15 gives a residual of 25 and a used total of
      ' 25.
      If CLN__STD.NTSCStr(dttMov.Rows(0).Item("xx_tipo")) = "G" Then
        lbArticolo.Text = CLN__STD.NTSCStr(dttMov.Rows(0).Item("xx_descr"))

        ' An empty description falls back to the translated word for voucher.
        If lbArticolo.Text = "" Then
          lbArticolo.Text = oApp.Tr(Me, 131001816726351126, "Buono")
        End If


        lbArticolo.Text &= " - " & CLN__STD.NTSCStr(dttMov.Rows(0).Item("mg_barcode"))

        lbValida.Text = oApp.Tr(Me, 129996961849063690, "Valida dal |" & _
                                CLN__STD.NTSCDate(dttMov.Rows(0).Item("mg_dtinizio")).ToShortDateString & _
                                "| al |" & CLN__STD.NTSCDate(dttMov.Rows(0).Item("mg_dtscad")).ToShortDateString & "|")

        lbValore.Text = oApp.Tr(Me, 130274393585274309, "Valore")

        lbTotValore.Text = CLN__STD.NTSCDec(dttMov.Rows(0).Item("mg_valoreivato")).ToString("#,##0.00")

        ' Starts at 1 so the initial value in row 0 is not counted as usage.
        For nInd = 1 To dttMov.Rows.Count - 1
          decGCU += CLN__STD.NTSCDec(dttMov.Rows(nInd).Item("mg_valoreivato"))
        Next

        lbTotResiduo.Text = (CLN__STD.NTSCDec(dttMov.Rows(0).Item("mg_valoreivato")) + decGCU).ToString("#,##0.00")
        lbTotUtilizzato.Text = System.Math.Abs(decGCU).ToString("#,##0.00")
        ' Blocking is offered only for type G cards.
        GctlSetVisEnab(cmdBlocco, True)
      Else
        ' For other types, positive amounts add up as recharges and the rest as usage. For
        ' example, +30, +20 and -12 show a recharged total of 50, used 12 and residual 38.
        lbArticolo.Text = CLN__STD.NTSCStr(dttMov.Rows(0).Item("xx_descr"))
        lbValida.Text = ""

        For nInd = 0 To dttMov.Rows.Count - 1
          If CLN__STD.NTSCDec(dttMov.Rows(nInd).Item("mg_valoreivato")) > 0 Then
            decGC += CLN__STD.NTSCDec(dttMov.Rows(nInd).Item("mg_valoreivato"))
          Else
            decGCU += CLN__STD.NTSCDec(dttMov.Rows(nInd).Item("mg_valoreivato"))
          End If
        Next

        lbValore.Text = oApp.Tr(Me, 130274395034381691, "Ricaricato")
        lbTotValore.Text = decGC.ToString("#,##0.00")
        lbTotResiduo.Text = (decGC + decGCU).ToString("#,##0.00")
        lbTotUtilizzato.Text = System.Math.Abs(decGCU).ToString("#,##0.00")
        ' Hidden directly rather than through GctlSetVisEnab, so the block button stays off for
        ' these cards.
        cmdBlocco.Visible = False
      End If

      GctlSetVisEnab(lbValore, True)
      GctlSetVisEnab(lbConsumo, True)
      GctlSetVisEnab(lbResiduo, True)

      GctlSetVisEnab(lbTotResiduo, True)
      GctlSetVisEnab(lbTotUtilizzato, True)
      GctlSetVisEnab(lbTotValore, True)

      GctlSetVisEnab(lbArticolo, True)
      GctlSetVisEnab(lbValida, True)

      GctlSetVisEnab(cmdAVideo, True)
      GctlSetVisEnab(cmdStampa, True)

      ' Cleared so the next barcode can be scanned straight away.
      edBarcode.Text = ""

      Return True

    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    End Try

  End Function

#End Region

#Region "Navigazione"


#End Region

#Region "Gestione Eventi"

  ''' <summary>
  ''' Only Enter with non-blank text triggers a lookup; the text is passed untrimmed.
  ''' </summary>
  Public Overridable Sub edBarcode_KeyDown(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.KeyEventArgs) Handles edBarcode.KeyDown
    Try
      If e.KeyCode = Keys.Enter Then
        If Not edBarcode.Text.Trim = "" Then
          GetMovimenti(edBarcode.Text)
        End If
      End If
    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) Handles cmdEsci.Click
    Try
      Me.Close()
    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdStampa_Click(ByVal sender As Object, _
                        ByVal e As System.EventArgs) Handles cmdStampa.Click
    Try
      ' Destination 1 is passed here; the preview button passes 0.
      Stampa(1)
    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAVideo_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles cmdAVideo.Click
    Try
      Stampa(0)
    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub


  ''' <summary>
  ''' A modal dialog shows the irreversible-block warning and collects a reason. The block runs only
  ''' if the dialog's Init succeeds and the user confirms with bOk; the dialog is disposed in every
  ''' case.
  ''' </summary>
  Public Overridable Sub cmdBlocco_Click(sender As System.Object, e As System.EventArgs) Handles cmdBlocco.Click
    Dim frmRech As FRMRECHIM = Nothing
    Dim oCleParAz As New CLE__CLDP
    Dim strCodAzie As String = ""

    Try

      frmRech = CType(NTSNewFormModal("FRMRECHIM"), FRMRECHIM)

      oCleParAz.strPar1 = oApp.Tr(Me, 130005691653148052, _
                                  "Si sta per procedere con il BLOCCO della Gift Card. L'operazione NON è annullabile." & vbCrLf & _
                                  "Confermare il BLOCCO?" & vbCrLf & "Motivo del BLOCCO:")

      If Not frmRech.Init(oMenu, oCleParAz, DittaCorrente, Nothing) Then
        Exit Sub
      End If

      frmRech.ShowDialog()

      If frmRech.bOk Then
        ' Reloads dttMov for the barcode now shown, so ChiudiGiftCard receives freshly loaded
        ' rows.
        GetMovimenti(CLN__STD.NTSCStr(dttMov.Rows(0).Item("mg_barcode")))
        ' "B" selects blocking; the reason typed in the dialog and the loaded movements are passed
        ' to the entity.
        oCleMovg.ChiudiGiftCard("B", CType(frmRech.edMotivazione, DevExpress.XtraEditors.TextEdit).Text, dttMov)
        ' Reloads again so the totals and grid reflect the movement the closure produced.
        GetMovimenti(CLN__STD.NTSCStr(dttMov.Rows(0).Item("mg_barcode")))
      End If


    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      ' Disposed here, because the dialog was created even when Init fails or the user cancels.
      If Not frmRech Is Nothing Then frmRech.Dispose()
    End Try

  End Sub

  ''' <summary>
  ''' Same flow as cmdBlocco_Click, but with the refund warning and code "R" passed to
  ''' ChiudiGiftCard.
  ''' </summary>
  Public Overridable Sub cmdRimborso_Click(sender As System.Object, e As System.EventArgs) Handles cmdRimborso.Click
    Dim frmRech As FRMRECHIM = Nothing
    Dim oCleParAz As New CLE__CLDP
    Dim strCodAzie As String = ""

    Try

      frmRech = CType(NTSNewFormModal("FRMRECHIM"), FRMRECHIM)

      oCleParAz.strPar1 = oApp.Tr(Me, 130005702917340778, _
                                  "Si sta per procedere con il RIMBORSO della Gift Card. L'operazione NON è annullabile." & vbCrLf & _
                                  "Confermare il RIMBORSO?" & vbCrLf & "Motivo del RIMBORSO:")

      If Not frmRech.Init(oMenu, oCleParAz, DittaCorrente, Nothing) Then
        Exit Sub
      End If

      frmRech.ShowDialog()

      If frmRech.bOk Then
        ' Refreshes dttMov for the current barcode before the refund so the entity works on the
        ' latest rows.
        GetMovimenti(CLN__STD.NTSCStr(dttMov.Rows(0).Item("mg_barcode")))
        oCleMovg.ChiudiGiftCard("R", CType(frmRech.edMotivazione, DevExpress.XtraEditors.TextEdit).Text, dttMov)
        ' Shows the state after the refund, including the new movement.
        GetMovimenti(CLN__STD.NTSCStr(dttMov.Rows(0).Item("mg_barcode")))
      End If


    Catch ex As Exception
      Dim bolEsito As String
      bolEsito = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      If Not frmRech Is Nothing Then frmRech.Dispose()
    End Try

  End Sub


#End Region

#End Region

End Class
