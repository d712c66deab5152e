' Builds and links the working tables of a document body inside a DataSet. Nufe_CreaCorpoDoc and
' Nufe_CreaIvaDoc rebuild the empty MOVMAG and DATIIVA tables and subscribe column-change
' handlers. Nufe_AggiungiRigaCorpo then fills MOVMAG from order rows in MOVORD and links them to
' FEMOVMAG rows. Each link is written on both sides: FEMOVMAG.xx_feidcoll lists MOVMAG mm_riga
' values, and MOVMAG.xx_idcoll lists FEMOVMAG xx_feriga values, both separated by ';'.
' Nufe_CancellaCollegamento removes one row's links from both sides, and Nufe_CorreggiCollegamenti
' removes repeated entries that the append logic can leave behind.
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL

    Inherits CLEMGDOCU

    'RIFERIMENTO DATASET PER LA PARTE DATIIVA-MOVMAG------------------------------------------
    'Se -1 riporta anche tutte le altre righe dell'ordine collegato

    '****************************************************************************************************
    '   Aggiunge una nuova riga alla tabella MOVMAG prendendo le info dagli altri parametri e 
    '   dalla riga d'ordine.
    '****************************************************************************************************
    Public Overridable Function Nufe_AggiungiRigaCorpo(ByRef dsOut As DataSet, ByVal dtrFemovmag As DataRow, ByVal dtrMovord As DataRow, ByVal bRigaScollegata As Boolean) As Boolean

        ' Any exception goes to GestErr; if that returns, control falls off the end of the
        ' function, which then returns the Boolean default False.
        Try
            'SE IN CC no s può collegare una riga MOVMAG a piu di una riga di FEMOVMAG, 
            'FACCIO LA STESSA COSA QUINDI NELLE DUE CLASSI
            Dim dtrMovmag() As DataRow = Nothing
            Dim dtrMo() As DataRow = Nothing
            Dim nNewRow As Integer = 0


            ' Finds MOVMAG rows already tied to this exact order line through the five order keys.
            ' String keys are quoted through CStrSQL and numeric keys pass through NTSCInt, so the
            ' filter expression stays well formed.
            dtrMovmag = dsOut.Tables("MOVMAG").Select("mm_ortipo = " _
                                    & CStrSQL(NTSCStr(dtrMovord("mo_tipork"))) _
                                    & " And mm_oranno = " & NTSCInt(dtrMovord("mo_anno")) _
                                    & " And mm_orserie = " & CStrSQL(NTSCStr(dtrMovord("mo_serie"))) _
                                    & " And mm_ornum = " & NTSCInt(dtrMovord("mo_numord")) _
                                    & " And mm_orriga = " & NTSCInt(dtrMovord("mo_riga")))

            'SE NON TROVA RIGHE COLLEGATE ALLORA LA AGGIUNGO
            If dtrMovmag.Length = 0 Then
                ' A new line number is the highest existing mm_riga plus one. For example, rows 1,
                ' 2 and 5 give 6, and an empty table gives 1.
                nNewRow = 1

                'Calcolo l'ultimo entry sulla base del numero di riga che esiste comunque sempre
                dtrMo = dsOut.Tables("MOVMAG").Select("", "mm_riga DESC")
                ' The Select with an empty filter sorted "mm_riga DESC" puts the largest line
                ' number at index 0.
                If dtrMo.Length > 0 Then
                    nNewRow = nNewRow + NTSCInt(dtrMo(0)("mm_riga"))
                End If

                ' Rows.Add() with no values creates a row with default column values, appends it
                ' and returns it, so the With block fills the row that is already in the table.
                With dsOut.Tables("MOVMAG").Rows.Add()

                    .Item("xx_selriga") = "N"
                    .Item("mm_riga") = nNewRow
                    .Item("mm_codart") = dtrMovord("mo_codart")
                    .Item("mm_fase") = dtrMovord("mo_fase")
                    .Item("mm_desart") = dtrMovord("mo_descr")
                    .Item("mm_ump") = dtrMovord("mo_ump")
                    .Item("mm_quant") = dtrMovord("mo_quant")
                    .Item("mm_unmis") = dtrMovord("mo_unmis")
                    .Item("mm_colli") = dtrMovord("mo_colli")

                    ' This is the quantity still to be processed, ordered minus already evaded.
                    ' For example, mo_quant 10 and mo_quaeva 4 give 6.
                    .Item("mm_quadaeva") = NTSCDec(dtrMovord("mo_quant")) - NTSCDec(dtrMovord("mo_quaeva"))

                    'Carica i campi che seguono nell'ordine stabilito.
                    .Item("mm_prezzo") = dtrMovord("mo_prezzo")

                    ' mm_prztot and xx_valoreriga both start from the order's mo_valoremm, so they
                    ' hold the same value until the line total is edited.
                    .Item("mm_prztot") = dtrMovord("mo_valoremm")
                    .Item("xx_valoreriga") = dtrMovord("mo_valoremm")

                    ' The order's mo_valore is kept apart from the line value, together with the
                    ' original quantity and price below, so later edits can be compared with the
                    ' order.
                    .Item("xx_valoreres") = dtrMovord("mo_valore")

                    .Item("xx_qtaord") = dtrMovord("mo_quant")
                    .Item("xx_przord") = dtrMovord("mo_prezzo")

                    .Item("mm_codiva") = dtrMovord("mo_codiva")

                    .Item("mm_scont1") = dtrMovord("mo_scont1")
                    .Item("mm_scont2") = dtrMovord("mo_scont2")
                    .Item("mm_scont3") = dtrMovord("mo_scont3")
                    .Item("mm_scont4") = dtrMovord("mo_scont4")
                    .Item("mm_scont5") = dtrMovord("mo_scont5")
                    .Item("mm_scont6") = dtrMovord("mo_scont6")
                    .Item("mm_stasino") = dtrMovord("mo_stasino")

                    ' These five fields are the same keys matched by the Select above. Once they
                    ' are written, a second call for the same order line finds this row and goes
                    ' to the linking branch instead of adding a duplicate.
                    .Item("mm_ortipo") = dtrMovord("mo_tipork")
                    .Item("mm_oranno") = dtrMovord("mo_anno")
                    .Item("mm_orserie") = dtrMovord("mo_serie")
                    .Item("mm_ornum") = dtrMovord("mo_numord")
                    .Item("mm_orriga") = dtrMovord("mo_riga")

                    'Riga di default
                    .Item("mm_salcon") = "S" 'Aggiunto in Ds in Classe CLEVEBOLL

                    'Conto acquisti
                    .Item("xx_conto") = dtrMovord("xx_conto")

                    'Tipo bene o servizio
                    .Item("xx_tipobf") = dtrMovord("xx_tipobf")

                    'Item per default hanno bcolor bianco'
                    .Item("backcolor_xx_idcoll") = -1
                    ' The value -1 in the backcolor_ columns marks the default background colour.
                    .Item("backcolor_mm_riga") = -1
                    .Item("backcolor_mm_prztot") = -1

                    ' When the row is linked, xx_feidcoll on the FEMOVMAG row is overwritten with
                    ' the new mm_riga rather than appended to. The MOVMAG side gets the FEMOVMAG
                    ' xx_feriga, with ';' added only when the existing text is not blank.
                    If bRigaScollegata = False Then
                        'Sostituisco il collegamento precedente
                        dtrFemovmag("xx_feidcoll") = .Item("mm_riga")
                        .Item("xx_idcoll") = NTSCStr(.Item("xx_idcoll")) & _
                            IIf(NTSCStr(.Item("xx_idcoll")).Trim = "", "", ";") & _
                             NTSCStr(dtrFemovmag("xx_feriga"))
                    Else
                        'Devo pulire il collegamento precedente
                        .Item("xx_idcoll") = ""

                    End If

                End With


            Else
                ' Existing rows only get new links; an unlinked request changes nothing here.
                ' Every matching MOVMAG row is linked in both directions.
                If bRigaScollegata = False Then
                    'Devo aggiungere riga collegata
                    For nR As Integer = 0 To dtrMovmag.Length - 1

                        'Riferimento bidirezionale
                        'Se più collegamenti inserisco carattere (;)
                        dtrFemovmag("xx_feidcoll") = NTSCStr(dtrFemovmag("xx_feidcoll")) & _
                             IIf(NTSCStr(dtrFemovmag("xx_feidcoll")).Trim = "", "", ";") & _
                             NTSCStr(dtrMovmag(nR)("mm_riga"))

                        ' Appending does not check for an entry already present, so calling twice
                        ' for the same pair can give "4;4". Nufe_CorreggiCollegamenti collapses
                        ' such repeats.
                        dtrMovmag(nR)("xx_idcoll") = NTSCStr(dtrMovmag(nR)("xx_idcoll")) & _
                             IIf(NTSCStr(dtrMovmag(nR)("xx_idcoll")).Trim = "", "", ";") & _
                             NTSCStr(dtrFemovmag("xx_feriga"))

                    Next
                End If
            End If

            ' With this option and a linked request, every other line of the same order is also
            ' brought into MOVMAG. These extra rows are added without links.
            If nRiportaTutteRigheOrd_FE = -1 Then
                If bRigaScollegata = False Then

                    Dim dtrMovord1() As DataRow

                    ' The filter leaves out mo_riga, so it selects every line of the order with
                    ' the same type, year, series and number as dtrMovord.
                    dtrMovord1 = dsOut.Tables("MOVORD").Select("mo_tipork = " _
                                        & CStrSQL(NTSCStr(dtrMovord("mo_tipork"))) _
                                        & " And mo_anno = " & NTSCInt(dtrMovord("mo_anno")) _
                                        & " And mo_serie = " & CStrSQL(NTSCStr(dtrMovord("mo_serie"))) _
                                        & " And mo_numord = " & NTSCInt(dtrMovord("mo_numord")))
                    ' The originating line already has a MOVMAG row from the step above, so its
                    ' lookup below finds a match and it is not added again.
                    For Each rMo As DataRow In dtrMovord1

                        Dim dtrMovmag1() As DataRow

                        ' This uses the same five-key match as the first lookup, so order lines
                        ' that already have a MOVMAG row are skipped.
                        dtrMovmag1 = dsOut.Tables("MOVMAG").Select("mm_ortipo = " _
                                                & CStrSQL(NTSCStr(rMo("mo_tipork"))) _
                                                & " And mm_oranno = " & NTSCInt(rMo("mo_anno")) _
                                                & " And mm_orserie = " & CStrSQL(NTSCStr(rMo("mo_serie"))) _
                                                & " And mm_ornum = " & NTSCInt(rMo("mo_numord")) _
                                                & " And mm_orriga = " & NTSCInt(rMo("mo_riga")))

                        'SE NON TROVA RIGHE COLLEGATE ALLORA LA AGGIUNGO
                        If dtrMovmag1.Length = 0 Then
                            nNewRow = 1

                            'Calcolo l'ultimo entry sulla base del numero di riga che esiste comunque sempre
                            dtrMo = dsOut.Tables("MOVMAG").Select("", "mm_riga DESC")
                            ' The highest mm_riga is read again on each pass, so rows added
                            ' earlier in this loop are counted. For example, if the maximum is 6,
                            ' the next two added rows get 7 and 8.
                            If dtrMo.Length > 0 Then
                                nNewRow = nNewRow + NTSCInt(dtrMo(0)("mm_riga"))
                            End If

                            ' Rows added for sibling order lines copy every value from rMo, the
                            ' current order line, not from dtrMovord.
                            With dsOut.Tables("MOVMAG").Rows.Add()

                                .Item("xx_selriga") = "N"
                                .Item("mm_riga") = nNewRow
                                .Item("mm_codart") = rMo("mo_codart")
                                .Item("mm_desart") = rMo("mo_descr")
                                .Item("mm_ump") = rMo("mo_ump")
                                .Item("mm_quant") = dtrMovord("mo_quant")
                                .Item("mm_unmis") = rMo("mo_unmis")
                                .Item("mm_colli") = rMo("mo_colli")
                                ' This assignment comes last, so the quantity kept in mm_quant is
                                ' the current order line's mo_quant.
                                .Item("mm_quant") = rMo("mo_quant")
                                .Item("mm_quadaeva") = NTSCDec(rMo("mo_quant")) - NTSCDec(rMo("mo_quaeva"))

                                'Carica i campi che seguono nell'ordine stabilito.
                                .Item("mm_prezzo") = rMo("mo_prezzo")

                                .Item("mm_prztot") = rMo("mo_valoremm")
                                .Item("xx_valoreriga") = rMo("mo_valoremm")

                                .Item("xx_valoreres") = rMo("mo_valore")

                                .Item("xx_qtaord") = rMo("mo_quant")
                                .Item("xx_przord") = rMo("mo_prezzo")

                                .Item("mm_codiva") = rMo("mo_codiva")

                                .Item("mm_scont1") = rMo("mo_scont1")
                                .Item("mm_scont2") = rMo("mo_scont2")
                                .Item("mm_scont3") = rMo("mo_scont3")
                                .Item("mm_scont4") = rMo("mo_scont4")
                                .Item("mm_scont5") = rMo("mo_scont5")
                                .Item("mm_scont6") = rMo("mo_scont6")
                                .Item("mm_stasino") = rMo("mo_stasino")

                                .Item("mm_ortipo") = rMo("mo_tipork")
                                .Item("mm_oranno") = rMo("mo_anno")
                                .Item("mm_orserie") = rMo("mo_serie")
                                .Item("mm_ornum") = rMo("mo_numord")
                                .Item("mm_orriga") = rMo("mo_riga")

                                'Riga di default
                                .Item("mm_salcon") = "S"

                                'Item per default hanno bcolor bianco'
                                .Item("backcolor_xx_idcoll") = -1
                                .Item("backcolor_mm_riga") = -1
                                .Item("backcolor_mm_prztot") = -1

                                'Devo pulire il collegamento precedente
                                .Item("xx_idcoll") = ""
                            End With

                        End If
                    Next

                End If
            End If

            ' Commits every pending change in the DataSet, so all rows, including those just
            ' added, end in the Unchanged state.
            dsOut.AcceptChanges()

            Return True

        Catch ex As Exception
            ' Falls through to the default False return after reporting the error.
            GestErr(ex, Me, "")
        End Try

    End Function

    '****************************************************************************************************
    '   Aggiungo al dataset out la tabella MOVMAG e collego gli eventi di modifica
    '   delle colonne.
    '****************************************************************************************************
    Public Overridable Function Nufe_CreaCorpoDoc(ByRef dsOut As DataSet) As Boolean

        ' Returns True after rebuilding the table; on an exception it returns False once GestErr
        ' has handled it.
        Try
            ' Removing any existing MOVMAG table means each call starts from an empty table with
            ' this exact schema, and every earlier row and link is lost.
            If dsOut.Tables.Contains("MOVMAG") Then
                dsOut.Tables.Remove("MOVMAG")
            End If
            ' Commits pending changes on the remaining tables before the new table is added.
            dsOut.AcceptChanges()

            ' Column names must match the names used by Nufe_AggiungiRigaCorpo, because
            ' DataRow.Item raises an exception for a column that does not exist.
            With dsOut.Tables.Add("MOVMAG")
                .Columns.Add("xx_selriga", GetType(System.String))
                .Columns.Add("mm_riga", GetType(System.Int32))
                .Columns.Add("mm_codart", GetType(System.String))
                .Columns.Add("mm_fase", GetType(System.Int32))
                .Columns.Add("mm_desart", GetType(System.String))
                .Columns.Add("mm_ump", GetType(System.String))
                .Columns.Add("mm_quant", GetType(System.Decimal))
                .Columns.Add("mm_unmis", GetType(System.String))
                .Columns.Add("mm_colli", GetType(System.Decimal))
                .Columns.Add("mm_quadaeva", GetType(System.Decimal))
                .Columns.Add("mm_prezzo", GetType(System.Decimal))
                .Columns.Add("mm_prztot", GetType(System.Decimal))
                .Columns.Add("mm_codiva", GetType(System.Int32))
                .Columns.Add("xx_codiva", GetType(System.String))
                .Columns.Add("xx_aliq", GetType(System.Decimal))
                .Columns.Add("mm_scont1", GetType(System.Decimal))
                .Columns.Add("mm_scont2", GetType(System.Decimal))
                .Columns.Add("mm_scont3", GetType(System.Decimal))
                .Columns.Add("mm_scont4", GetType(System.Decimal))
                .Columns.Add("mm_scont5", GetType(System.Decimal))
                .Columns.Add("mm_scont6", GetType(System.Decimal))
                .Columns.Add("mm_stasino", GetType(System.String))
                .Columns.Add("mm_ortipo", GetType(System.String))
                .Columns.Add("mm_oranno", GetType(System.Int32))
                .Columns.Add("mm_orserie", GetType(System.String))
                .Columns.Add("mm_ornum", GetType(System.Int32))
                .Columns.Add("mm_orriga", GetType(System.Int32))
                .Columns.Add("mm_salcon", GetType(System.String))
                .Columns.Add("mm_lotto", GetType(System.Int32))                         'Lotto di magazzino
                .Columns.Add("mm_commeca", GetType(System.Int32))                         'Commessa
                .Columns.Add("mm_ubicaz", GetType(System.String))                       'Ubicazione
                ' xx_idcoll holds the ';'-separated xx_feriga values of the linked FEMOVMAG rows.
                ' It is a String so that it can hold more than one link.
                .Columns.Add("xx_idcoll", GetType(System.String))
                .Columns.Add("xx_conto", GetType(System.Int32))         'utilizzo per DDT acquisto
                .Columns.Add("xx_tipobf", GetType(System.Int32))         'utilizzo per DDT acquisto
                'backcolor value che colora'
                .Columns.Add("backcolor_xx_idcoll", GetType(System.Int32))   'id collegamento
                ' These Int32 colour columns are set to -1 for each new row in
                ' Nufe_AggiungiRigaCorpo.
                .Columns.Add("backcolor_mm_riga", GetType(System.Int32))   'id collegamento
                .Columns.Add("backcolor_mm_prztot", GetType(System.Int32))   'colora il prezzo della riga di diverso colore se lo cambio'
                .Columns.Add("xx_valoreriga", GetType(System.Decimal))
                .Columns.Add("xx_valoreres", GetType(System.Decimal))
                .Columns.Add("xx_qtaord", GetType(System.Decimal))
                .Columns.Add("xx_przord", GetType(System.Decimal))
            End With

            ' The handlers are attached to the MOVMAG table of dsSharedNufe, so that table must
            ' exist when these lines run. They reach the new table only if dsSharedNufe is the
            ' DataSet passed in as dsOut.
            AddHandler dsSharedNufe.Tables("MOVMAG").ColumnChanging, AddressOf Nufe_BeforeColUpdate_MOVMAG
            AddHandler dsSharedNufe.Tables("MOVMAG").ColumnChanged, AddressOf Nufe_AfterColUpdate_MOVMAG

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function


    ''' <summary>
    ''' Rebuilds an empty DATIIVA table holding VAT code, description, rate, taxable amount and tax,
    ''' in the same way Nufe_CreaCorpoDoc rebuilds MOVMAG. Existing DATIIVA rows are lost.
    ''' </summary>
    Public Overridable Function Nufe_CreaIvaDoc(ByRef dsOut As DataSet) As Boolean

        Try

            ' Dropping the existing table makes the Tables.Add below succeed, because a DataSet
            ' does not accept two tables with the same name.
            If dsOut.Tables.Contains("DATIIVA") Then
                dsOut.Tables.Remove("DATIIVA")
            End If
            dsOut.AcceptChanges()

            With dsOut.Tables.Add("DATIIVA")
                .Columns.Add("tm_codiva", GetType(System.Int32))
                .Columns.Add("xx_desciva", GetType(System.String))
                .Columns.Add("tm_aliq", GetType(System.Decimal))
                .Columns.Add("tm_imponib", GetType(System.Decimal))
                .Columns.Add("tm_iva", GetType(System.Decimal))
            End With
            ' As with MOVMAG, these handlers attach to the DATIIVA table found in dsSharedNufe.
            AddHandler dsSharedNufe.Tables("DATIIVA").ColumnChanging, AddressOf Nufe_BeforeColUpdate_DATIIVA
            AddHandler dsSharedNufe.Tables("DATIIVA").ColumnChanged, AddressOf Nufe_AfterColUpdate_DATIIVA

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    '****************************************************************************************************
    '   Riporta gli ID collegamento a come erano 
    '****************************************************************************************************
    Public Overridable Function Nufe_CancellaCollegamento(ByRef dtrFemovmag As DataRow, ByRef dtrMovmag As DataRow) As Boolean

        Dim dtrMovmagTmp() As DataRow = Nothing
        Dim sIDcoll As String = ""

        ' Either argument may be Nothing, and each block runs only for a row that was passed in.
        ' Both blocks work on tables in dsSharedNufe.
        Try

            'Caso di collegamento documenti uno a più ordini'
            If dtrFemovmag Is Nothing = False Then

                'Leggo la stringa di collegamento
                For Each IDcoll As String In NTSCStr(dtrFemovmag("xx_feidcoll")).Split(";"c)
                    ' Blank pieces, such as those from a trailing ';', are skipped, so the built
                    ' filter never compares mm_riga with an empty value.
                    If IDcoll.Trim = "" Then Continue For
                    dtrMovmagTmp = dsSharedNufe.Tables("MOVMAG").Select("mm_riga = " & IDcoll)
                    If dtrMovmagTmp.Length = 0 Then Continue For
                    For I As Integer = 0 To dtrMovmagTmp.Length - 1
                        'Leggo la stringa di collegamento
                        sIDcoll = NTSCStr(dtrMovmagTmp(I)("xx_idcoll"))
                        'Riporto a vuoto xx_idcoll per riscrivere la stringa di 
                        'collegamento ripulita
                        dtrMovmagTmp(I)("xx_idcoll") = ""
                        ' The MOVMAG link list is rebuilt without every entry equal to this
                        ' FEMOVMAG row's xx_feriga, and the other entries keep their order. For
                        ' example, "2;5;2" with xx_feriga 2 becomes "5".
                        For Each idc As String In sIDcoll.Split(";"c)
                            If idc.Trim = "" Then Continue For
                            'Trovo il collegamento da togliere
                            If idc.Trim = NTSCStr(dtrFemovmag("xx_feriga")) Then Continue For
                            'Se arrivo qui è da ricostruire la stringa di collegamento'
                            dtrMovmagTmp(I)("xx_idcoll") = NTSCStr(dtrMovmagTmp(I)("xx_idcoll")) & _
                                IIf(NTSCStr(dtrMovmagTmp(I)("xx_idcoll")).Trim = "", "", ";") & _
                                idc
                        Next
                    Next
                Next

                'Se arrivo qui la riga di FEMOVMAG ha pulito l'xx_idcoll
                dtrFemovmag("xx_feidcoll") = ""

            End If

            'Caso di collegamento righe documenti (riferimento incrociato)'
            If dtrMovmag Is Nothing = False Then

                'Leggo la stringa di collegamento
                For Each IDcoll As String In NTSCStr(dtrMovmag("xx_idcoll")).Split(";"c)
                    If IDcoll.Trim = "" Then Continue For
                    ' The same rebuild runs in the other direction; here dtrMovmagTmp holds
                    ' FEMOVMAG rows whose xx_feriga appears in this MOVMAG row's xx_idcoll.
                    dtrMovmagTmp = dsSharedNufe.Tables("FEMOVMAG").Select("xx_feriga = " & IDcoll)
                    If dtrMovmagTmp.Length = 0 Then Continue For
                    For I As Integer = 0 To dtrMovmagTmp.Length - 1
                        'Leggo la stringa di collegamento
                        sIDcoll = NTSCStr(dtrMovmagTmp(I)("xx_feidcoll"))
                        'Riporto a vuoto feidcoll per riscrivere la stringa di 
                        'collegamento ripulita
                        dtrMovmagTmp(I)("xx_feidcoll") = ""
                        ' Entries equal to this row's mm_riga are dropped from each FEMOVMAG
                        ' xx_feidcoll. For example, "3;7" with mm_riga 7 becomes "3".
                        For Each idc As String In sIDcoll.Split(";"c)
                            If idc.Trim = "" Then Continue For
                            'Trovo il collegamento da togliere
                            If idc.Trim = NTSCStr(dtrMovmag("mm_riga")) Then Continue For
                            'Se arrivo qui è da ricostruire la stringa di collegamento'
                            dtrMovmagTmp(I)("xx_feidcoll") = NTSCStr(dtrMovmagTmp(I)("xx_feidcoll")) & _
                                IIf(NTSCStr(dtrMovmagTmp(I)("xx_feidcoll")).Trim = "", "", ";") & _
                                idc
                        Next
                    Next
                Next

                'Se arrivo qui la riga di MOVMAG ha pulito l'xx_idcoll
                dtrMovmag("xx_idcoll") = ""

            End If

            ' Commits the link changes on both tables before the price check runs.
            dsSharedNufe.AcceptChanges()
            ' The method reports failure when Nufe_VerificaPrezzoTotale returns False, even though
            ' the links have already been removed and committed.
            If Nufe_VerificaPrezzoTotale() = False Then Return False

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    '****************************************************************************************************
    '   Toglie i collegamenti doppi dalle stringhe xx_feidcoll e xx_idcoll
    '****************************************************************************************************
    Public Overridable Function Nufe_CorreggiCollegamenti(ByRef dtrFemovmag As DataRow, ByRef dtrMovmag As DataRow) As Boolean


        Try

            ' Each block parses a ';' list into integers and rewrites it with each value only
            ' once, in order of first appearance. For example, "7; 3;7;" becomes "7;3".
            If Not dtrFemovmag Is Nothing Then
                'Stringa di collegamento'
                Dim ListaCollegamenti As New List(Of Integer)

                For Each IDcoll As String In NTSCStr(dtrFemovmag("xx_feidcoll")).Split(";"c)
                    If IDcoll.Trim = "" Then Continue For
                    ' Values are compared after conversion to Integer, so entries that differ only
                    ' in surrounding spaces count as the same link.
                    If ListaCollegamenti.Contains(NTSCInt(IDcoll)) = False Then
                        ListaCollegamenti.Add(NTSCInt(IDcoll))
                    End If
                Next

                ' The field is cleared first, so the append loop below rebuilds the list from the
                ' deduplicated values alone.
                dtrFemovmag("xx_feidcoll") = ""
                For Each val As Integer In ListaCollegamenti
                    dtrFemovmag("xx_feidcoll") = NTSCStr(dtrFemovmag("xx_feidcoll")) & _
                        IIf(NTSCStr(dtrFemovmag("xx_feidcoll")).Trim = "", "", ";") & _
                        NTSCStr(val)
                Next
                ' AcceptChanges on the single row commits only that row, not the whole DataSet.
                dtrFemovmag.AcceptChanges()

            End If

            If Not dtrMovmag Is Nothing Then
                'Stringa di collegamento'
                Dim ListaCollegamenti As New List(Of Integer)

                For Each IDcoll As String In NTSCStr(dtrMovmag("xx_idcoll")).Split(";"c)
                    If IDcoll.Trim = "" Then Continue For
                    If ListaCollegamenti.Contains(NTSCInt(IDcoll)) = False Then
                        ListaCollegamenti.Add(NTSCInt(IDcoll))
                    End If
                Next

                ' The same deduplication is applied to the MOVMAG side of the link.
                dtrMovmag("xx_idcoll") = ""
                For Each val As Integer In ListaCollegamenti
                    dtrMovmag("xx_idcoll") = NTSCStr(dtrMovmag("xx_idcoll")) & _
                        IIf(NTSCStr(dtrMovmag("xx_idcoll")).Trim = "", "", ";") & _
                        NTSCStr(val)
                Next
                ' As above, only this MOVMAG row is committed.
                dtrMovmag.AcceptChanges()
            End If

            Return True

        Catch ex As Exception
            ' After the error is handled the function returns False, so a caller cannot tell
            ' whether one, both or neither row was rewritten.
            GestErr(ex, Me, "")

        End Try

    End Function

End Class
