' Handles the toolbar and menu items of a document form. One handler reloads configuration, and
' several open related setup windows in child forms for the current company. Another rebuilds the
' CORPO rows of dsBoll in the order picked by four toggle buttons, which share oCleBoll.nOrdrig
' and keep each other exclusive. Two pairs of label-printing options switch each other off. The
' workflow and activity-log viewers are opened filtered on the document key: company, type, year,
' series and number. Reordering and the log first require the pending row or document to be saved.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports System.Data.SqlTypes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

#Region " Variabili "
#End Region

#Region " Componenti grafici "
#End Region

    ''' <summary>
    ''' Reloads the sales and purchase customization settings and the document register, then shows
    ''' a confirmation. The message is shown whether or not LeggePevePeac returned True, and the
    ''' cursor is reset in Finally even after an error.
    ''' </summary>
    Public Overridable Sub tlbRicaricaGreg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicaricaGreg.ItemClick

        Try
            Me.Cursor = Cursors.WaitCursor

            If oCleBoll.LeggePevePeac Then
                ' The last type held by oCleBoll is overwritten just before the register is read
                ' again for the type chosen in cbTipoDoc.
                oCleBoll.strLastTiporkRegistroDoc = "."
                oCleBoll.LeggiRegistroDoc(Me.cbTipoDoc.SelectedValue)
            End If

            oApp.MsgBoxInfo(oApp.Tr(Me, 128521248721816000, "Configurazioni delle Personalizzazioni vendite\acquisti e Registro di Business ricaricate"))

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#Region " Voci di menu "

    ''' <summary>
    ''' Opens the sales customization window as a child for the current company; errors go to
    ''' GestErr.
    ''' </summary>
    Public Overridable Sub tlbPersVend_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersVend.ItemClick
        Try
            oMenu.RunChild("BSVEPEVE", "CLSVEPEVE", oApp.Tr(Me, 128154847057714954, "Personalizzazione Vendite"), Me.DittaCorrente, , "")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the purchase customization window as a child for the current company.
    ''' </summary>
    Public Overridable Sub tlbPersAcq_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPersAcq.ItemClick
        Try
            oMenu.RunChild("BSMGPEAC", "CLSMGPEAC", oApp.Tr(Me, 128521251321846000, "Personalizzazione Acquisti"), Me.DittaCorrente, , "")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the numbering setup window for the current company.
    ''' </summary>
    Public Overridable Sub tlbNumerazioni_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNumerazioni.ItemClick
        Try
            oMenu.RunChild("BS__NUME", "CLS__NUME", oApp.Tr(Me, 128521252906680000, "Numerazioni"), Me.DittaCorrente, , "")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    Public Overridable Sub tlbVisWorkflow_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisWorkflow.ItemClick
        Dim Parametri As New CLE__CLDP
        Try
            ' A year that converts to 0 means there is no document key to filter on, so no viewer
            ' is opened.
            If CLN__STD.NTSCInt(Me.edAnnoDoc.Text) = 0 Then Exit Sub
            ' Builds an "EXT;" filter on wfilink for table testmag. Text parts go through CStrSQL
            ' and numeric ones through NTSCInt, so a year typed as "24" with number "15" yields
            ' "wfl_anno = 24 ... AND wfl_numdoc = 15".
            Parametri.strParam = "EXT;wfilink.wfl_codditt = " & CLN__STD.CStrSQL(Me.DittaCorrente) & " AND wfl_nomtab = 'testmag' " & _
                                 " AND wfl_tipork = " & CLN__STD.CStrSQL(Me.cbTipoDoc.SelectedValue) & " AND wfl_anno = " & CLN__STD.NTSCInt(Me.edAnnoDoc.Text).ToString & " AND wfl_serie = " & CLN__STD.CStrSQL(Me.edSerieDoc.Text) & " AND wfl_numdoc = " & CLN__STD.NTSCInt(Me.edNumDoc.Text).ToString
            ' bVisWorkFlowModale is handed to RunChild together with the filter parameters.
            oMenu.RunChild("SytaVan", "FRMWFCONS", oApp.Tr(Me, 130873811379811524, "Visualizza workflow"), Me.DittaCorrente, , "BNWFCONS", Parametri, , bVisWorkFlowModale, True)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the stamp table window for the current company.
    ''' </summary>
    Public Overridable Sub tlbTabBolli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTabBolli.ItemClick
        Try
            oMenu.RunChild("BSVEBOTR", "CLSVEBOTR", oApp.Tr(Me, 128521252892016000, "Tabella bolli"), Me.DittaCorrente, , "")
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub


    ''' <summary>
    ''' Physically reorders the CORPO rows by emptying the table and re-importing its rows in the
    ''' chosen sort order.
    ''' </summary>
    Public Overridable Sub tlbRiordinarighe_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRiordinarighe.ItemClick
        Dim tabRighe As New DataTable
        Dim Ordinamento As String = ""
        Try
            ' se documento non visibile
            If Not tsBoll.Visible Then Exit Sub
            ' effettua la validazione dell'ultimo controllo attivo
            Me.ValidaLastControl()

            ' The current row must save first; otherwise the handler stops before the table is
            ' cleared and rebuilt.
            If Not oCleBoll.RecordSalva(Me.dcBollRighe.Position, False) Then Exit Sub

            grvRighe.DisableColumnSortFilter()

            ' Later checks win if several toggles are down, though the toggle handlers keep only
            ' one down. With none down the sort stays empty and rows keep their current order. For
            ' example, with Commessa down the sort is "ec_commeca".
            If tlbOrdinaRigheRiga.Down = True Then Ordinamento = "ec_riga"
            If tlbOrdinaRigheCodiceArticolo.Down = True Then Ordinamento = "ec_codart"
            If tlbOrdinaRigheDescrizione.Down = True Then Ordinamento = "ec_descr"
            If tlbOrdinaRigheCommessa.Down = True Then Ordinamento = "ec_commeca"

            ' The copy must be taken before Clear, because it is the only source of the rows to
            ' re-import.
            tabRighe = Me.dsBoll.Tables("CORPO").Copy

            Me.dsBoll.Tables("CORPO").Clear()

            ' Select with an empty filter returns every row, sorted by Ordinamento.
            For Each row As DataRow In tabRighe.Select("", Ordinamento)
                '- per ogni riga del datatable sequenziale
                '-- la inserisci nella dataview ordinata
                dsBoll.Tables("CORPO").ImportRow(row)
            Next

            ' ImportRow keeps each row's previous state. AcceptChanges then marks all rows as
            ' unchanged, so the reorder is not left as pending edits.
            Me.dsBoll.Tables("CORPO").AcceptChanges()

            grvRighe.NTSMoveFirstRowColunn()

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Runs on both success and error to free the temporary copy.
            tabRighe.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Printer setup goes straight to oMenu.ReportImposta, with no local error handling.
    ''' </summary>
    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub


    ''' <summary>
    ''' Each of the four ordering toggles stores its code (0 = row, 1 = article code, 2 =
    ''' description, 3 = job) and releases the other three. The order is applied only when the
    ''' reorder item is clicked.
    ''' </summary>
    Public Overridable Sub tlbOrdinaRigheRiga_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheRiga.ItemClick
        oCleBoll.nOrdrig = 0
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub
    Public Overridable Sub tlbOrdinaRigheCodiceArticolo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCodiceArticolo.ItemClick
        oCleBoll.nOrdrig = 1
        tlbOrdinaRigheRiga.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub
    Public Overridable Sub tlbOrdinaRigheDescrizione_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheDescrizione.ItemClick
        oCleBoll.nOrdrig = 2
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheCommessa.Down = False
        tlbOrdinaRigheRiga.Down = False
    End Sub
    Public Overridable Sub tlbOrdinaRigheCommessa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOrdinaRigheCommessa.ItemClick
        oCleBoll.nOrdrig = 3
        tlbOrdinaRigheCodiceArticolo.Down = False
        tlbOrdinaRigheRiga.Down = False
        tlbOrdinaRigheDescrizione.Down = False
    End Sub

    ''' <summary>
    ''' Checking the final label option unchecks its automatic variant. Unchecking it leaves the
    ''' variant untouched.
    ''' </summary>
    Public Overridable Sub tlbStampaEtichetteFinale_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteFinale.ItemClick
        Try
            If Me.tlbStampaEtichetteFinale.Checked Then
                ' Disattavo le altre opzioni
                Me.tlbStampaEtichetteFinaleAutomatica.Checked = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of the previous handler: checking the automatic final option unchecks the manual one.
    ''' </summary>
    Public Overridable Sub tlbStampaEtichetteFinaleAutomatica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteFinaleAutomatica.ItemClick
        Try
            If Me.tlbStampaEtichetteFinaleAutomatica.Checked Then
                ' Disattavo le altre opzioni
                Me.tlbStampaEtichetteFinale.Checked = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub
    ''' <summary>
    ''' The same mutual exclusion applies to the overpack label pair.
    ''' </summary>
    Public Overridable Sub tlbStampaEtichetteSovrac_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteSovrac.ItemClick
        Try
            If Me.tlbStampaEtichetteSovrac.Checked Then
                ' Disattavo le altre opzioni
                Me.tlbStampaEtichetteSovracAutomatica.Checked = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub tlbStampaEtichetteSovracAutomatica_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaEtichetteSovracAutomatica.ItemClick
        Try
            If Me.tlbStampaEtichetteSovracAutomatica.Checked Then
                ' Disattavo le altre opzioni
                Me.tlbStampaEtichetteSovrac.Checked = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the activity log for this document, after validating the active control and saving the
    ''' whole document.
    ''' </summary>
    Public Overridable Sub tlbLogAtt_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbLogAtt.ItemClick
        Dim Parametri As New CLE__CLDP
        Try
            ' Effettua la validazione dell'ultimo controllo attivo
            Me.ValidaLastControl()

            If Not Me.Salva(-1, True) Then Exit Sub

            ' Both registry options must be true; otherwise the user only gets an informational
            ' message.
            If oApp.ScriviActlog2 AndAlso oApp.ScriviActlogD Then
                ' Builds a quoted value list of company, type, year, series and number.
                ' Apostrophes in the series are doubled, so a series O'A becomes 'O''A'.
                Parametri.strPar1 = String.Format("'{0}', '{1}', {2}, '{3}', {4}", Me.DittaCorrente, _
                                                                                Me.cbTipoDoc.SelectedValue.ToString(), _
                                                                                CLN__STD.NTSCInt(Me.edAnnoDoc.Text), _
                                                                                Me.edSerieDoc.Text.Replace("'", "''"), _
                                                                                CLN__STD.NTSCInt(Me.edNumDoc.Text))
                Parametri.strParam = "testmag"
                ' The time window runs from the fixed start date given here up to the current
                ' moment.
                Parametri.ctlPar1 = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
                Parametri.ctlPar2 = Date.Now
                oMenu.RunChild("SytaVan", "FRM__VLOG", "", Me.DittaCorrente, , "BN__VLOG", Parametri)
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 133114216070735643, "Funzionalità non abilitata. Per attivarla settare a true le seguenti opzioni di registro 'ScriviActlog2' e 'ScriviActlogD'"))
            End If


        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

#End Region

End Class
