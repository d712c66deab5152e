' Toolbar handlers for a document form that work on the header table oCleBoll.dttET and on the row
' focused in grvRighe. One handler lists the documents that fulfilled the focused row. Another
' recomputes the row's ec_colli from its quantity and units of measure. A third works out a net
' unit price and opens the FRMMGRCPR child form to recalculate price and discounts. Each handler
' reads the focused row through grvRighe.NTSGetCurrentDataRow, and every exception is passed to
' GestError instead of being raised to the caller.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel.Design
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.Utils
Imports DevExpress.XtraTab

Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region " Dichiarazione CLE oPers "

    '--- Classe Lavoro ----------------------------------------------------------------
    '----------------------------------------------------------------------------------

#End Region

#Region " Dichiarazione variabili per dati"

    'Controlli soggetti a gestione dati

    '///// GRID RIGHE /////
#End Region

#Region " Link se con toolbar "

    ''' <summary>
    ''' Builds a plain-text list of the documents that fulfilled the focused row and shows it in one
    ''' info box. The list is only built for headers whose et_tipork is "W"; every other case ends
    ''' with an error message or a silent exit.
    ''' </summary>
    Public Overridable Sub tlbVisualDettaglioEvasione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualDettaglioEvasione.ItemClick

        Dim dttE2 As New DataTable
        Dim strRet As String = ""
        Dim srtTipoDoc As String = ""
        Dim row As DataRow

        Try

            ' Reads the type from the first header row, so dttET must hold at least one row. If it
            ' is empty, the exception ends up in GestError.
            If Me.oCleBoll.dttET.Rows(0).Item("et_tipork").ToString <> "W" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613552802187500, "Funzione non abilitata per documenti non di tipo 'Nota di prelievo'"))
                Exit Sub
            End If

            ' Without a focused row there is no ec_riga to pass on, so the handler stops here
            ' before calling the business object.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613043068906250, "Posizionarsi su una riga con codice articolo impostato"))
                Exit Sub
            End If

            ' ec_riga is converted to an integer and dttE2 is filled by GetDettaglioEvasione. When
            ' that call returns False, the handler exits without showing a message of its own.
            If Not Me.oCleBoll.GetDettaglioEvasione(NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")), dttE2) Then
                Exit Sub
            End If

            ' An empty result is reported separately, so the user never sees a box that holds only
            ' the heading.
            If dttE2.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613038545781250, "La riga non è stata evasa con nessun documento"))
                Exit Sub
            End If

            ' The heading, including its line breaks, goes through oApp.Tr as a single string, so
            ' a translation replaces the whole block at once.
            strRet = oApp.Tr(Me, 128613039360937500, "Dettaglio evasione riga: " + vbNewLine + _
                             "Tipo doc/anno/serie/numero/riga/quant." + vbNewLine + vbNewLine)

            For Each row In dttE2.Rows

                ' Turns the one-character mm_tipork code into a translated label. Codes not listed
                ' fall into Case Else and are shown as the raw code, so no fulfilling row is left
                ' out of the list.
                Select Case row.Item("mm_tipork").ToString()
                    Case "R" : srtTipoDoc = oApp.Tr(Me, 128613565975312500, "Impegno cliente")
                    Case "O" : srtTipoDoc = oApp.Tr(Me, 128613565998437500, "Ordine fornitore")
                    Case "H" : srtTipoDoc = oApp.Tr(Me, 128613566100312500, "Ordine di produzione")
                    Case "X" : srtTipoDoc = oApp.Tr(Me, 128613566120468750, "Impegno Trasferimento")
                    Case "Q" : srtTipoDoc = oApp.Tr(Me, 128613566135312500, "Preventivo")
                    Case "#" : srtTipoDoc = oApp.Tr(Me, 128613566162656250, "Impegno di commessa")
                    Case "V" : srtTipoDoc = oApp.Tr(Me, 128613566178437500, "Impegno cliente aperto")
                    Case "$" : srtTipoDoc = oApp.Tr(Me, 128613566203437500, "Ordine fornitore aperto")
                    Case "Y" : srtTipoDoc = oApp.Tr(Me, 128613566225156250, "Impegno di produzione")
                    Case "A" : srtTipoDoc = oApp.Tr(Me, 128613566240781250, "Fatture Imm. emesse")
                    Case "B" : srtTipoDoc = oApp.Tr(Me, 128613566254062500, "D.D.T. emessi")
                    Case "C" : srtTipoDoc = oApp.Tr(Me, 128613566273281250, "Corrispettivi emessi")
                    Case "D" : srtTipoDoc = oApp.Tr(Me, 128613566297968750, "Fatture Diff. emesse")
                    Case "E" : srtTipoDoc = oApp.Tr(Me, 128613566317656250, "Note di Addebito emesse")
                    Case "F" : srtTipoDoc = oApp.Tr(Me, 128613566333125000, "Ric.Fiscale Emessa")
                    Case "I" : srtTipoDoc = oApp.Tr(Me, 128613566347812500, "Riemissione Ric.Fiscali")
                    Case "J" : srtTipoDoc = oApp.Tr(Me, 128613566367343750, "Note Accr. ricevute")
                    Case "K" : srtTipoDoc = oApp.Tr(Me, 128613566384375000, "Fatture Diff. ricevute")
                    Case "L" : srtTipoDoc = oApp.Tr(Me, 128613566446875000, "Fatture Imm. ricevute")
                    Case "M" : srtTipoDoc = oApp.Tr(Me, 128613566464218750, "D.D.T. ricevuti")
                    Case "N" : srtTipoDoc = oApp.Tr(Me, 128613566478906250, "Note Accr. emesse")
                    Case "P" : srtTipoDoc = oApp.Tr(Me, 128613566494375000, "Fatt.Ric.Fisc.Differita")
                    Case "S" : srtTipoDoc = oApp.Tr(Me, 128613566508906250, "Fatt.Ric.Fisc. Emessa")
                    Case "T" : srtTipoDoc = oApp.Tr(Me, 128613566526718750, "Carico da produz.")
                    Case "U" : srtTipoDoc = oApp.Tr(Me, 128613566560625000, "Scarico a produz.")
                    Case "Z" : srtTipoDoc = oApp.Tr(Me, 128613566587187500, "Bolle di mov. interna")
                    Case "W" : srtTipoDoc = oApp.Tr(Me, 128717324936093750, "Note di prelievo")
                    Case "£" : srtTipoDoc = oApp.Tr(Me, 129243489434951172, "Note accred. diff. emesse")
                    Case "(" : srtTipoDoc = oApp.Tr(Me, 129243489446386719, "Note accred. diff. ricevute")
                    Case Else : srtTipoDoc = row.Item("mm_tipork").ToString()
                End Select

                ' Adds one line per row in the form label/year/series/number/row: quantity. For
                ' example, code "B", anno 5, serie "A", numdoc 12, riga 3 and mm_npqtadis 4 give
                ' "D.D.T. emessi/5/A/12/3:" followed by 4 formatted with oApp.FormatQta.
                strRet += srtTipoDoc + "/" + row.Item("mm_anno").ToString + "/" + row.Item("mm_serie").ToString + "/" + _
                    row.Item("mm_numdoc").ToString + "/" + row.Item("mm_riga").ToString + ":   " + NTSCDec(row.Item("mm_npqtadis")).ToString(oApp.FormatQta) + vbNewLine

            Next

            ' The message is shown only once, after every row has been appended.
            oApp.MsgBoxInfo(strRet)

        Catch ex As Exception

            ' Also catches missing columns or a failed cast inside the loop, so a partly built
            ' list is never displayed.
            GestError(ex, Me)

        End Try

    End Sub
    'id: theform.cmdnometoolbar_itemclick %test: True %info: Link a |Dettaglio evasione| su toolbar
    'id: theform.cmdnometoolbar_showpopup %test: True %info: Link a |Dettaglio evasione| su toolbar

    Public Overridable Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick

        ' strErr and dCalcolato are filled by reference by ConvQuantUM. dCalcolato stays 0 unless
        ' that call writes it.
        Dim strErr As String = ""
        Dim drCorrente As DataRow
        Dim dCalcolato As Decimal = 0

        Try

            ' Exits silently when there is no focused row or its article code is blank, because
            ' there is nothing to convert.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            'Controlo se è popolato il campo codice
            If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart")).Trim = "" Then Exit Sub

            ' The row is cached once, but later calls still read the grid's current row; both
            ' point to the same row while the handler runs.
            drCorrente = grvRighe.NTSGetCurrentDataRow()

            '******  SE RIGA DI SCONTO O MAGGIORAZIONE ******
            If NTSCStr(drCorrente.Item("ec_codart")) = "D" Or NTSCStr(drCorrente.Item("ec_codart")) = "M" Then
                ' For rows whose code is "D" or "M", colli is copied 1:1 from the quantity with no
                ' conversion. The bInValidazQuant flag is raised only around that single write and
                ' lowered right after it.
                oCleBoll.bInValidazQuant = True
                grvRighe.NTSGetCurrentDataRow().Item("ec_colli") = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant"))
                oCleBoll.bInValidazQuant = False
                Exit Sub
            End If

            '****** SE RIGA ARTICOLO ******
            If (DirectCast(oCleBoll.oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, _
                                                                    drCorrente.Item("ec_codart").ToString, _
                                                                    drCorrente.Item("ec_ump").ToString, _
                                                                    NTSCDec(drCorrente.Item("ec_quant")), _
                                                                    NTSCDec(drCorrente.Item("ec_misura1")), _
                                                                    NTSCDec(drCorrente.Item("ec_misura2")), _
                                                                    NTSCDec(drCorrente.Item("ec_misura3")), _
                                                                    drCorrente.Item("ec_unmis").ToString, _
                                                                    dCalcolato, _
                                                                    strErr, _
                                                                    oApp.NDecQta)) Then
                ' The conversion result is written only when ConvQuantUM returns True. strErr is
                ' shown after the write, because the call can succeed and still return a message.
                ' On False, ec_colli keeps its old value and nothing is shown here.
                oCleBoll.bInValidazQuant = True
                drCorrente.Item("ec_colli") = dCalcolato
                oCleBoll.bInValidazQuant = False
                If strErr <> "" Then oApp.MsgBoxErr(strErr)
            End If

            '------------------------------------------------------
            ' NEL CASO SI TRATTI DI UNA GESTIONE DEI PREZZI DIVERSA DALL'U.M.P.
            '------------------------------------------------------
            If drCorrente.Item("ec_umprz").ToString = "S" Then

                ' When ec_umprz is "S", the commercial conditions are reapplied to the row first,
                ' and only then does SettaValoriRiga recompute the row values, so the values are
                ' built from the refreshed conditions.
                CType(Me.oCleBoll, CLEMGDOCU).SettaCondCommerciali(True, False, False, grvRighe.NTSGetCurrentDataRow(), 0, 0)
                oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow())

            End If

            drCorrente = Nothing

        Catch ex As Exception

            ' Lowers the flag here too, so an exception thrown between setting and clearing it
            ' does not leave it True.
            CType(oCleBoll, CLEMGDOCU).bInValidazQuant = False

            GestError(ex, Me)

        End Try

    End Sub
    'id: theform.cmdnometoolbar_itemclick %test: True %info: Link a |Ricalcolo dei colli utilizzando il coefficente di conversione| su toolbar
    'id: theform.cmdnometoolbar_showpopup %test: True %info: Link a |Ricalcolo dei colli utilizzando il coefficente di conversione| su toolbar

    Public Overridable Sub tlbRicalcolaListini_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaListini.ItemClick

        ' Works out the net unit price of the focused row, packs it with the header and row data
        ' into oClePar, and opens the price and discount recalculation form.
        Dim dPrz As Decimal = 0
        Dim oClePar As New CLE__CLDP

        Try

            ' Blocked for headers of type "T". The message shows the current text of cbTipoDoc.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129177144414146805, "Attenzione!" & vbCrLf & "Funzionalità non consentita in presenza di documenti di tipo:" & vbCrLf & " --> |'" & cbTipoDoc.Text & "'|."))
                Exit Sub
            End If

            ' Stops when RigaConArticoloOk(False) returns False. The later reads of the current
            ' row rely on this check having passed.
            If Not Me.RigaConArticoloOk(False) Then Exit Sub

            '----------------------------------------------------------------
            'NEL CASO SI TRATTI DI UNA GESTIONE PREZZI DIVERSA DALL'U.M.P. NON SI AGGIORNA
            '----------------------------------------------------------------
            If NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_umprz")).Trim = "S" Then
                ' Rows with ec_umprz "S" are rejected, so only prices tied to the main unit are
                ' sent to the recalculation.
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115670172000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            '----------------------------------------------------------------
            'SE SI TRATTA DI BUONO NATURALE PRELEVO IL PREZZO PER L'UM PRINCIPALE
            'SE SI TRATTA DI BUONO VALORIZZATO IN VALUTA PRELEVO L'IMPORTO ESPRESSO IN VALUTA
            '----------------------------------------------------------------
            If NTSCInt(edEt_valuta.Text) = 0 Then
                ' When the currency code is 0 the base price is ec_prezzo; otherwise it is the
                ' currency amount ec_prezvalc.
                dPrz = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_prezzo"))
            Else
                dPrz = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_prezvalc"))
            End If

            '----------------------------------------------------------------
            'SE IL PARAMETRO OPZIONE E' SETTATO A ZERO RILEVO IL VALORE LORDO DEL PREZZO
            '----------------------------------------------------------------
            If CBool(oMenu.GetSettingBus("BSMGRCPR", "OPZIONI", _
                                         ".", "PrezzoBaseLordo", _
                                         "0", " ", "0")) Then
            Else
                '----------------------------------------------------------------
                'ESEGUO IN ANTETIME IL CALCOLO PER RICAVARE IL PREZZO LORDO DA GIRISTRADA AL VOLO
                '----------------------------------------------------------------
                dPrz = dPrz * (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont1"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont2"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont3"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont4"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont5"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scont6"))) / 100 * _
                (100 - NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scontp"))) / 100 - _
                NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_scontv"))

                '----------------------------------------------------------------
                'ANCHE LA TESTATA DEL DOCUMENTO
                '----------------------------------------------------------------
                'Controllo la percentuale della CP1
                dPrz = dPrz * (100 - NTSCDec(edEt_scont1.Text)) / 100
                'Controllo la percentuale della CP2
                dPrz = dPrz * (100 - NTSCDec(edEt_scont2.Text)) / 100
                'Controllo la percentuale della CP3
                dPrz = dPrz * (100 - NTSCDec(edEt_scopag.Text)) / 100

                ' This path runs when the PrezzoBaseLordo setting is False, and the price is then
                ' reduced by every row and header discount. The row percentages ec_scont1..6 and
                ' ec_scontp are applied as a chain, then ec_scontv is subtracted, then the header
                ' percentages are applied. For example, with price 100, row scont1 10, scontv 2
                ' and header scont1 5: 100*0.9=90, 90-2=88, 88*0.95=83.6, and the result is
                ' rounded to the unit-price decimals of the currency. When the setting is True,
                ' the price passes through untouched.
                dPrz = ArrDbl(dPrz, oMenu.TrovaNdecSuPrzUn(NTSCInt(edEt_valuta.Text)))

            End If

            ' The child form gets its input only through oClePar: conto, valuta, fase, quantity
            ' and price in dPar1..dPar5, and article, document date as a short date string, ec_ump
            ' and ec_flprznet in strPar1..strPar4.
            oClePar.Ditta = DittaCorrente
            oClePar.strNomProg = "BSVEBOLL"
            oClePar.dPar1 = NTSCInt(edEt_conto.Text)                                              'Codice conto
            oClePar.dPar2 = NTSCInt(edEt_valuta.Text)                                             'Codice valuta
            oClePar.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_fase"))              'Codice fase
            oClePar.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant"))             'Quantità
            oClePar.dPar5 = dPrz                                                                  'Prezzo
            oClePar.strPar1 = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart"))          'Codice articolo al momento dell'emissione
            oClePar.strPar2 = NTSCDate(edet_datdoc.Text).ToShortDateString                        'Data documento
            oClePar.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_ump"))             'Unità principale
            oClePar.strPar4 = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_flprznet"))        'flprznet (indica se possiamo concate le percentuali o somarle)

            ' Opens FRMMGRCPR with the BNMGRCPR business name and the same company code. Any
            ' result is handled inside the child form, since this handler does nothing after the
            ' call returns.
            oMenu.RunChild("SytaVan", _
                           "FRMMGRCPR", _
                           "", _
                           DittaCorrente, _
                           "", _
                           "BNMGRCPR", _
                           oClePar, _
                           "", _
                           True, _
                           True)

        Catch ex As Exception

            ' Also catches a failed conversion of the date or numeric editor texts while oClePar
            ' is being filled, in which case the child form is not opened.
            GestError(ex, Me)

        End Try

    End Sub
    'id: theform.cmdnometoolbar_itemclick %test: True %info: Link a |Ricalcola prezzo e sconti con i listini| su toolbar
    'id: theform.cmdnometoolbar_showpopup %test: True %info: Link a |Ricalcola prezzo e sconti con i listini| su toolbar

#End Region

End Class
