' Toolbar handlers for the row grid of the order form; each one reads the grid's current data row
' and checks it before acting. One handler lists the documents that fulfilled the selected row,
' and another recomputes the row's ec_colli from its quantity through a unit conversion. The other
' two open child forms through oMenu.RunChild, passing the row and header values in a CLE__CLDP
' parameter object. They share the entity oCleGsor (cast to CLEMGDOCU or CLE__BASN) and its header
' table dttET, whose row 0 must exist. Every exception is routed to GestError instead of
' propagating.
Imports System.Data.OleDb
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars

Partial Public Class FRMORGSOR
   Inherits FRM__CHIL

#Region " Dichiarazioni "
#End Region

#Region " Dettaglio evasione riga "
   ''' <summary>
   ''' Builds one text message listing every document row linked to the selected grid row, then
   ''' shows it in an info box.
   ''' </summary>
   Public Overridable Sub tlbVisDettEvasione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettEvasione.ItemClick

      Dim dtEvas As New DataTable
      Dim Messaggio As String = ""
      Dim TipoDocu As String = ""

      Try
         ' The header row 0 of dttET is read unguarded, so the entity must already hold a loaded
         ' header when the button is pressed.
         If DirectCast(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "Q" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128613552802187500, "Funzione non abilitata per documenti di tipo 'Preventivo'"))
            Exit Sub
         End If
         If grvRighe.NTSGetCurrentDataRow Is Nothing Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128613043068906250, "Posizionarsi su una riga con codice articolo impostato"))
            Exit Sub
         End If

         ' When both ec_quaeva and ec_quapre are zero there is nothing to look up, so the back-end
         ' query is skipped and the user is told so.
         If CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quaeva")) = 0 And CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quapre")) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128776135108700000, "La riga non è stata evasa con nessun documento"))
            Exit Sub
         End If

         ' GetDettaglioEvasione fills dtEvas for the row number in ec_riga; a False result ends
         ' the handler without any message from this code.
         If Not oCleGsor.GetDettaglioEvasione(CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")), dtEvas) Then
            Exit Sub
         End If

         ' The query can still return no rows even when the quantities are non-zero, so this
         ' second check repeats the same message.
         If dtEvas.Rows.Count = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128613038545781250, "La riga non è stata evasa con nessun documento"))
            Exit Sub
         End If

         ' The header text is concatenated before being passed to Tr, so the whole two-line
         ' heading is translated as a single entry.
         Messaggio = oApp.Tr(Me, 128613039360937500, "Dettaglio evasione riga: " & vbCrLf & _
                             "Tipo doc/anno/serie/numero/riga/quant." & vbCrLf & vbCrLf)
         Dim mRow As DataRow
         For Each mRow In dtEvas.Rows
            ' Maps the one-character document type code to a readable label; any code not listed
            ' falls through to Case Else and is shown as the raw code.
            Select Case mRow("mm_tipork").ToString
               Case "R"
                  TipoDocu = oApp.Tr(Me, 128613565975312500, "Impegno cliente")
               Case "O"
                  TipoDocu = oApp.Tr(Me, 128613565998437500, "Ordine fornitore")
               Case "H"
                  TipoDocu = oApp.Tr(Me, 128613566100312500, "Ordine di produzione")
               Case "X"
                  TipoDocu = oApp.Tr(Me, 128613566120468750, "Impegno Trasferimento")
               Case "Q"
                  TipoDocu = oApp.Tr(Me, 128613566135312500, "Preventivo")
               Case "#"
                  TipoDocu = oApp.Tr(Me, 128613566162656250, "Impegno di commessa")
               Case "V"
                  TipoDocu = oApp.Tr(Me, 128613566178437500, "Impegno cliente aperto")
               Case "$"
                  TipoDocu = oApp.Tr(Me, 128613566203437500, "Ordine fornitore aperto")
               Case "Y"
                  TipoDocu = oApp.Tr(Me, 128613566225156250, "Impegno di produzione")
               Case "A"
                  TipoDocu = oApp.Tr(Me, 128613566240781250, "Fatture Imm. emesse")
               Case "B"
                  TipoDocu = oApp.Tr(Me, 128613566254062500, "D.D.T. emessi")
               Case "C"
                  TipoDocu = oApp.Tr(Me, 128613566273281250, "Corrispettivi emessi")
               Case "D"
                  TipoDocu = oApp.Tr(Me, 128613566297968750, "Fatture Diff. emesse")
               Case "E"
                  TipoDocu = oApp.Tr(Me, 128613566317656250, "Note di Addebito emesse")
               Case "F"
                  TipoDocu = oApp.Tr(Me, 128613566333125000, "Ric.Fiscale Emessa")
               Case "I"
                  TipoDocu = oApp.Tr(Me, 128613566347812500, "Riemissione Ric.Fiscali")
               Case "J"
                  TipoDocu = oApp.Tr(Me, 128613566367343750, "Note Accr. ricevute")
               Case "K"
                  TipoDocu = oApp.Tr(Me, 128613566384375000, "Fatture Diff. ricevute")
               Case "L"
                  TipoDocu = oApp.Tr(Me, 128613566446875000, "Fatture Imm. ricevute")
               Case "M"
                  TipoDocu = oApp.Tr(Me, 128613566464218750, "D.D.T. ricevuti")
               Case "N"
                  TipoDocu = oApp.Tr(Me, 128613566478906250, "Note Accr. emesse")
               Case "P"
                  TipoDocu = oApp.Tr(Me, 128613566494375000, "Fatt.Ric.Fisc.Differita")
               Case "S"
                  TipoDocu = oApp.Tr(Me, 128613566508906250, "Fatt.Ric.Fisc. Emessa")
               Case "T"
                  TipoDocu = oApp.Tr(Me, 128613566526718750, "Carico da produz.")
               Case "U"
                  TipoDocu = oApp.Tr(Me, 128613566560625000, "Scarico a produz.")
               Case "Z"
                  TipoDocu = oApp.Tr(Me, 128613566587187500, "Bolle di mov. interna")
               Case "W"
                  TipoDocu = oApp.Tr(Me, 128717324936093750, "Note di prelievo")
               Case Else
                  TipoDocu = mRow("mm_tipork").ToString
            End Select

            ' Each document adds one line shaped type/year/series/number/row followed by the
            ' quantity formatted with oApp.FormatQta, e.g. code "B" row 3 with quantity 10 gives
            ' "D.D.T. emessi/…/3:   10" plus the configured decimals.
            Messaggio &= TipoDocu & "/" & mRow("mm_anno").ToString & "/" & mRow("mm_serie").ToString & "/" & mRow("mm_numdoc").ToString & "/" & mRow("mm_riga").ToString & ":   " & _
                         CLN__STD.NTSCDec(mRow("mm_quant")).ToString(oApp.FormatQta) & vbCrLf
         Next

         oApp.MsgBoxInfo(Messaggio)

      Catch ex As Exception
         ' Any failure, including a missing header row or column, is handed to GestError and the
         ' message box is not shown.
         Dim StackTrace As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
