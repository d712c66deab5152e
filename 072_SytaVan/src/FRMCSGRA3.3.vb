' Prepares a read-only child form that shows lead and call data in header fields and in the grid
' grvGraa, and binds the form to its CLECSSTAA entity. InitControls runs between
' InitControlsBeginEndInit(Me, False) and InitControlsBeginEndInit(Me, True). Inside that span it
' sets toolbar icons and tooltips and builds two in-memory code/description tables for the status
' and priority combo columns. It then configures every header edit and grid column through the
' NTSSetParam family, disables all editing, and last gives the project script a chance to
' customize the form. InitEntity stores the entity and routes its RemoteEvent to
' GestisciEventiEntity.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__CLDB
Imports SytaVan.CLN__CNF
Imports SytaVan.CLNFRM__STD
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing

Partial Public Class FRMCSGRA3
    Inherits FRM__CHIL


    '********************************************************************
    Overridable Sub InitControls()
        '********************************************************************
        Dim sMsgErr As String
        ' Lookup table for the op_status combo column: "cod" holds the one-letter status code, and
        ' "val" holds the text shown to the user.
        Dim dtbStatus As New DataTable
        ' Lookup table for the op_prior combo column, with the same cod/val layout as dtbStatus.
        Dim dtbPrio As New DataTable

        ' Opens the init span; it is closed by the matching call with True after the Try block, so
        ' the closing call runs whether or not setup throws.
        Me.InitControlsBeginEndInit(Me, False)

        ' Any exception below is passed to GestError, and the remaining setup steps are skipped.
        ' The init span is still closed afterwards.
        Try

            ' Icone sui pulsanti
            '--------------------------------------------------------------
            Try
                ' Icon assignments have their own Try with an empty Catch, so a failure here is
                ' swallowed and the rest of the setup still runs.
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            'Tooltip del tlbMain
            '--------------------------------------------------------------
            tlbMain.NTSSetToolTip()

            ' Caricamento Status
            dtbStatus.Columns.Add("cod", GetType(String))
            dtbStatus.Columns.Add("val", GetType(String))
            dtbStatus.Rows.Add("D", "Da verificare")
            dtbStatus.Rows.Add("A", "Aperto/da trattare")
            dtbStatus.Rows.Add("E", "In esecuzione")
            dtbStatus.Rows.Add("H", "In attesa di ricevimento apparecchio")
            dtbStatus.Rows.Add("I", "In attesa di spedizione apparecchio")
            dtbStatus.Rows.Add("O", "Sospeso in attesa di risposta")
            dtbStatus.Rows.Add("S", "Sospeso/da riprendere")
            dtbStatus.Rows.Add("Q", "Ordinare ricambi")
            dtbStatus.Rows.Add("R", "In attesa di ricambi")
            dtbStatus.Rows.Add("C", "Chiuso con successo")
            dtbStatus.Rows.Add("Z", "Chiuso/non riparato")
            dtbStatus.Rows.Add("B", "Altro")
            ' AcceptChanges marks the rows just added as unchanged, so the lookup table carries no
            ' pending Added rows.
            dtbStatus.AcceptChanges()

            ' Caricamento Priorità
            dtbPrio.Columns.Add("cod", GetType(String))
            dtbPrio.Columns.Add("val", GetType(String))
            ' Priority codes are stored as strings, including "0,5" written with a comma. The
            ' value in the op_prior column must match this exact text for "Bassa" to be displayed.
            dtbPrio.Rows.Add("0,5", "Bassa")
            dtbPrio.Rows.Add("1", "Normale")
            dtbPrio.Rows.Add("2", "Alta")
            dtbPrio.AcceptChanges()

            ' NTSParam dei singoli controlli
            edProv.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607829314, "Provincia"), 0)
            edCitta.NTSSetParam(oMenu, oApp.Tr(Me, 129458826607985174, "Città"), 0)
            edCap.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608296894, "Cap"), 0)
            edIndir.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608764474, "Indirizzo"), 0)
            edDescr1.NTSSetParam(oMenu, oApp.Tr(Me, 129458826608920334, "Descrizione"), 0)
            ' The lead code edit is the only header field set up with NTSSetParamTabe, passing 14
            ' instead of the plain 0 used by the other edits.
            edCodlead.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129458826609076194, "Lead"), 14)
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609232054, "Data"), True)
            edTitolo.NTSSetParam(oMenu, oApp.Tr(Me, 129458826609543774, "Titolo"), 0)


            'Caricamento P.O.
            grvGraa.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Stampa"))

            'Colonne della Grid
            codditt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591619874, "codditt"), 0, True)
            ' Numeric ID columns use format "0" with 9 digits and the range 0 to 999999999. Type
            ' and code columns such as op_codtchi use 4 digits and the range 0 to 9999.
            op_codlead.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826591775734, "op_codlead"), "0", 9, 0D, 999999999D)
            le_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826591931594, "Lead"), 0, True)
            op_codchia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592087454, "ID Chiamata"), "0", 9, 0D, 999999999D)
            op_datchia.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826592243314, "Data apertura"), True)
            ' Each time of day has two columns: a text column with the xx_ prefix and a numeric
            ' column with the op_ or ap_ prefix, formatted "#,##0.00" with 15 digits, for example
            ' xx_ora and op_orachia.
            xx_ora.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592399174, "Ora apertura"), 0, True)
            op_orachia.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592555034, "op_orachia"), "#,##0.00", 15)
            op_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826592710894, "Oggetto"), 0, True)
            op_opricc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826592866754, "Op. chiam. ric."), "0", 9, 0D, 999999999D)
            xx_opricc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593022614, "Descr. op. chiam. ric."), 0, True)
            op_codtchi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593178474, "Tipo chiamata"), "0", 4, 0D, 9999D)
            tb_destchi.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593334334, "Descr. tipo chiamata"), 0, True)
            op_codperv.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826593490194, "Mod. acq."), "0", 4, 0D, 9999D)
            tb_desperv.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593646054, "Descr. mod. acq."), 0, True)
            op_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593801914, "Articolo"), 0, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826593957774, "Descr. articolo"), 0, True)
            op_matric1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594113634, "Matricola"), 0, True)
            ' Combo column backed by dtbPrio: "val" is displayed and "cod" is the stored value.
            ' For example, a row holding "2" shows "Alta".
            op_prior.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129458826594269494, "Priorità"), dtbPrio, "val", "cod")
            ' Combo column backed by dtbStatus. For example, a row holding "Q" shows "Ordinare
            ' ricambi", and a code not in the table has no matching description.
            op_status.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129458826594425354, "Status"), dtbStatus, "val", "cod")
            op_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826594581214, "Data scadenza"), True)
            xx_orascad.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826594737074, "Ora scadenza"), 0, True)
            op_orascad.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826594892934, "op_orascad"), "#,##0.00", 15)
            ' Check columns map checked to "S" and unchecked to "N", and every NTSSetParamCHK call
            ' here uses that same pair.
            op_assegnato.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595048794, "Assegnato"), "S", "N")
            op_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595204654, "Operatore inc."), "0", 9, 0D, 999999999D)
            xx_opinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595360514, "Descr. operatore inc."), 0, True)
            op_codprob.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595516374, "Problema"), "0", 9, 0D, 999999999D)
            tb_desprob.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826595672234, "Descr. problema"), 0, True)
            op_apcomm.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826595828094, "Aperta commessa"), "S", "N")
            op_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826595983954, "Commessa"), "0", 9, 0D, 999999999D)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596139814, "Descr. commessa"), 0, True)
            op_numcontr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596295674, "N. contratto"), "0", 9, 0D, 999999999D)
            op_idprepag.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596451534, "ID prepagato"), "0", 9, 0D, 999999999D)
            op_respcl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826596607394, "Resp. Lead"), "0", 9, 0D, 999999999D)
            xx_respcl.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596763254, "Descr. resp. Lead"), 0, True)
            op_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826596919114, "Persona"), 0, True)
            op_opresp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597074974, "Responsabile"), "0", 9, 0D, 999999999D)
            xx_opresp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597230834, "Descr. responsabile"), 0, True)
            op_codmsos.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826597386694, "Chius/sosp."), "0", 4, 0D, 9999D)
            tb_desmsos.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597542554, "Descr. chius/sosp."), 0, True)
            op_datchiu.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826597698414, "Data chiusura"), True)
            xx_orachiu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826597854274, "Ora chiusura"), 0, True)
            op_orachiu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598010134, "op_orachiu"), "#,##0.00", 15)
            op_contofat.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598165994, "C/fatt. cliente"), "0", 9, 0D, 999999999D)
            xx_descontofat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598321854, "Descr. conto fatt. cliente"), 0, True)
            op_contofatf.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598477714, "C/fatt. forn."), "0", 9, 0D, 999999999D)
            xx_descontofatf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598633574, "Descr. conto fatt. forn."), 0, True)
            op_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826598789434, "Centro CA"), "0", 4, 0D, 9999D)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826598945294, "Descr. centro CA"), 0, True)
            op_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599101154, "Linea/famiglia"), 0, True)
            tb_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599257014, "GridColumn1"), 0, True)
            op_rma.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599412874, "Reso merce aut."), "S", "N")
            op_arrmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599568734, "Arr.mat.c/l."), "S", "N")
            op_restmat.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826599724594, "Rest.mat.c/l."), "S", "N")
            op_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826599880454, "Note"), 0, True)
            ap_codattp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826600036314, "ID Attività da sv."), "0", 9, 0D, 999999999D)
            xx_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600348034, "Oggetto att. da sv. (A)"), 0, True)
            ap_dataprev.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129458826600503894, "Data (A)"), True)
            xx_oraa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600659754, "Ora (A)"), 0, True)
            ap_oraprev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826600815614, "ac_oraesec"), "#,##0.00", 15)
            ap_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826600971474, "Oggetto (A)"), 0, True)
            ap_codtaco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826601127334, "Tipo att. (A)"), "0", 4, 0D, 9999D)
            xx_codtaco.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458832528015554, "Descr. tipo att. (A)"), 0, True)
            ap_opinc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129458826601750774, "Op. incar. (A)"), "0", 9, 0D, 999999999D)
            xx_opinca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826601906634, "Descr. op. inc. (A)"), 0, True)
            ap_luogo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602062494, "Luogo (A)"), 0, True)
            ap_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602218354, "Persona (A)"), 0, True)
            ap_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129458826602374214, "Note (A)"), 0, True)
            ap_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826602530074, "Evaso (A)"), "S", "N")
            ap_seqgiro.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129458826602685934, "Fatturato (A)"), "S", "N")
            ap_conferm.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129459751895629621, "Off. conf. (A)"), "S", "N")

            ' Disabilito i campi
            edProv.Enabled = False
            edCitta.Enabled = False
            edCap.Enabled = False
            edIndir.Enabled = False
            edDescr1.Enabled = False
            edCodlead.Enabled = False
            edData.Enabled = False
            edTitolo.Enabled = False

            ' Insert, update and delete are all turned off, and the grid itself is also disabled,
            ' so its rows cannot be changed from this form.
            grvGraa.NTSAllowInsert = False
            grvGraa.NTSAllowUpdate = False
            grvGraa.NTSAllowDelete = False
            grvGraa.Enabled = False

            ' evento per personalizzare il form nel proj
            NTSScriptExec("InitControls", Me, Nothing)


        Catch ex As Exception
            ' GestError handles the exception using the application error info and log file passed
            ' in here.
            sMsgErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Closes the init span opened with False at the start of the method.
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    '********************************************************************
    Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)
        '********************************************************************
        oCleStaa = cleStaa
        ' Each call adds another handler to the entity's RemoteEvent. Calling twice with the same
        ' entity makes GestisciEventiEntity run twice per event, and a previously stored entity
        ' keeps its handler attached.
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

End Class
