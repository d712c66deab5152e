' Order-document form code that opens child windows through oMenu.RunChild, passing a CLE__CLDP
' object whose fields carry inputs in and results back out, and then hands the real work to the
' document entity oCleGsor cast to CLEMGDOCU. The methods share the form's dataset dsGsor (tables
' TESTA, CORPO, SCHETRASP), the binding positions of dcGsor and dcGsorRighe, and the entity's
' dttET, dsShared and promotion, gift and contract data. Each member catches its own exceptions
' and hands them to CLN__STD.GestError. A function that fails therefore returns its type's
' default, 0 or False, because the Catch blocks have no Return.
Imports System.Data.Odbc

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils


Partial Public Class FRMORGSOR
  Inherits FRM__CHIL

#Region "Dichiarazioni"

#End Region

#Region "LeggiPromozioni"
  ''' <summary>
  ''' Asks the promotions child window for a value tied to the article code and document date, and
  ''' returns whatever it leaves in dPar1 as an Integer. After an exception it returns 0.
  ''' </summary>
  Public Overridable Function LeggiPromozioni(ByVal strCodart As String, ByVal strDatdoc As String) As Integer
    Try

      Dim cldp As New CLE__CLDP

      cldp.Ditta = DittaCorrente
      cldp.strNomProg = "BNORGSOR"
      cldp.strPar1 = strCodart
      cldp.strPar2 = strDatdoc
      ' dPar1 is reset to 0 before the call, so a window that is closed without setting it yields
      ' 0.
      cldp.dPar1 = 0
      oMenu.RunChild("SytaVan", "FRMMGPROA", "", DittaCorrente, "", "BNMGPROA", cldp, "", True, True)

      Return NTSCInt(cldp.dPar1)

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function
#End Region

#Region "RigaConArticoloOk"
  ''' <summary>
  ''' Checks the row grid in a fixed order: grid focus, a current data row, a non-empty ec_codart,
  ''' and, only when bSuCodart is True, that the focused column is ec_codart. The first failed check
  ''' shows its message and returns False. With bSuCodart False, any column passes once the row has
  ''' an article code.
  ''' </summary>
  Public Overridable Function RigaConArticoloOk(ByVal bSuCodart As Boolean) As Boolean
    Try

      If Not grRighe.Focused Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776134541124000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
        Return False
      End If
      If grvRighe.NTSGetCurrentDataRow Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776134554228000, "Posizionarsi prima su una riga di griglia contenente il 'codice articolo'"))
        Return False
      End If
      If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128689606437812500, "Posizionarsi prima su una riga di griglia con 'codice articolo' impostato"))
        Return False
      End If
      ' VB gives Not lower precedence than "=", so this reads as "the column is not ec_codart, and
      ' bSuCodart is set".
      If Not grvRighe.FocusedColumn.Name = "ec_codart" And bSuCodart Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128776134799954000, "Posizionarsi prima sulla colonna 'codice articolo'"))
        Return False
      End If

      Return True

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function
#End Region

#Region "tlbDaLista_Click"
  ''' <summary>
  ''' Opens the list-selection window for the warehouse of the first TESTA row and imports the
  ''' chosen list into the document through the entity.
  ''' </summary>
  Public Overridable Sub tlbDaLista_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaLista.ItemClick

    Dim cldp As New CLE__CLDP

    Try

      ' metto in cldp.dPar1 il numero del magazzino
      cldp.dPar1 = NTSCInt(dsGsor.Tables("TESTA").Rows(0)("et_magaz"))
      ' Starting at 0 lets a cancelled selection be told apart from a chosen code, so the import
      ' below is skipped.
      cldp.dPar2 = 0
      ' metto in cldp.dPar2 il codice della lista selezionato
      oMenu.RunChild("SytaVan", "FRMMGSELI", "", DittaCorrente, "", "BNMGDOCU", cldp, "", True, True)

      If cldp.dPar2 <> 0 Then
        ' The selected code comes back in dPar2 and a flag in bPar1, and both are passed on
        ' unchanged to ImportaDaLista.
        CType(oCleGsor, CLEMGDOCU).ImportaDaLista(NTSCInt(cldp.dPar2), cldp.bPar1)
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
#End Region