#End Region

#Region " Detraggo chiamata frmTCDipt "
   ''' <summary>
   ''' Opens FRMTCDIPT for the article and warehouse of the selected row; only rows with a non-zero
   ''' xxo_codtagl and a set ec_magaz get through.
   ''' </summary>
   Public Overridable Sub tlbVisDispVariante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispVariante.ItemClick
      Dim PrmTcDipt As New CLE__CLDP

      Try
         ' RigaConArticoloOk decides whether the current row is usable; a False result ends the
         ' handler here.
         If Not RigaConArticoloOk(False) Then Exit Sub

         If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128577303104218750, "Articolo non gestito a Taglie e colori"))
            Exit Sub
         End If

         If CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")) = 0 Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129048480603213755, "Magazzino sulla riga non impostato"))
            Exit Sub
         End If

         PrmTcDipt.Ditta = DittaCorrente
         PrmTcDipt.strNomProg = "BS--HLAP"
         ' The parameter string is positional and pipe-separated; fields come in pairs where
         ' blanks and 'z' padding of the same width bound a wide-open range. The article and
         ' warehouse pairs repeat the row's own value so only that article and warehouse are
         ' selected, and the flag block is 6 "S" followed by 14 "N" with no separator between
         ' them.
         PrmTcDipt.strParam = "".PadLeft(12) & "|" & _
                              "".PadLeft(12, "z"c) & "|" & _
                              CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) & "|" & _
                              CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) & "|" & _
                              CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")).ToString & "|" & _
                              CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")).ToString & "|" & _
                              "".PadLeft(18) & "|" & _
                              "".PadLeft(18, "z"c) & "|0|999999999|0|999999999|0|9999|ARTPROTC|" & _
                              "".PadLeft(6, "S"c) & _
                              "".PadLeft(14, "N"c) & "|0|0"

         ' The child form receives PrmTcDipt carrying the company and the string built above.
         oMenu.RunChild("SytaVan", "FRMTCDIPT", "", DittaCorrente, "", "BNTCDIPT", PrmTcDipt, "", True, True)

      Catch ex As Exception
         Dim StackTrace As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
