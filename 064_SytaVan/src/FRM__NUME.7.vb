Partial Public Class FRM__NUME
    Inherits FRM__CHIL

    Public Overridable Function Apri() As Boolean

        Try

            'Controllo che sia stato selezionato un tipo e che non sia già quello selezionato
            If Me.liTipo.SelectedIndex = -1 OrElse strTipoSelected = Me.liTipo.SelectedValue.ToString Then
                ' Exit Try falls through to End Function without setting a value, so Apri returns
                ' False. This happens when nothing is selected or the same type is chosen again;
                ' neither case reloads the grid.
                Exit Try
            ElseIf strTipoSelected <> "" Then
                'Chiedo se vuole salvare i dati modificati prima di passare al nuovo tipo altrimenti ripristino
                If Not Salva() Then Me.liTipo.SelectedValue = strTipoSelected : Me.grDati.Focus() : Exit Try
            End If

            ' strTipoSelected changes only after Salva has been accepted. While the old value is
            ' held, restoring the previous selection stops at the first check if it calls back
            ' into Apri.
            strTipoSelected = Me.liTipo.SelectedValue.ToString
            ' The type list must be bound to rows with a "val" column, which gives the descriptive
            ' part of the frame title.
            fmNumerazioni.Text = oApp.Tr(Me, 128306096147343750, "Numeratori") + " " + DirectCast(Me.liTipo.SelectedItem, DataRowView)("val").ToString
            ' If the counters for the company and type cannot be loaded, the form closes. The grid
            ' keeps its previous binding.
            If Not oCleNume.Apri(DittaCorrente, strTipoSelected, dsNume) Then Close() : Return False

            'prima spengo il databind (staccando il DataSource) altrimenti quando vado sull'ultima riga di tabella e aggiungendo 
            'la memoria sui dati presenti automaticamente il consente di aggiungere una nuova riga vuota che non vogliamo.
            Me.grDati.DataSource = Nothing
            ' The grid is detached before the controller is rebound; otherwise, if the cursor sits
            ' on the last row while the data is swapped, the binding adds an unwanted empty new
            ' row.
            dcNume.DataSource = Nothing
            ' The dataset filled by oCleNume.Apri must contain a "TABNUMA" table, or this throws
            ' and the handler below returns False.
            dcNume.DataSource = dsNume.Tables("TABNUMA")
            ' Rows loaded by oCleNume.Apri are marked unchanged here. The next type switch then
            ' asks Salva only about edits the user made.
            dsNume.AcceptChanges()
            ' The grid is reattached only after AcceptChanges, so it starts from a clean table.
            Me.grDati.DataSource = dcNume

            'nascondo tutti i campi non visibili e disabilito tutti i campi
            Me.tb_numflag.Visible = False
            ' Every column is hidden first, so a column shown for the previous type does not stay
            ' visible when the selected type does not re-expose it.
            Me.tb_numval.Visible = False
            Me.tb_numdata2.Visible = False
            Me.tb_numprog2.Visible = False
            Me.tb_numdata.Visible = False
            Me.tb_numprog.Visible = False
            Me.xx_numcodl.Visible = False
            Me.xx_numserie2.Visible = False
            Me.xx_mastro.Visible = False
            Me.tb_numcodl.Visible = False
            Me.xx_num.Visible = False
            Me.xx_tipo.Visible = False
            Me.xx_codart.Visible = False
            Me.xx_codfam.Visible = False
            Me.xx_numserie1.Visible = False
            Me.xx_numserie.Visible = False
            Me.tb_numserie.Visible = False
            Me.tb_numtipo.Visible = False
            Me.xx_codroot.Visible = False
            Me.tb_alfpro.Visible = False
            Me.xx_numserie3.Visible = False

            'disabilito tutti i campi
            Me.tb_numflag.Enabled = False
            ' Every column is disabled first. Each type branch only sets visibility, order and
            ' captions, and the fixed columns are made read-only through GctlSetVisEnab.
            Me.tb_numval.Enabled = False
            Me.tb_numdata2.Enabled = False
            Me.tb_numprog2.Enabled = False
            Me.tb_numdata.Enabled = False
            Me.tb_numprog.Enabled = False
            Me.xx_numcodl.Enabled = False
            Me.xx_numserie2.Enabled = False
            Me.tb_numcodl.Enabled = False
            Me.xx_mastro.Enabled = False
            Me.xx_num.Enabled = False
            Me.xx_tipo.Enabled = False
            Me.xx_codart.Enabled = False
            Me.xx_codfam.Enabled = False
            Me.xx_numserie1.Enabled = False
            Me.xx_numserie.Enabled = False
            Me.tb_numserie.Enabled = False
            Me.tb_numtipo.Enabled = False
            Me.xx_codroot.Enabled = False
            Me.tb_alfpro.Enabled = False
            Me.xx_numserie3.Enabled = False

            'definisco la lunghezza dei dati in base al tipo
            Me.tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706806949993996, "Serie"), SerieMaxLen, False)

            'Abilito le colonne necessarie in base al tipo
            Select Case strTipoSelected
                ' These types number by general ledger account: the account, its description and
                ' the progressive number.
                Case "CC", "FF", "SS", "SA"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_mastro.Visible = True
                    Me.xx_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_mastro.VisibleIndex = 0
                    Me.xx_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_mastro.Caption = oApp.Tr(Me, 128780436703846991, "Mastro")
                    Me.xx_numcodl.Caption = oApp.Tr(Me, 128780436807039551, "Descrizione mastro")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308627812343750, "N° Progressivo")

                ' Series, year and number stay in the grid's editing state. The last issue date
                ' and the last transfer number and date are shown read-only.
                Case "R", "O", "Q", "Y", "H", "X", "$", "VV", "#"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numserie.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numdata.Visible = True
                    Me.tb_numprog2.Visible = True
                    Me.tb_numdata2.Visible = True
                    Me.tb_numserie.VisibleIndex = 0
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2
                    Me.tb_numdata.VisibleIndex = 3
                    Me.tb_numprog2.VisibleIndex = 4
                    Me.tb_numdata2.VisibleIndex = 5

                    'visualizzo le gride in sola lettura per evitarne la modifica
                    GctlSetVisEnab(Me.tb_numdata, False)
                    GctlSetVisEnab(Me.tb_numprog2, False)
                    GctlSetVisEnab(Me.tb_numdata2, False)

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numserie.Caption = oApp.Tr(Me, 128780436988172111, "Serie")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128308636544531250, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308636573125000, "N°Progr.")
                    Me.tb_numdata.Caption = oApp.Tr(Me, 128308636636093750, "Data Ultima Emiss.")
                    Me.tb_numprog2.Caption = oApp.Tr(Me, 128308636748750000, "N°Ult.Trasf.")
                    Me.tb_numdata2.Caption = oApp.Tr(Me, 128308636780312500, "Data Ultimo Trasf.")

                ' Same layout as the previous group, plus the VAT register number and registration
                ' type. Both are read-only.
                Case "A", "L", "B", "M", "C", "Z", "W", "T", "U", "G", "F", "S", "V", "P1", "P2", "P3"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numserie.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numdata.Visible = True
                    Me.tb_numprog2.Visible = True
                    Me.tb_numdata2.Visible = True
                    Me.tb_numval.Visible = True
                    Me.tb_numflag.Visible = True
                    ' The "Serie Pro." column exists only for "L". It stays hidden for the other
                    ' types in this group because of the reset above.
                    If strTipoSelected = "L" Then Me.tb_alfpro.Visible = True
                    Me.tb_numserie.VisibleIndex = 0
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2
                    Me.tb_numdata.VisibleIndex = 3
                    Me.tb_numprog2.VisibleIndex = 4
                    Me.tb_numdata2.VisibleIndex = 5
                    Me.tb_numval.VisibleIndex = 6
                    Me.tb_numflag.VisibleIndex = 7
                    If strTipoSelected = "L" Then Me.tb_alfpro.VisibleIndex = 8

                    'visualizzo le gride in sola lettura per evitarne la modifica
                    GctlSetVisEnab(Me.tb_numdata, False)
                    GctlSetVisEnab(Me.tb_numprog2, False)
                    GctlSetVisEnab(Me.tb_numdata2, False)
                    GctlSetVisEnab(Me.tb_numval, False)
                    GctlSetVisEnab(Me.tb_numflag, False)
                    If strTipoSelected = "L" Then GctlSetVisEnab(Me.tb_alfpro, False)

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numserie.Caption = oApp.Tr(Me, 128780436951384431, "Serie")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128780437666250111, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308641800937500, "N°Pro.")
                    If strTipoSelected = "L" Then Me.tb_alfpro.Caption = oApp.Tr(Me, 129945184405770738, "Serie Pro.")
                    Me.tb_numdata.Caption = oApp.Tr(Me, 128308638987500000, "Data Ult.Em.")
                    Me.tb_numprog2.Caption = oApp.Tr(Me, 128308639575781250, "N°Ult.Tr.")
                    Me.tb_numdata2.Caption = oApp.Tr(Me, 128308639384843750, "Data Ult.Tr.")
                    Me.tb_numval.Caption = oApp.Tr(Me, 128308640157656250, "N°Reg.IVA")
                    Me.tb_numflag.Caption = oApp.Tr(Me, 128308640864375000, "Tipo Registr.")

                Case "P"

                    ' This overrides the default series length set just above. Because the default
                    ' is reapplied on every switch, the 20 does not carry over to the next type.
                    Me.tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706806966282032, "Serie"), 20, False)

                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_tipo.Visible = True
                    Me.xx_num.Visible = True
                    Me.xx_numserie2.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_tipo.VisibleIndex = 0
                    Me.xx_num.VisibleIndex = 1
                    Me.xx_numserie2.VisibleIndex = 2
                    Me.tb_numcodl.VisibleIndex = 3
                    Me.tb_numprog.VisibleIndex = 4

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_tipo.Caption = oApp.Tr(Me, 128308660171093750, "Tipo registro")
                    Me.xx_num.Caption = oApp.Tr(Me, 128308660196406250, "Numero Registro")
                    Me.xx_numserie2.Caption = oApp.Tr(Me, 128308660038281250, "Serie")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128308660116718750, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308660144375000, "Numero Progressivo")

                ' "EA" and "DA" share one layout: payment type, year and progressive number.
                Case "EA", "DA" '"EA AND DA"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_numserie.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_numserie.VisibleIndex = 0
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_numserie.Caption = oApp.Tr(Me, 128780436447112631, "Tipo Pagamento")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128780437086376511, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128780437758998711, "Numero Progressivo")

                Case "DI" '"DI"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numcodl.Visible = True
                    Me.xx_numserie3.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numcodl.VisibleIndex = 0
                    Me.xx_numserie3.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128780437086376512, "Anno")
                    Me.xx_numserie3.Caption = oApp.Tr(Me, 128780436447112632, "Tipo (C/F)")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128780437758998712, "Numero Progressivo")

                Case "SM" '"SM"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_numserie1.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_numserie1.VisibleIndex = 0
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_numserie1.Caption = oApp.Tr(Me, 128780436551240471, "Tipo")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128780437239606551, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308661030156250, "Numero Progressivo")

                Case "CP"

                    ' Same override as for "P": the series length is 20 for this type only.
                    Me.tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706806982742074, "Serie"), 20, False)

                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_codfam.Visible = True
                    Me.xx_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_codfam.VisibleIndex = 0
                    Me.xx_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_codfam.Caption = oApp.Tr(Me, 128308904009375000, "Codice Famiglia")
                    Me.xx_numcodl.Caption = oApp.Tr(Me, 128308683844375000, "Descrizione")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308684644843750, "Numero Progressivo")

                Case "CQ"

                    ' Same override as for "P": the series length is 20 for this type only.
                    Me.tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706807001762116, "Serie"), 20, False)

                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_codart.Visible = True
                    Me.xx_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_codart.VisibleIndex = 0
                    Me.xx_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_codart.Caption = oApp.Tr(Me, 128308903833281250, "Codice Articolo")
                    Me.xx_numcodl.Caption = oApp.Tr(Me, 128308685235781250, "Descrizione")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308685255937500, "Numero Progressivo")

                Case "AA" '"AA"

                    ' The series length is 12 for this type only; the default is restored on the
                    ' next switch.
                    Me.tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706807017648148, "Serie"), 12, False)

                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.xx_codroot.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.xx_codroot.VisibleIndex = 0
                    Me.tb_numprog.VisibleIndex = 1

                    'Cambio le etichette (caption) dei campi visibili
                    Me.xx_codroot.Caption = oApp.Tr(Me, 128780461599467009, "Codice Root")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308686491093750, "Numero Progressivo")

                ' "CL" and "NC" show only year and progressive number.
                Case "CL", "NC" 'CL
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numcodl.VisibleIndex = 0
                    Me.tb_numprog.VisibleIndex = 1

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128308687343750000, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308687450468750, "Numero Progressivo")

                ' The column order differs here: type, year, series, then progressive number.
                Case "RO"
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numtipo.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numserie.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numtipo.VisibleIndex = 0
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numserie.VisibleIndex = 2
                    Me.tb_numprog.VisibleIndex = 3

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numtipo.Caption = oApp.Tr(Me, 128308694589687500, "Tipo")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128308694320312500, "Anno")
                    Me.tb_numserie.Caption = oApp.Tr(Me, 128308694345312500, "Serie")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128308694421250000, "Progressivo")

                Case "!" 'Numerazione file di emissione
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numserie.Visible = True
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numserie.VisibleIndex = 1
                    Me.tb_numcodl.VisibleIndex = 2
                    Me.tb_numprog.VisibleIndex = 3

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numserie.Caption = oApp.Tr(Me, 128365819582056194, "Serie")
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128365819607368370, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128365819629868082, "Progressivo")

                Case "PD" 'Numerazione pezzi doppi
                    'riespongo e facio le impostazioni tecniche sulla grid
                    Me.tb_numcodl.Visible = True
                    Me.tb_numprog.Visible = True
                    Me.tb_numcodl.VisibleIndex = 1
                    Me.tb_numprog.VisibleIndex = 2

                    'Cambio le etichette (caption) dei campi visibili
                    Me.tb_numcodl.Caption = oApp.Tr(Me, 128365819835021706, "Anno")
                    Me.tb_numprog.Caption = oApp.Tr(Me, 128365819855177698, "Progressivo")

                Case Else
                    ' A type not listed above gets a progressive number column only when oCleNume
                    ' counts it among the miscellaneous numberings. Otherwise every column stays
                    ' hidden.
                    If oCleNume.IsInCodiceVarie(strTipoSelected) Then
                        'Caso Numerazione Varie
                        'riespongo e facio le impostazioni tecniche sulla grid
                        Me.tb_numprog.Visible = True
                        Me.tb_numprog.VisibleIndex = 0

                        'Cambio le etichette (caption) dei campi visibili
                        Me.tb_numprog.Caption = oApp.Tr(Me, 128359007196910245, "Numero Progressivo")
                    End If
            End Select
            '-----------------------------------------------------
            'impongo lo stato della cella non editabile per il campo PROGRESSIVO
            GctlSetVisEnab(Me.tb_numprog, False)

            'abilito Inserimento/eliminazione solo se il tipo è in codice - NO IN ARCHIVIO
            '---------------------------------------------------------------------------
            If oCleNume.IsInCodice(strTipoSelected) Then
                ' Rows can be added, deleted or updated only for types defined in code. For types
                ' held in the archive the grid is read-only, and the progressive number is never
                ' editable for any type.
                Me.grvDati.NTSAllowDelete = True
                Me.grvDati.NTSAllowInsert = True
                Me.grvDati.NTSAllowUpdate = True
            Else
                Me.grvDati.NTSAllowDelete = False
                Me.grvDati.NTSAllowInsert = False
                Me.grvDati.NTSAllowUpdate = False
            End If

            ' True is returned only after the grid has been rebound and set up for the new type.
            Return True
        Catch ex As Exception
            ' The error is reported through GestError, and Exit Try then makes Apri return False.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Try
        End Try
    End Function

End Class