#Region "NumeroPost"
  ''' <summary>
  ''' ceColl is hidden first, so it stays hidden for a new document and for users whose SocialUser
  ''' is not "I". Only an already saved document with such a user gets ceColl set up with the
  ''' document key.
  ''' </summary>
  Public Overridable Sub NumeroPost()
    Try
      ceColl.Visible = False
      If CType(oCleGsor, CLEMGDOCU).bNew Then Exit Sub

      If oApp.User.SocialUser = "I" Then

        Dim cldp As New CLE__CLDP
        Dim dt As New DataTable

        ' One-row key table with company, the fixed type "O", and the tipork, year, series and
        ' number of the document header.
        dt.Columns.Add("codditt")
        dt.Columns.Add("spd_tipo")
        dt.Columns.Add("spd_tipork")
        dt.Columns.Add("spd_anno")
        dt.Columns.Add("spd_serie")
        dt.Columns.Add("spd_numdoc")

        cldp.bPar1 = True

        ' The header row is taken at the current binding position of dcGsor, not at row 0.
        Dim drCurrOfTesta As DataRow = dsGsor.Tables("TESTA").Rows(dcGsor.Position)
        dt.Rows.Add( _
         DittaCorrente, "O", _
         NTSCStr(drCurrOfTesta("et_tipork")), _
         NTSCStr(drCurrOfTesta("et_anno")), _
         NTSCStr(drCurrOfTesta("et_serie")), _
         NTSCInt(drCurrOfTesta("et_numdoc")))
        drCurrOfTesta = Nothing

        cldp.ctlPar1 = dt
        ceColl.NTSSetParam(oMenu, "", "BNORGSOR", cldp)

      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "ApriSchedaTrasp"

  ''' <summary>
  ''' Apre scheda trasporto
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Public Overridable Function ApriSchedaTrasp(ByVal bInSalva As Boolean) As Boolean
    ' Recomputes package and weight totals, opens the transport sheet child on copies of the
    ' SCHETRASP and TESTA tables, and then replaces the entity's SCHETRASP content with what the
    ' child returns. When called from the save path (bInSalva True), the totals are not
    ' recalculated here. When the entity's bConai is False the loop is skipped, so 0 is passed for
    ' packages and both weights.
    Try

      Dim sngPesoKgCalc As Decimal = 0
      Dim sngColli As Decimal = 0
      Dim sngPesoKg As Decimal = 0
      Dim dtrd As New DataTable
      Dim bNoConai As Boolean = False

      ' ricalcola i totali collo e peso da salvare nella scheda spedizione
      ' utile anche per quando si sceglie di salvare il documento senza modifiche
      ' durante l'inserimento di trasporto
      If Not bInSalva Then
        CType(oCleGsor, CLEMGDOCU).CalcolaTotali()
      End If

      ' filtro le righe degli articoli CONAI
      If CType(oCleGsor, CLEMGDOCU).bConai Then
        For i As Integer = 0 To Me.dsGsor.Tables("CORPO").Rows.Count - 1
          Dim dr As DataRow = Me.dsGsor.Tables("CORPO").Rows(i)
          ' Rows whose code starts with "CONAI", in any case, are left out of the totals and only
          ' set bNoConai. For example, a row ART1 with 2 packages, quantity 10 and ar_pesolor 1.5,
          ' plus a row conai01, gives 2 packages, sngPesoKgCalc 10, sngPesoKg 15 (when strCalcPesi
          ' is "S") and bNoConai True.
          If Not Strings.Left(NTSCStr(dr("ec_codart")), 5).ToUpper = "CONAI" Then
            sngColli += NTSCDec(dr("ec_colli"))
            ' sngPesoKgCalc adds up row quantities, not weights. The gross-weight total is built
            ' separately in sngPesoKg.
            sngPesoKgCalc += NTSCDec(dr("ec_quant"))
            If CType(oCleGsor, CLEMGDOCU).strCalcPesi = "S" Then
              ' If the article is not found, the row still counts toward packages and quantity but
              ' adds nothing to sngPesoKg.
              If oMenu.ValCodiceDb(NTSCStr(dr("ec_codart")), DittaCorrente, "ARTICO", "S", "", dtrd, "", "", "") Then
                sngPesoKg += (NTSCDec(dtrd.Rows(0)("ar_pesolor")) * NTSCDec(dr("ec_quant")))

              End If
            End If
          Else
            bNoConai = True
          End If
          dr = Nothing
        Next
      End If
      ' fine filtro

      Dim cldp As New CLE__CLDP
      cldp.Ditta = DittaCorrente
      cldp.strNomProg = "BSORGSOR"
      cldp.ctlPar1 = dsGsor.Tables("SCHETRASP")
      cldp.ctlPar2 = dsGsor.Tables("TESTA")
      cldp.dPar1 = sngColli 'copia del numero colli
      cldp.dPar2 = sngPesoKgCalc 'copia kg
      cldp.dPar3 = sngPesoKg 'copia kg
      cldp.bPar1 = bNoConai

      oMenu.RunChild("SytaVan", "FRMMGSCTR", "", DittaCorrente, "", "BNMGDOCU", cldp, "", True, True)
      ' After the child closes, the entity's SCHETRASP is always cleared. Only the first returned
      ' row is imported, if any. Both branches set bHasChangesET, so the header counts as changed
      ' even when the sheet was emptied or left as it was.
      If CType(cldp.ctlPar1, DataTable).Rows.Count > 0 Then
        CType(oCleGsor, CLEMGDOCU).dsShared.Tables("SCHETRASP").Clear()
        If CType(cldp.ctlPar1, DataTable).Rows.Count > 0 Then
          CType(oCleGsor, CLEMGDOCU).dsShared.Tables("SCHETRASP").ImportRow(CType(cldp.ctlPar1, DataTable).Rows(0))
        End If
        CType(oCleGsor, CLEMGDOCU).bHasChangesET = True
      Else
        CType(oCleGsor, CLEMGDOCU).dsShared.Tables("SCHETRASP").Clear()
        CType(oCleGsor, CLEMGDOCU).bHasChangesET = True
      End If

      ' True is returned whether the user kept or cleared the sheet. False comes only from an
      ' exception.
      Return True

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

#End Region

#Region "ColoraCampoAbiCab"
  ''' <summary>
  ''' Colours the ABI and CAB fields and their bank-name fields from the values in dttET at the
  ''' current dcGsor position. A zero code leaves them transparent.
  ''' </summary>
  Public Overridable Sub ColoraCampoAbiCab()
    Try
      Dim dtr As New DataTable
      Dim abi As Integer, cab As Integer
      abi = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(dcGsor.Position)("et_abi"))
      cab = NTSCInt(CType(oCleGsor, CLEMGDOCU).dttET.Rows(dcGsor.Position)("et_cab"))

      If abi = 0 Then
        edEt_abi.BackColor = Color.Transparent
        edEt_banc1.BackColor = Color.Transparent
      Else
        oMenu.ValCodiceDb(abi.ToString, DittaCorrente, "ABI", "N", "", dtr, "", "", "")
        ' Salmon marks a code that was not found, or a found row whose check field equals 1. For
        ' example, ABI 1234 with abiabichk 0 stays transparent, while with abiabichk 1 or no row
        ' it turns salmon.
        If Not (dtr.Rows.Count <> 0 AndAlso NTSCInt(dtr.Rows(0)("abiabichk")) <> 1) Then
          edEt_abi.BackColor = Color.Salmon
          edEt_banc1.BackColor = Color.Salmon
        Else
          edEt_abi.BackColor = Color.Transparent
          edEt_banc1.BackColor = Color.Transparent
        End If
      End If

      If cab = 0 Then
        edEt_cab.BackColor = Color.Transparent
        edEt_banc2.BackColor = Color.Transparent
      Else
        ' The CAB lookup also receives the ABI value as an extra argument, so the same CAB can
        ' give a different result under a different ABI.
        oMenu.ValCodiceDb(cab.ToString, DittaCorrente, "CAB", "N", "", dtr, abi.ToString, "", "")
        If Not (dtr.Rows.Count <> 0 AndAlso NTSCInt(dtr.Rows(0)("abcabichk")) <> 1) Then
          edEt_cab.BackColor = Color.Salmon
          edEt_banc2.BackColor = Color.Salmon
        Else
          edEt_cab.BackColor = Color.Transparent
          edEt_banc2.BackColor = Color.Transparent
        End If
      End If

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub
#End Region

#Region "RipristinaInterfaccia"
  ''' <summary>
  ''' Returns the form to state 0 and clears the document number. Selecting it lets the next
  ''' keystrokes replace the 0.
  ''' </summary>
  Public Overridable Sub RipristinaInterfaccia()
    Try

      SetStato(0, False)
      edNumDoc.TextInt = 0
      edNumDoc.SelectAll()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "CheckRiapriDocSuSalva"
  ''' <summary>
  ''' Restituice True se aprire il doc per nuovo inserimento
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  Public Overridable Function CheckRiapriDocSuSalva() As Boolean
    ' The entity setting decides: -1 always reopens for a new entry, 1 reopens only while the
    ' toolbar check item is ticked, and any other value returns False.
    Try

      If CType(oCleGsor, CLEMGDOCU).bRiapriDocSuSalva = -1 Then
        Return True
      ElseIf CType(oCleGsor, CLEMGDOCU).bRiapriDocSuSalva = 1 And CType(tlbRiapriDopoSalva, BarCheckItem).Checked Then
        Return True
      End If

      Return False

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function
#End Region

#Region "cmdModifScad_Click"
  Public Overridable Sub cmdModifScad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModifScad.Click

    Dim frmORDTSC As FRMORDTSC = Nothing

    Try

      Me.Cursor = Cursors.WaitCursor
      ' When ApriScadenze fails, the method leaves at once. The Finally block still restores the
      ' cursor.
      If Not oCleGsor.ApriScadenze Then
        Exit Sub
      End If
      Me.Cursor = Cursors.Default
      ' apro finestra di zoom
      frmORDTSC = CType(NTSNewFormModal("FRMORDTSC"), FRMORDTSC)

      frmORDTSC.Init(oMenu, Nothing, DittaCorrente, Nothing)
      ' The schedule window works on the same entity object as this form, so what it does there
      ' acts on this document's data.
      frmORDTSC.ocleDocu = oCleGsor
      frmORDTSC.ShowDialog()

      frmORDTSC.Dispose()
      ' Clearing the reference after Dispose keeps the Finally block from disposing the form a
      ' second time.
      frmORDTSC = Nothing

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally

      If Not frmORDTSC Is Nothing Then frmORDTSC.Dispose()
      frmORDTSC = Nothing

      Me.Cursor = Cursors.Default

    End Try
  End Sub

#End Region

#Region "cmdCastelletti_Click"
  Public Overridable Sub cmdCastelletti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCastelletti.Click

    Dim intKly As Integer = 0
    Dim dttIva As DataTable = New DataTable
    Dim dttContro As DataTable = New DataTable
    Dim frmCast As FRMORCAST = Nothing
    Dim outTestata As CLELBMENU.OutTestata = Nothing
    Try

      ' Pending edits are validated first, and the current row must save, before totals are
      ' computed. If RecordSalva fails, nothing is shown.
      ValidaLastControl()

      If Not CType(oCleGsor, CLEMGDOCU).RecordSalva(dcGsorRighe.Position, False, Nothing) Then
        Exit Sub
      End If

      ' CalcolaTotali fills outTestata, which supplies the counterpart arrays and the difference
      ' values used below.
      CType(oCleGsor, CLEMGDOCU).CalcolaTotali(outTestata)

      dttIva.TableName = "IVA"
      dttIva.Columns.Add("xx_idiva", GetType(Integer))
      dttIva.Columns.Add("xx_codiva", GetType(Integer))
      dttIva.Columns.Add("xx_imponib", GetType(Decimal))
      dttIva.Columns.Add("xx_imposta", GetType(Decimal))
      dttIva.Columns.Add("xx_imponibv", GetType(Decimal))
      dttIva.Columns.Add("xx_impostav", GetType(Decimal))

      dttContro.TableName = "CONTROP"
      dttContro.Columns.Add("xx_id", GetType(Integer))
      dttContro.Columns.Add("xx_ccontr", GetType(Integer))
      dttContro.Columns.Add("xx_impcont", GetType(Decimal))
      dttContro.Columns.Add("xx_impcontv", GetType(Decimal))

      ' carico il dtt delle IVA
      For intKly = 1 To 8
        ' Eight VAT slots are read from the columns et_*_1 to et_*_8 of the first dttET row,
        ' giving ids 1 to 8.
        dttIva.Rows.Add( _
        intKly, _
        CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_codiva_" & intKly.ToString), _
        CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_imponib_" & intKly.ToString), _
        CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_imposta_" & intKly.ToString), _
        CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_imponibv_" & intKly.ToString), _
        CType(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_impostav_" & intKly.ToString))
      Next

      ' carico il dtt delle contropartite
      For intKly = 1 To 20
        ' Twenty counterpart rows use ids 1 to 20 with array indexes 0 to 19. The string values
        ' are converted by the DataTable to the Integer and Decimal column types.
        dttContro.Rows.Add( _
        intKly, _
        outTestata.nCcontr(intKly - 1).ToString, _
        outTestata.dImpocont(intKly - 1).ToString, _
        outTestata.dImpcontv(intKly - 1).ToString)
      Next

      ' AcceptChanges leaves the rows Unchanged, so the summary form receives them as loaded data
      ' and not as pending edits.
      dttIva.AcceptChanges()
      dttContro.AcceptChanges()

      frmCast = CType(NTSNewFormModal("FRMORCAST"), FRMORCAST)
      frmCast.Init(oMenu, Nothing, "", Nothing)
      frmCast.InitEntity(Me.oCleGsor)

      frmCast.ds.Tables.Add(dttIva)
      frmCast.ds.Tables.Add(dttContro)

      ' aggiungo il delta generato nel calcolo del tot
      ' delta imposta st calcolo piede e somma imposte singole: da usare nel calcolo righe
      ' delta importo iva: da usare in cast
      frmCast.dDiffIva = outTestata.dDiffIva
      frmCast.dDiffDA = outTestata.dDiffDA
      ' Total of counterpart amounts minus total of row amounts, rounded to the decimals given by
      ' TrovaNdec(0). For example, 120.50 minus 120.47 gives 0.03.
      frmCast.dDiffCorpoRighe = ArrDbl(outTestata.dTotimpocontr - outTestata.dTotimporighe, oMenu.TrovaNdec(0))
      frmCast.ShowDialog()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

    Finally

      outTestata = Nothing

      ' The summary form is disposed in Finally whether ShowDialog ran or an exception stopped the
      ' method earlier.
      If Not frmCast Is Nothing Then frmCast.Dispose()
      frmCast = Nothing

    End Try
  End Sub
#End Region

#Region "cmdCaricaContratti_Click"
  Public Overridable Sub cmdCaricaContratti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCaricaContratti.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CaricaContrattiCliente()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "CaricaGrigliaPromozioni"
  Public Overridable Sub CaricaGrigliaPromozioni()
    Try
      ' Each call builds a new BindingSource over the entity's current promotions table and binds
      ' the grid to it, so the grid shows that table even if it was replaced.
      dcPromozioni = New BindingSource
      dcPromozioni.DataSource = CType(oCleGsor, CLEMGDOCU).dttPromozioni
      grPromo.DataSource = dcPromozioni
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdAnnullaPromo_Click"
  Public Overridable Sub cmdAnnullaPromo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnullaPromo.Click
    Try
      Me.Cursor = Cursors.WaitCursor
      ' The wait cursor covers the entity call, and Finally restores the default cursor even when
      ' the call throws.
      CType(oCleGsor, CLEMGDOCU).AnnullaPromozioni()
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub
#End Region

#Region "cmdApplicaPromo_Click"
  Public Overridable Sub cmdApplicaPromo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApplicaPromo.Click
    Try
      Me.Cursor = Cursors.WaitCursor
      ' Same cursor handling as cancelling promotions, with the apply step left entirely to the
      ' entity.
      CType(oCleGsor, CLEMGDOCU).ApplicaPromozioni()
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub
#End Region

#Region "cmdCancContratto1_Click"
  Public Overridable Sub cmdCancContratto1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto1.Click
    Try

      ' The first contract button passes an empty suffix, and buttons 2 to 6 pass their own digit,
      ' to the same entity method.
      CType(oCleGsor, CLEMGDOCU).CancellaContratto("")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdCancContratto2_Click"
  Public Overridable Sub cmdCancContratto2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto2.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CancellaContratto("2")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdCancContratto3_Click"
  Public Overridable Sub cmdCancContratto3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto3.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CancellaContratto("3")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdCancContratto4_Click"
  Public Overridable Sub cmdCancContratto4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto4.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CancellaContratto("4")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdCancContratto5_Click"
  Public Overridable Sub cmdCancContratto5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto5.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CancellaContratto("5")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "cmdCancContratto6_Click"
  Public Overridable Sub cmdCancContratto6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancContratto6.Click
    Try

      CType(oCleGsor, CLEMGDOCU).CancellaContratto("6")

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

#Region "MostraPropostaOmaggi"
  Public Overridable Sub MostraPropostaOmaggi()
    Dim cldp As CLE__CLDP
    Try

      cldp = New CLE__CLDP
      ' The gift-proposal window receives the entity's dttOmaggi table. It must set bPar1 for the
      ' gifts to be added.
      cldp.ctlPar1 = CType(oCleGsor, CLEMGDOCU).dttOmaggi
      oMenu.RunChild("SytaVan", "FRMMGOMGP", "", DittaCorrente, "", "BNMGDOCU", cldp, "", True, True)

      ' annullato
      If Not cldp.bPar1 Then Exit Sub

      ' Runs only after confirmation. The entity adds the gift articles from its own data.
      CType(oCleGsor, CLEMGDOCU).AggiungiArticoliOmaggio()

    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
#End Region

End Class
