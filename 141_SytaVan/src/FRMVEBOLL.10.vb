' Fills a child form's lookup combo boxes with fixed code/description pairs and prepares its
' toolbar, rows grid and sub-sections for use. CaricaCombo builds one two-column DataTable per
' combo, with "cod" as the stored value and "val" as the shown text, and binds it to its combo.
' InitControls sets toolbar glyphs from the application's image folder and configures the rows
' grid. It then calls the header, body and home initialisers in that order and finally runs the
' "InitControls" script hook. Both methods hand exceptions to GestErr with the form instead of
' letting them propagate.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL

    ''' <summary>
    ''' One Try covers every block, so an exception while building one table leaves that combo and
    ''' all combos after it unbound. ValueMember "cod" is what a bound field reads and writes, and
    ''' DisplayMember "val" is only the caption the user sees.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Try
            'cbET_TIPODOC
            Dim dtCliStato As New DataTable
            ' Go by the binding lines, not the variable names: dtCliLoc feeds cbEt_acuradi,
            ' dtMem_titolo feeds cbEt_intra and dtAcuRadi feeds cbEt_intrarettif.
            Dim dtCliLoc As New DataTable
            Dim dtMem_titolo As New DataTable
            Dim dtAcuRadi As New DataTable
            Dim dtVistatoFatt As New DataTable
            Dim dtTipoPrzStp As New DataTable
            Dim dtPrzStp As New DataTable
            Dim dtYStato As New DataTable
            Dim dtprotipo As New DataTable
            Dim dtStatusSped As New DataTable
            dtCliStato.Columns.Add("cod", GetType(String))
            dtCliStato.Columns.Add("val", GetType(String))
            ' These document-type codes match those in dtprotipo further down, but this list has
            ' no empty "(Nessuno)" row, so cbTipoDoc always offers a concrete type.
            dtCliStato.Rows.Add(New Object() {"A", "Fattura Imm. emessa"})
            dtCliStato.Rows.Add(New Object() {"B", "DDT emesso"})
            dtCliStato.Rows.Add(New Object() {"C", "Corrispettivo emesso"})
            dtCliStato.Rows.Add(New Object() {"E", "Nota di Addeb. emessa"})
            dtCliStato.Rows.Add(New Object() {"F", "Ric.Fiscale Emessa"})
            dtCliStato.Rows.Add(New Object() {"I", "Riemissione Ric.Fiscali"})
            dtCliStato.Rows.Add(New Object() {"J", "Nota Accr. ricevuta"})
            dtCliStato.Rows.Add(New Object() {"L", "Fattura Imm. ricevuta"})
            dtCliStato.Rows.Add(New Object() {"M", "DDT ricevuto"})
            dtCliStato.Rows.Add(New Object() {"N", "Nota Accr. emessa"})
            dtCliStato.Rows.Add(New Object() {"S", "Fatt.Ric.Fisc. Emessa"})
            dtCliStato.Rows.Add(New Object() {"T", "Carico da produzione"})
            dtCliStato.Rows.Add(New Object() {"W", "Nota di prelievo"})
            ' The ")" code is a literal one-character value, so stored documents must hold exactly
            ' ")" for "Nota di Arrivo" to be selected.
            dtCliStato.Rows.Add(New Object() {")", "Nota di Arrivo"})
            dtCliStato.Rows.Add(New Object() {"Z", "Bolla di mov. interna"})
            cbTipoDoc.DataSource = dtCliStato
            cbTipoDoc.ValueMember = "cod"
            cbTipoDoc.DisplayMember = "val"

            'cbET_ACURADI
            dtCliLoc.Columns.Add("cod", GetType(String))
            dtCliLoc.Columns.Add("val", GetType(String))
            ' The "none" entry here is a single space, while dtprotipo uses an empty string; the
            ' two are distinct values, so a field holding "" does not select this row.
            dtCliLoc.Rows.Add(New Object() {" ", "(Nessuno)"})
            dtCliLoc.Rows.Add(New Object() {"D", "Destinatario"})
            dtCliLoc.Rows.Add(New Object() {"M", "Mittente"})
            dtCliLoc.Rows.Add(New Object() {"V", "Vettore"})
            cbEt_acuradi.DataSource = dtCliLoc
            cbEt_acuradi.ValueMember = "cod"
            cbEt_acuradi.DisplayMember = "val"


            'VISTATOFATT
            dtVistatoFatt.Columns.Add("cod", GetType(String))
            dtVistatoFatt.Columns.Add("val", GetType(String))
            ' Status codes run from "N" (not checked) through picking, labels and handheld
            ' suspension to "S" (checked); selection matches the stored letter exactly.
            dtVistatoFatt.Rows.Add(New Object() {"N", "Non vistato"})
            dtVistatoFatt.Rows.Add(New Object() {"T", "Trasferito per picking"})
            dtVistatoFatt.Rows.Add(New Object() {"E", "Etichette stampate"})
            dtVistatoFatt.Rows.Add(New Object() {"P", "Sospeso su palmare"})
            dtVistatoFatt.Rows.Add(New Object() {"S", "Vistato"})
            cbEt_vistato.DataSource = dtVistatoFatt
            cbEt_vistato.ValueMember = "cod"
            cbEt_vistato.DisplayMember = "val"

            'INTRA UE
            dtMem_titolo.Columns.Add("cod", GetType(String))
            dtMem_titolo.Columns.Add("val", GetType(String))
            dtMem_titolo.Rows.Add(New Object() {"N", "No intrastat"})
            dtMem_titolo.Rows.Add(New Object() {"C", "Cessione"})
            dtMem_titolo.Rows.Add(New Object() {"A", "Acquisto"})
            ' AcceptChanges only moves each row's RowState from Added to Unchanged; the combo
            ' shows and matches the same rows whether or not it is called, and some tables here
            ' skip it.
            dtMem_titolo.AcceptChanges()
            cbEt_intra.DataSource = dtMem_titolo
            cbEt_intra.ValueMember = "cod"
            cbEt_intra.DisplayMember = "val"

            'INTRARETTIF
            dtAcuRadi.Columns.Add("cod", GetType(String))
            dtAcuRadi.Columns.Add("val", GetType(String))
            dtAcuRadi.Rows.Add(New Object() {"N", "No"})
            dtAcuRadi.Rows.Add(New Object() {"S", "Rettifica periodo precedente"})
            'partire dalla 2016, riconosciuto dall'Adm. Fin. l'istituto della retitica nel periodo della bolla/fattura e non più solo nel periodo successivo alla registrazione
            dtAcuRadi.Rows.Add(New Object() {"X", "Rettitica periodo corrente"})
            dtAcuRadi.AcceptChanges()
            cbEt_intrarettif.DataSource = dtAcuRadi
            cbEt_intrarettif.ValueMember = "cod"
            cbEt_intrarettif.DisplayMember = "val"

            'ET_TIPOPRZSTP
            dtTipoPrzStp.Columns.Add("cod", GetType(Integer))
            dtTipoPrzStp.Columns.Add("val", GetType(String))
            dtTipoPrzStp.Rows.Add(New Object() {0, "Lordo"})
            dtTipoPrzStp.Rows.Add(New Object() {1, "Netto"})
            dtTipoPrzStp.AcceptChanges()
            cbEt_tipoprzstp.DataSource = dtTipoPrzStp
            cbEt_tipoprzstp.ValueMember = "cod"
            cbEt_tipoprzstp.DisplayMember = "val"

            'ET_PRZSTP
            dtPrzStp.Columns.Add("cod", GetType(Integer))
            dtPrzStp.Columns.Add("val", GetType(String))

            ' Codes 0 to 3 choose directly among no prices, line prices, the document total or
            ' both. Code 4 takes the choice from the document type instead.
            dtPrzStp.Rows.Add(New Object() {0, "Non stampare mai i prezzi"})
            dtPrzStp.Rows.Add(New Object() {1, "Solo i prezzi di riga"})
            dtPrzStp.Rows.Add(New Object() {2, "Solo il totale documento"})
            dtPrzStp.Rows.Add(New Object() {3, "Sia i prezzi di riga che il totale documento"})
            dtPrzStp.Rows.Add(New Object() {4, "Leggi cosa indicato sul Tipo Bolla/Fattura"})


            dtPrzStp.AcceptChanges()
            cbEt_przstp.DataSource = dtPrzStp
            cbEt_przstp.ValueMember = "cod"
            cbEt_przstp.DisplayMember = "val"

            'ET_YSTATO
            dtYStato.Columns.Add("cod", GetType(String))
            dtYStato.Columns.Add("val", GetType(String))
            ' A single space marks a document not to be transferred; "N", "A", "T" and "R" then
            ' follow it from not ready through authorised and transferred to received.
            dtYStato.Rows.Add(New Object() {" ", "Da non trasferire"})
            dtYStato.Rows.Add(New Object() {"N", "Da trasferire, ma non pronto"})
            dtYStato.Rows.Add(New Object() {"A", "Da trasferire, autorizzato"})
            dtYStato.Rows.Add(New Object() {"T", "Trasferito"})
            dtYStato.Rows.Add(New Object() {"R", "Ricevuto"})
            cbEt_iystato.DataSource = dtYStato
            cbEt_iystato.ValueMember = "cod"
            cbEt_iystato.DisplayMember = "val"

            'Prevynote
            With dtprotipo.Columns
                .Add("cod", GetType(String))
                .Add("val", GetType(String))
            End With
            With dtprotipo.Rows
                ' Rows.Add with a parameter array of values fills "cod" and "val" in column order,
                ' the same as the New Object() form used above.
                .Add("", "(Nessuno)")
                .Add("A", "Fattura Immediata Emessa")
                .Add("B", "D.D.T. Emesso")
                .Add("C", "Corrispettivo Emesso")
                .Add("E", "Nota di Addebito Emessa")
                .Add("F", "Ricevuta Fiscale Emessa")
                .Add("I", "Riemissione Ricevuta Fiscale")
                .Add("J", "Nota di Accredito Ricevuta")
                .Add("L", "Fattura Immediata Ricevuta")
                .Add("M", "D.D.T. Ricevuto")
                .Add("N", "Nota di Accredito Emessa")
                .Add("S", "Fattura/Ricevuta Fiscale Emessa")
                .Add("T", "Carico da Produzione")
                .Add("W", "Nota di Prelievo")
                .Add(")", "Nota di Arrivo")
                .Add("Z", "Bolla di Movimentazione Interna")
            End With
            cbEt_protipo.DataSource = dtprotipo
            cbEt_protipo.ValueMember = "cod"
            cbEt_protipo.DisplayMember = "val"

            'ET_STATUSSPED
            dtStatusSped.Columns.Add("cod", GetType(String))
            dtStatusSped.Columns.Add("val", GetType(String))
            ' Each shipment status is a single letter; "E" means not yet scheduled and "Z" closed
            ' or delivered, with "D", "R" and "M" covering resend, refused and lost.
            dtStatusSped.Rows.Add(New Object() {"E", "Non programmata"})
            dtStatusSped.Rows.Add(New Object() {"N", "Creata"})
            dtStatusSped.Rows.Add(New Object() {"P", "Pronta"})
            dtStatusSped.Rows.Add(New Object() {"S", "Spedita"})
            dtStatusSped.Rows.Add(New Object() {"Z", "Chiusa/consegnata"})
            dtStatusSped.Rows.Add(New Object() {"D", "Da rispedire"})
            dtStatusSped.Rows.Add(New Object() {"R", "Rifiutata"})
            dtStatusSped.Rows.Add(New Object() {"M", "Smarrita"})
            cbEt_statussped.DataSource = dtStatusSped
            cbEt_statussped.ValueMember = "cod"
            cbEt_statussped.DisplayMember = "val"

        Catch ex As Exception
            ' Any exception ends the method here, so combos not yet reached keep whatever data
            ' source they had before.
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub InitControls()
        ' False starts the suspended setup phase; the matching True call at the end sits outside
        ' the Try, so the form leaves it even after GestErr handles an exception.
        MyBase.InitControlsBeginEndInit(Me, False)
        '-INIZIO---------------------------------------------------------------------------
        Try
            ' This inner Try lets a missing image or any glyph error skip the remaining icons,
            ' while grid and section setup still run.
            Try
                Me.Cursor = Cursors.WaitCursor
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.png"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.png"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.png"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"
                tlbApriDocPrec.GlyphPath = oApp.ChildImageDir & "\moveprevious.png"
                tlbApriDocSucc.GlyphPath = oApp.ChildImageDir & "\movenext.png"
                tlbRecordCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.png"
                tlbRecordRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.png"
                tlbSelRigheOrdini.GlyphPath = oApp.ChildImageDir & "\doc_4.png"
                tlbNotaPrel.GlyphPath = oApp.ChildImageDir & "\ordini_2.png"
                tlbSelOrdini.GlyphPath = oApp.ChildImageDir & "\ordini.png"
                tlbMnuFile.GlyphPath = oApp.ChildImageDir & "\testata.png"
                tlbMnuRecord.GlyphPath = oApp.ChildImageDir & "\corpo.png"
                tlbDettaglioTCO.GlyphPath = oApp.ChildImageDir & "\tc.png"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.png"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.png"
                tlbStampaEtichette.GlyphPath = oApp.ChildImageDir & "\Retail_condizioni_24.png"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.png"
                tlbStampaPdf.GlyphPath = oApp.ChildImageDir & "\pdf.png"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.png"
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.png"
                tlbCarVirtNotaPrelievo.GlyphPath = oApp.ChildImageDir & "\DOC_2.png"
            Catch ex As Exception
                ' niente icone per ora se non ci sono
            End Try
            ' The rows grid gets the menu object and a translated title; the text argument is the
            ' fallback caption passed to oApp.Tr.
            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 129055178754528313, "Griglia righe documento"))


            ' Only under this skin, and only when IsBis returns False, do the four record buttons
            ' move onto the rows grid's own toolbar at positions 0 to 3, and the TCO grid's row
            ' indicator is hidden.
            If DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = "NTS Cube White" AndAlso IsBis() = False Then


                tlbRecordRipristina.NTSGridToolbarSetGridPos(grvRighe, 0)
                tlbRecordCancella.NTSGridToolbarSetGridPos(grvRighe, 1)
                tlbDettaglioTCO.NTSGridToolbarSetGridPos(grvRighe, 2)
                tlbMnuRecord.NTSGridToolbarSetGridPos(grvRighe, 3)
                CType(grvTco, DevExpress.XtraGrid.Views.Grid.GridView).OptionsView.ShowIndicator = False

            End If

            ' Tooltips are set after the glyphs and grid positions above have been assigned.
            tlbMain.NTSSetToolTip()

            ' Header, body and home setup run in this fixed order, and the "InitControls" script
            ' hook runs only after all three have finished.
            InitControls_Testata()
            InitControls_Corpo()
            InitControls_Home()
            '---------------------------------------------------------------------------------------------------------
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Cursor reset and end of suspension still follow, because both sit after the outer
            ' Try block.
            GestErr(ex, Me, "")
        End Try
        '---------------------------FINE--------------------------------------------------------------------------
        Me.Cursor = Cursors.Default
        ' sospensione grafica
        MyBase.InitControlsBeginEndInit(Me, True)

    End Sub

End Class