#End Region

#Region " Funzionalità che ricalcola Colli e Quantità in unità di m.pr. "
   ''' <summary>
   ''' Recomputes ec_colli for the current row from ec_quant, and refreshes the row's commercial
   ''' conditions when its price unit is flagged "S".
   ''' </summary>
   Public Overridable Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick

      Dim Messaggio As String = ""
      Dim QtanProPri As Decimal = 0

      Try

         ' Rows that are missing or have a blank article code are ignored silently.
         If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
         If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).Trim = "" Then Exit Sub
         With grvRighe.NTSGetCurrentDataRow

            ' When ec_codart is exactly "D" or "M", no conversion is attempted and ec_colli simply
            ' takes the value of ec_quant.
            If CLN__STD.NTSCStr(.Item("ec_codart")) = "D" Or CLN__STD.NTSCStr(.Item("ec_codart")) = "M" Then
               ' bInValidazQuant is raised only for the duration of the column write and cleared
               ' straight after, so the entity's quantity handling sees the write as coming from
               ' this recalculation.
               DirectCast(oCleGsor, CLEMGDOCU).bInValidazQuant = True
               grvRighe.NTSGetCurrentDataRow("ec_colli") = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant"))
               DirectCast(oCleGsor, CLEMGDOCU).bInValidazQuant = False
               Exit Sub
            End If

            ' ConvQuantUM converts ec_quant, with the three measures, from unit ec_ump to unit
            ' ec_unmis using oApp.NDecQta decimals; the result arrives in QtanProPri and any
            ' notice arrives in Messaggio. On a False return ec_colli is left unchanged.
            If CType(DirectCast(oCleGsor, CLE__BASN).oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, CLN__STD.NTSCDec(.Item("ec_quant")), CLN__STD.NTSCDec(.Item("ec_misura1")), CLN__STD.NTSCDec(.Item("ec_misura2")), CLN__STD.NTSCDec(.Item("ec_misura3")), .Item("ec_unmis").ToString, QtanProPri, Messaggio, oApp.NDecQta, ".", ".", -1, ".", -1, ".", ".") Then
               DirectCast(oCleGsor, CLEMGDOCU).bInValidazQuant = True
               .Item("ec_colli") = QtanProPri
               DirectCast(oCleGsor, CLEMGDOCU).bInValidazQuant = False
               ' A notice can come back even when the conversion succeeded, and it is still shown
               ' after the new value is stored.
               If Messaggio <> "" Then oApp.MsgBoxErr(Messaggio)
            End If

            ' With ec_umprz "S" the price depends on the recomputed value, so commercial
            ' conditions are reapplied and then the row values are recomputed, in that order.
            If .Item("ec_umprz").ToString = "S" Then
               DirectCast(oCleGsor, CLEMGDOCU).SettaCondCommerciali(True, False, False, grvRighe.NTSGetCurrentDataRow, 0, 0, False)
               DirectCast(oCleGsor, CLEMGDOCU).SettaValoriRiga(grvRighe.NTSGetCurrentDataRow)
            End If

         End With

      Catch ex As Exception
         ' Clears the flag again in case the exception happened between raising and lowering it,
         ' so it is never left set.
         DirectCast(oCleGsor, CLEMGDOCU).bInValidazQuant = False
         Dim StackTrace As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub
