' Prepares a numbering maintenance form for use by filling small code/label lookup tables and
' handing them to the form's controls. Each table pairs a stored code ("cod") with a translated
' caption ("val"), and every caption comes from oApp.Tr. One table drives the numbering-type list
' liTipo; the others become combo sources for grid columns. Setup is bracketed by two
' InitControlsBeginEndInit calls, and the closing call runs even when a step fails. The grid then
' has insert, update and delete switched off, and a script hook named "InitControls" runs last.
Imports System.Data.OleDb
Imports System.IO
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRM__NUME
    Inherits FRM__CHIL

    ''' <summary>
    ''' Overridable, so a derived form can replace or extend the setup. Everything after the opening
    ''' InitControlsBeginEndInit call runs inside one Try, so the first exception skips all later
    ''' steps and goes to the shared error handler.
    ''' </summary>
    Public Overridable Sub InitControls() 'Inizializzazione dei controls del from
        ' Opens the False/True pair that brackets control setup. The matching True call sits after
        ' the End Try, so it is reached whether or not a step below throws.
        InitControlsBeginEndInit(Me, False)
        Try
            ' Six local lookup tables. Each gets the same two string columns: "cod" is the value
            ' bound to a field and "val" is the caption the user sees. They are only referenced
            ' from this method and from the controls they are bound to.
            Dim dTabRegNum As New DataTable
            Dim dTabStatoNum As New DataTable
            Dim dTabFlagNum As New DataTable
            Dim dTabTipoPagam As New DataTable
            Dim dTabMastro As New DataTable
            Dim dTabTipoN As New DataTable

            ' Display the button images from code.
            Try
                ' Each glyph path is ChildImageDir joined to a file name with a literal backslash.
                ' Any exception in this block is swallowed by the empty Catch, so a problem with
                ' the images never stops the rest of the setup.
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                Me.tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                Me.tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            ' Applies tooltips to the toolbar once its buttons have been configured.
            tlbMain.NTSSetToolTip()

            dTabRegNum.Columns.Add("cod", GetType(String))
            dTabRegNum.Columns.Add("val", GetType(String))

            ' Register types offered for the tb_numtipo column. oApp.Tr takes the form, a numeric
            ' key and default text, and returns the caption, so the displayed words can change
            ' while the stored code stays "RO", "RH", "SO" or "SH".
            dTabRegNum.Rows.Add(New Object() {"RO", oApp.Tr(Me, 128358937110704245, "RDA Acquisto")})
            dTabRegNum.Rows.Add(New Object() {"RH", oApp.Tr(Me, 128358937077768411, "RDA Lavorazione")})
            dTabRegNum.Rows.Add(New Object() {"SO", oApp.Tr(Me, 128358937164556675, "RDO Acquisto")})
            dTabRegNum.Rows.Add(New Object() {"SH", oApp.Tr(Me, 128780435902312031, "RDO Lavorazione")})

            dTabStatoNum.Columns.Add("cod", GetType(String))
            dTabStatoNum.Columns.Add("val", GetType(String))

            ' Register kinds for the xx_tipo column, with five codes A, V, C, T and S. Captions
            ' differ from the next table even where codes match; for example, "T" reads "In
            ' sospensione" here.
            dTabStatoNum.Rows.Add(New Object() {"A", oApp.Tr(Me, 128780435941749671, "Acquisti")})
            dTabStatoNum.Rows.Add(New Object() {"V", oApp.Tr(Me, 128358937235267257, "Vendite")})
            dTabStatoNum.Rows.Add(New Object() {"C", oApp.Tr(Me, 128358937291773285, "Corrispettivi")})
            dTabStatoNum.Rows.Add(New Object() {"T", oApp.Tr(Me, 128358937308319249, "In sospensione")})
            dTabStatoNum.Rows.Add(New Object() {"S", oApp.Tr(Me, 128358937330640691, "In sospensione acq.")})

            dTabFlagNum.Columns.Add("cod", GetType(String))
            dTabFlagNum.Columns.Add("val", GetType(String))

            ' Source for tb_numflag. It holds the same five letters as the previous table plus "N"
            ' for none, giving six rows. A stored "N" therefore only has a caption in this column.
            dTabFlagNum.Rows.Add(New Object() {"N", oApp.Tr(Me, 128358937372629977, "(Nessuno)")})
            dTabFlagNum.Rows.Add(New Object() {"A", oApp.Tr(Me, 128358937395107513, "Acquisti")})
            dTabFlagNum.Rows.Add(New Object() {"V", oApp.Tr(Me, 128358937417741143, "Vendite")})
            dTabFlagNum.Rows.Add(New Object() {"C", oApp.Tr(Me, 128358937438657739, "Corrispettivi")})
            dTabFlagNum.Rows.Add(New Object() {"T", oApp.Tr(Me, 128780437555419431, "Vendite in sosp.")})
            dTabFlagNum.Rows.Add(New Object() {"S", oApp.Tr(Me, 128358937471281385, "Acquisti in sosp.")})

            dTabTipoPagam.Columns.Add("cod", GetType(String))
            dTabTipoPagam.Columns.Add("val", GetType(String))

            ' Payment-type codes for xx_numserie are the strings "0" to "5", not numbers. The
            ' bound value must match as text, so a stored "3" shows the caption for "3".
            dTabTipoPagam.Rows.Add(New Object() {"0", oApp.Tr(Me, 128360730117105597, "(Nessuno)")})
            dTabTipoPagam.Rows.Add(New Object() {"1", oApp.Tr(Me, 128358937497192989, "Tratta")})
            dTabTipoPagam.Rows.Add(New Object() {"2", oApp.Tr(Me, 128358937515768175, "R.B. o RIBA")})
            dTabTipoPagam.Rows.Add(New Object() {"3", oApp.Tr(Me, 128358937561815905, "Rim.Diretta")})
            dTabTipoPagam.Rows.Add(New Object() {"4", oApp.Tr(Me, 128358937578517963, "Contanti")})
            dTabTipoPagam.Rows.Add(New Object() {"5", oApp.Tr(Me, 128358937620975531, "Accr.Bancario")})

            dTabMastro.Columns.Add("cod", GetType(String))
            dTabMastro.Columns.Add("val", GetType(String))

            ' Source for xx_numserie1. Here "0" means none and "A"/"V" are the two other choices,
            ' so this column mixes a digit code with letter codes.
            dTabMastro.Rows.Add(New Object() {"0", oApp.Tr(Me, 128360730077573841, "(Nessuno)")})
            dTabMastro.Rows.Add(New Object() {"A", oApp.Tr(Me, 128358937650789485, "Acquisti")})
            dTabMastro.Rows.Add(New Object() {"V", oApp.Tr(Me, 128358937667335449, "Vendite")})

            dTabTipoN.Columns.Add("cod", GetType(String))
            dTabTipoN.Columns.Add("val", GetType(String))

            ' CLN__STD.FRIENDLY picks between a full catalogue of numbering types and a reduced
            ' one. Every code in the reduced branch also appears in the full branch, so a stored
            ' code keeps its meaning in either mode. The reduced branch calls oApp.Tr with its own
            ' keys, so its captions are looked up separately.
            If CLN__STD.FRIENDLY = False Then

                ' Rows are added in caption order rather than code order. The list shows rows in
                ' the order they were added, so inserting a new type at the right alphabetical
                ' position keeps the list sorted for the user.
                dTabTipoN.Rows.Add(New Object() {"AD", oApp.Tr(Me, 128890048326622972, "Aree di download")})
                dTabTipoN.Rows.Add(New Object() {"C4", oApp.Tr(Me, 128365720797306354, "Assist. Attività da svolgere")})
                dTabTipoN.Rows.Add(New Object() {"C5", oApp.Tr(Me, 128365720844805746, "Assist. Attività eseguite")})
                dTabTipoN.Rows.Add(New Object() {"C3", oApp.Tr(Me, 128365720777306610, "Assist. Chiamate")})
                dTabTipoN.Rows.Add(New Object() {"C6", oApp.Tr(Me, 128365720745119522, "Assist. Contratti di assistenza")})
                dTabTipoN.Rows.Add(New Object() {"C2", oApp.Tr(Me, 128365720873242882, "Assist. Elenco ricambi")})
                dTabTipoN.Rows.Add(New Object() {"GP", oApp.Tr(Me, 128365720928710922, "Assist. Prepagati e monte-ore")})
                dTabTipoN.Rows.Add(New Object() {"C1", oApp.Tr(Me, 128365720898398810, "Assist. Problemi/soluzioni")})
                dTabTipoN.Rows.Add(New Object() {"G", oApp.Tr(Me, 128358938305916003, "Avanz.produzione")})
                dTabTipoN.Rows.Add(New Object() {"P2", oApp.Tr(Me, 128365692531730658, "Avv.parc./notula (par.)")})
                dTabTipoN.Rows.Add(New Object() {"Z", oApp.Tr(Me, 128358938004810677, "Bolle di mov. interna")})
                dTabTipoN.Rows.Add(New Object() {"T", oApp.Tr(Me, 128358938208669441, "Carico da produzione")})
                dTabTipoN.Rows.Add(New Object() {"CC", oApp.Tr(Me, 128358937687003293, "Clienti")})
                dTabTipoN.Rows.Add(New Object() {"V1", oApp.Tr(Me, 128358992437910357, "Codice pacco")})
                dTabTipoN.Rows.Add(New Object() {"CL", oApp.Tr(Me, 128358938491823957, "Collaudi")})
                dTabTipoN.Rows.Add(New Object() {"PR", oApp.Tr(Me, 128365720957148058, "Comm. Sempl. Preventivi Commessa semplice")})
                dTabTipoN.Rows.Add(New Object() {"CQ", oApp.Tr(Me, 128358938458263747, "Configurat.per articolo")})
                dTabTipoN.Rows.Add(New Object() {"CP", oApp.Tr(Me, 128358938417679307, "Configurat.per famiglia")})
                dTabTipoN.Rows.Add(New Object() {"P3", oApp.Tr(Me, 128365692550636666, "Corrispettivi (parc.)")})
                dTabTipoN.Rows.Add(New Object() {"C", oApp.Tr(Me, 128358937990606123, "Corrispettivi emessi")})
                dTabTipoN.Rows.Add(New Object() {"C7", oApp.Tr(Me, 128365720678245378, "CRM Attività")})
                dTabTipoN.Rows.Add(New Object() {"C8", oApp.Tr(Me, 128365720659964362, "CRM Leads")})
                dTabTipoN.Rows.Add(New Object() {"C9", oApp.Tr(Me, 128365720695276410, "CRM Opportunità")})
                dTabTipoN.Rows.Add(New Object() {"B", oApp.Tr(Me, 128358937931446497, "D.D.T. emessi")})
                dTabTipoN.Rows.Add(New Object() {"M", oApp.Tr(Me, 128358937947836367, "D.D.T. ricevuti")})
                dTabTipoN.Rows.Add(New Object() {"DI", oApp.Tr(Me, 128358938155753576, "Dichiarazioni d'intento")})
                dTabTipoN.Rows.Add(New Object() {"DA", oApp.Tr(Me, 128358938155753575, "Distinte")})
                dTabTipoN.Rows.Add(New Object() {"P1", oApp.Tr(Me, 128365692507824714, "Fatture (parcellazione)")})
                dTabTipoN.Rows.Add(New Object() {"A", oApp.Tr(Me, 128358937870257649, "Fatture emesse")})
                dTabTipoN.Rows.Add(New Object() {"S", oApp.Tr(Me, 128358938381933781, "Fatture ricev.fiscali")})
                dTabTipoN.Rows.Add(New Object() {"L", oApp.Tr(Me, 128358937883213451, "Fatture ricevute")})
                dTabTipoN.Rows.Add(New Object() {"AF", oApp.Tr(Me, 128890048341662524, "File delle aree di download")})
                dTabTipoN.Rows.Add(New Object() {"FF", oApp.Tr(Me, 128358937701051753, "Fornitori")})
                dTabTipoN.Rows.Add(New Object() {"X", oApp.Tr(Me, 128358938190562537, "Imp.di trasferimento")})
                dTabTipoN.Rows.Add(New Object() {"R", oApp.Tr(Me, 128358937771450147, "Impegni clienti")})
                dTabTipoN.Rows.Add(New Object() {"VV", oApp.Tr(Me, 128358938546925139, "Impegni Clienti aperti")})
                dTabTipoN.Rows.Add(New Object() {"Y", oApp.Tr(Me, 128358938041336673, "Impegni produzione")})
                dTabTipoN.Rows.Add(New Object() {"#", oApp.Tr(Me, 128358938598436159, "Impegni su commessa")})
                dTabTipoN.Rows.Add(New Object() {"PK", oApp.Tr(Me, 128358992472875413, "Lista Picking")})
                dTabTipoN.Rows.Add(New Object() {"W", oApp.Tr(Me, 128358938179323769, "Note di prelievo")})
                dTabTipoN.Rows.Add(New Object() {"RO", oApp.Tr(Me, 128358938585324263, "Numer. RDA/RDO")})
                dTabTipoN.Rows.Add(New Object() {"AA", oApp.Tr(Me, 128358938472780489, "Numerazioni articolo")})
                dTabTipoN.Rows.Add(New Object() {"MA", oApp.Tr(Me, 128358992394828413, "Numerazione attività")})
                dTabTipoN.Rows.Add(New Object() {"TP", oApp.Tr(Me, 128358992377814167, "Numerazione attività da svolgere")})
                dTabTipoN.Rows.Add(New Object() {"SM", oApp.Tr(Me, 128358938351963733, "Numerazioni RSM")})
                dTabTipoN.Rows.Add(New Object() {"CP2", oApp.Tr(Me, 128358990046550277, "N°configuratore di prodotto")})
                dTabTipoN.Rows.Add(New Object() {"CQ2", oApp.Tr(Me, 128358990089788315, "N°contratti quadro")})
                dTabTipoN.Rows.Add(New Object() {"DT", oApp.Tr(Me, 128358990062940147, "N°documenti associati ai task")})
                dTabTipoN.Rows.Add(New Object() {"FL", oApp.Tr(Me, 128358990017204605, "N°flussi finanziari")})
                dTabTipoN.Rows.Add(New Object() {"BC", oApp.Tr(Me, 128358989866417801, "N°progressivi barcode")})
                dTabTipoN.Rows.Add(New Object() {"BG", oApp.Tr(Me, 129992634376704410, "N°progressivi barcode Gift Card")})
                dTabTipoN.Rows.Add(New Object() {"CE", oApp.Tr(Me, 128358989939001511, "N°progressivi cespiti")})
                dTabTipoN.Rows.Add(New Object() {"CO", oApp.Tr(Me, 128780436251171471, "N°progressivi commesse C.A.")})
                dTabTipoN.Rows.Add(New Object() {"OP", oApp.Tr(Me, 128358989745757139, "N°progressivi liste di produzione")})
                dTabTipoN.Rows.Add(New Object() {"LO", oApp.Tr(Me, 128780436286244471, "N°progressivi lotti")})
                dTabTipoN.Rows.Add(New Object() {"PA", oApp.Tr(Me, 128358989713913963, "N°progressivi movimenti di C.A.")})
                dTabTipoN.Rows.Add(New Object() {"OO", oApp.Tr(Me, 128358989807258175, "N°progressivi oggetti ole")})
                dTabTipoN.Rows.Add(New Object() {"OL", oApp.Tr(Me, 128358989760273881, "N°progressivi proposte d'ordine")})
                dTabTipoN.Rows.Add(New Object() {"RT", oApp.Tr(Me, 128358989914182565, "N°progressivi ritenute")})
                dTabTipoN.Rows.Add(New Object() {"IC", oApp.Tr(Me, 128358989956015757, "N°progressivi transazioni intracomunitarie")})
                dTabTipoN.Rows.Add(New Object() {"MT", oApp.Tr(Me, 128358990031565253, "N°matricole")})
                dTabTipoN.Rows.Add(New Object() {"MF", oApp.Tr(Me, 128358990000502547, "N°movimenti finanziari previsti")})
                dTabTipoN.Rows.Add(New Object() {"OG", oApp.Tr(Me, 128358990075895949, "N°progressivo organigramma")})
                dTabTipoN.Rows.Add(New Object() {"SP", oApp.Tr(Me, 128358990103368493, "N°schemi di commessa")})
                dTabTipoN.Rows.Add(New Object() {"EL", oApp.Tr(Me, 128358989985205335, "N°ultimo elenco intracomunitario presentato")})
                dTabTipoN.Rows.Add(New Object() {"!", oApp.Tr(Me, 128365692574542610, "Offerte (CRM)")})
                dTabTipoN.Rows.Add(New Object() {"$", oApp.Tr(Me, 128358938533344961, "Ordini Forn.aperti")})
                dTabTipoN.Rows.Add(New Object() {"O", oApp.Tr(Me, 128358937845282609, "Ordini fornitori")})
                dTabTipoN.Rows.Add(New Object() {"H", oApp.Tr(Me, 128358938054604663, "Ordini produzione")})
                dTabTipoN.Rows.Add(New Object() {"V", oApp.Tr(Me, 128358938403943035, "Packing List")})
                dTabTipoN.Rows.Add(New Object() {"Q", oApp.Tr(Me, 128358937858394505, "Preventivi")})
                dTabTipoN.Rows.Add(New Object() {"ID", oApp.Tr(Me, 129706806492909189, "Progressivo incassi differiti")})
                dTabTipoN.Rows.Add(New Object() {"IM", oApp.Tr(Me, 128358992409032967, "Progressivo interessi di mora")})
                dTabTipoN.Rows.Add(New Object() {"F4", oApp.Tr(Me, 128358992422769239, "Progressivo F24")})
                dTabTipoN.Rows.Add(New Object() {"PD", oApp.Tr(Me, 128365692598761050, "Prot. docum. PM")})
                dTabTipoN.Rows.Add(New Object() {"P", oApp.Tr(Me, 128358938094564727, "Protocolli acq/vend")})
                dTabTipoN.Rows.Add(New Object() {"NC", oApp.Tr(Me, 128358938505872417, "Rapp.non conformità")})
                dTabTipoN.Rows.Add(New Object() {"F", oApp.Tr(Me, 128358938367104851, "Ricevute fiscali")})
                dTabTipoN.Rows.Add(New Object() {"EA", oApp.Tr(Me, 128358938110486315, "Scadenze")})
                dTabTipoN.Rows.Add(New Object() {"U", oApp.Tr(Me, 128358938271419229, "Scarico a produzione")})
                dTabTipoN.Rows.Add(New Object() {"SA", oApp.Tr(Me, 129820598807056163, "Sottoconti CA")})
                dTabTipoN.Rows.Add(New Object() {"AP", oApp.Tr(Me, 128358992349873341, "Ultima anagrafica percipiente")})
                dTabTipoN.Rows.Add(New Object() {"UC", oApp.Tr(Me, 128873912490485670, "Unità di carico")})
            Else
                ' Reduced catalogue with 19 entries. Adding a type here without also adding it to
                ' the full branch would break the rule that reduced codes are a subset.
                dTabTipoN.Rows.Add(New Object() {"Z", oApp.Tr(Me, 130148275537319179, "Bolle di mov. interna")})
                dTabTipoN.Rows.Add(New Object() {"CC", oApp.Tr(Me, 130148275560073959, "Clienti")})
                dTabTipoN.Rows.Add(New Object() {"C", oApp.Tr(Me, 130148275598073465, "Corrispettivi emessi")})
                dTabTipoN.Rows.Add(New Object() {"B", oApp.Tr(Me, 130148275615554605, "D.D.T. emessi")})
                dTabTipoN.Rows.Add(New Object() {"M", oApp.Tr(Me, 130148275632723233, "D.D.T. ricevuti")})
                dTabTipoN.Rows.Add(New Object() {"DA", oApp.Tr(Me, 130148275660986037, "Distinte")})
                dTabTipoN.Rows.Add(New Object() {"A", oApp.Tr(Me, 130148275695362357, "Fatture emesse")})
                dTabTipoN.Rows.Add(New Object() {"S", oApp.Tr(Me, 130148275712736071, "Fatture ricev.fiscali")})
                dTabTipoN.Rows.Add(New Object() {"L", oApp.Tr(Me, 130148275729728911, "Fatture ricevute")})
                dTabTipoN.Rows.Add(New Object() {"FF", oApp.Tr(Me, 130148275756517049, "Fornitori")})
                dTabTipoN.Rows.Add(New Object() {"R", oApp.Tr(Me, 130148275773187611, "Impegni clienti")})
                dTabTipoN.Rows.Add(New Object() {"SM", oApp.Tr(Me, 130148275794252873, "Numerazioni RSM")})
                dTabTipoN.Rows.Add(New Object() {"BC", oApp.Tr(Me, 130148275810845307, "N°progressivi barcode")})
                dTabTipoN.Rows.Add(New Object() {"O", oApp.Tr(Me, 130148275830826543, "Ordini fornitori")})
                dTabTipoN.Rows.Add(New Object() {"ID", oApp.Tr(Me, 130245676923228033, "Progressivo incassi differiti")})
                dTabTipoN.Rows.Add(New Object() {"Q", oApp.Tr(Me, 130148275848913175, "Preventivi")})
                dTabTipoN.Rows.Add(New Object() {"P", oApp.Tr(Me, 130148275865271225, "Protocolli acq/vend")})
                dTabTipoN.Rows.Add(New Object() {"F", oApp.Tr(Me, 130148275881521849, "Ricevute fiscali")})
                dTabTipoN.Rows.Add(New Object() {"EA", oApp.Tr(Me, 130148275903241433, "Scadenze")})
            End If

            ' Moves every row from the Added state to Unchanged, so the bound table reports no
            ' pending changes.
            dTabTipoN.AcceptChanges()
            ' DisplayMember and ValueMember are set before DataSource, so the list uses "val" for
            ' text and "cod" for SelectedValue as soon as it binds.
            liTipo.DisplayMember = "val"
            liTipo.ValueMember = "cod"
            liTipo.DataSource = dTabTipoN
            ' Clears the selection that binding makes. The form therefore opens with no numbering
            ' type chosen and no dependent data loaded.
            liTipo.SelectedIndex = -1
            ' The handler is attached only after binding and the reset to -1. The selection
            ' changes caused by setting DataSource and SelectedIndex therefore do not call
            ' liTipo_SelectedIndexChanged; the first call comes from a real user choice.
            AddHandler liTipo.SelectedIndexChanged, AddressOf Me.liTipo_SelectedIndexChanged

            '*TAB NUMERAZIONI SOTTOCONTI
            grvDati.NTSSetParam(oMenu, oApp.Tr(Me, 128308575133593750, "Griglia Numerazioni Sottoconti"))
            ' Combo columns receive a table plus the names of its display column ("val") and value
            ' column ("cod"). The stored cell holds the code and the grid shows the matching
            ' caption; a code missing from the table has no caption to show.
            tb_numtipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128308691861406250, "Tipo"), dTabRegNum, "val", "cod")
            ' Two series columns, tb_numserie and xx_numserie2, share the length limit SerieMaxLen
            ' with tb_alfpro further down. The limit is defined in one place and used by all
            ' three.
            tb_numserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129706806928709955, "Serie"), SerieMaxLen, False)
            xx_numserie.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128780436410792591, "Tipo Pagamento"), dTabTipoPagam, "val", "cod")
            xx_numserie1.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128780436597380951, "Tipo"), dTabMastro, "val", "cod")
            ' Table-backed text columns receive a numeric argument (99 here, 1 for the article
            ' code). Change it only together with whatever consumes it.
            xx_codfam.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128308900587812500, "Codice Famiglia"), 99, False)
            xx_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128308900626875000, "Codice Articolo"), 1, False)
            xx_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128308655075000000, "Tipo registro"), dTabStatoNum, "val", "cod")
            ' Numeric columns each receive a format string "0" and a numeric argument that differs
            ' per column (3, 5, 9, 6, 8 below). Keep each pair together when editing a column.
            xx_num.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128308654461562500, "Numero Registro"), "0", 3)
            xx_mastro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128332792496250000, "Mastro"), 202)
            tb_numcodl.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128308575180468750, "Anno"), "0", 5)
            xx_numcodl.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128780436866118071, "Descrizione"), 100)
            tb_numprog.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128308575241250000, "N°Pro."), "0", 9)
            tb_numprog2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128308575268437500, "N°Ult.Tr."), "0", 6)
            ' The two date columns share the same setup call. Each receives a caption and False as
            ' its last argument.
            tb_numdata.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128308575336406250, "Data Ult.Em."), False)
            tb_numdata2.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128308575385937500, "Data Ult.Tr."), False)
            tb_numflag.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128308575408593750, "Tipo Registr."), dTabFlagNum, "val", "cod")
            tb_numval.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128308575433750000, "N°Reg.IVA"), "0", 8)
            xx_numserie2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128360475488447727, "Serie"), SerieMaxLen, False)
            ' The root code column is limited by CodartMaxLen rather than SerieMaxLen. It
            ' therefore follows the article-code length, not the series length.
            xx_codroot.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128780460635170745, "Codice Root"), CodartMaxLen, False)
            ' The protocol series and note columns pass True as the final argument, while the
            ' other string columns above pass False or omit it. The differing flag is the only
            ' setup distinction between them.
            tb_alfpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129945193706693250, "Serie protocollo"), SerieMaxLen, True)
            tb_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130511135036040605, "Note"), 255, True)

            ' Frame captions are translated through the same oApp.Tr call as the lookup captions.
            fmTipo.Text = oApp.Tr(Me, 128308575471093750, "Tipo numerazione")
            fmNumerazioni.Text = oApp.Tr(Me, 128308575496875000, "Numeratori")

            ' liTipo gets its caption only here, after its data source and handler were set above.
            liTipo.NTSSetParam(oApp.Tr(Me, 128358692847117231, "Tipo numerazione"))

            ' The grid starts with deleting, inserting and updating all disallowed. A new column
            ' or handler should not assume any of the three is enabled by this method.
            grvDati.NTSAllowDelete = False
            grvDati.NTSAllowInsert = False
            grvDati.NTSAllowUpdate = False

            ' The script hook runs after all standard setup, so a script sees fully configured
            ' controls. It sits inside the Try, so an exception it raises is reported by the same
            ' handler as the built-in steps.
            Me.NTSScriptExec("InitControls", Me, Nothing) 'Evento del programmatore
        Catch ex As Exception
            ' CLN__STD.GestError receives the exception, the form, oApp.InfoError and
            ' oApp.ErrorLogFile. After it returns, execution continues to the closing
            ' InitControlsBeginEndInit call with any remaining setup steps skipped.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' Closes the bracket opened at the top. Being outside the Try, it runs on both the success
        ' and the failure path.
        InitControlsBeginEndInit(Me, True)
    End Sub
End Class