#End Region

#Region " Funzionalità ricalcolo listini "
   ''' <summary>
   ''' Opens FRMMGRCPR with the current row's article, quantity and price, blocked for header type
   ''' "H" and for rows whose price unit is flagged "S".
   ''' </summary>
   Public Overridable Sub tlbRicalcolaListini_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaListini.ItemClick

      Dim Prezzo As Decimal = 0
      Dim PrmMgrCpr As New CLE__CLDP
      Try

         If DirectCast(oCleGsor, CLEMGDOCU).dttET.Rows(0)("et_tipork").ToString = "H" Then
            oApp.MsgBoxErr(oApp.Tr(Me, _
                                   129177151258005645, _
                                   "Attenzione!" & vbCrLf & _
                                   "Funzionalità non consentita in presenza di documenti di tipo:" & vbCrLf & _
                                   " --> |'" & cbTipoDoc.Text & "'|."))
            Exit Sub
         End If

         If Not RigaConArticoloOk(False) Then Exit Sub

         If CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_umprz")).Trim = "S" Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128776136210596000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & "riferiti ad una unità di misura diversa dalla principale."))
            Exit Sub
         End If

         ' With no currency set the domestic price ec_prezzo is used; otherwise ec_prezvalc, the
         ' price in the document currency.
         If CLN__STD.NTSCInt(edEt_valuta.Text) = 0 Then
            Prezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo"))
         Else
            Prezzo = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_prezvalc"))
         End If

         ' When the PrezzoBaseLordo setting is on, the price is passed as is; otherwise it is
         ' reduced to a net price.
         If oMenu.GetSettingBus("BSMGRCPR", "OPZIONI", ".", "PrezzoBaseLordo", "0", " ", "0") Then
         Else
            ' Row discounts 1–6 and ec_scontp are applied in cascade, then ec_scontv is
            ' subtracted, then the header discounts apply. For example, 100 with ec_scont1 10 and
            ' ec_scontv 2 gives 90 − 2 = 88, and a header et_scont1 of 5 gives 88 × 0.95 = 83.6.
            Prezzo = (Prezzo * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont1"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont2"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont3"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont4"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont5"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scont6"))) / 100 * _
                       (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scontp"))) / 100 - _
                       CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_scontv"))) * _
                       (100 - CLN__STD.NTSCDec(edEt_scont1.Text)) / 100 * _
                       (100 - CLN__STD.NTSCDec(edEt_scont2.Text)) / 100 * _
                       (100 - CLN__STD.NTSCDec(edEt_scopag.Text)) / 100

            ' Rounding happens only in this net branch, using the number of unit-price decimals
            ' found for the document currency.
            Prezzo = CLN__STD.ArrDbl(Prezzo, oMenu.TrovaNdecSuPrzUn(CLN__STD.NTSCInt(edEt_valuta.Text)))
         End If

         ' The child form reads account, currency, ec_fase, quantity and price from the numeric
         ' parameters, and article, date, unit and ec_flprznet from the string ones.
         PrmMgrCpr.Ditta = DittaCorrente
         PrmMgrCpr.strNomProg = "BSORGSOR"
         PrmMgrCpr.dPar1 = CLN__STD.NTSCInt(edEt_conto.Text)
         PrmMgrCpr.dPar2 = CLN__STD.NTSCInt(edEt_valuta.Text)
         PrmMgrCpr.dPar3 = CLN__STD.NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
         PrmMgrCpr.dPar4 = CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
         PrmMgrCpr.dPar5 = Prezzo
         PrmMgrCpr.strPar1 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
         ' The document date is passed as a short date string, so its format follows the current
         ' culture.
         PrmMgrCpr.strPar2 = CLN__STD.NTSCDate(edet_datdoc.Text).ToShortDateString
         PrmMgrCpr.strPar3 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_ump"))
         PrmMgrCpr.strPar4 = CLN__STD.NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_flprznet"))

         oMenu.RunChild("SytaVan", "FRMMGRCPR", "", DittaCorrente, "", "BNMGRCPR", PrmMgrCpr, "", True, True)

      Catch ex As Exception
         Dim StackTrace As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
#End Region

End Class
