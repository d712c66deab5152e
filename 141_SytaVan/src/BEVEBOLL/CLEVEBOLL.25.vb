' Pre-save checks on the document header table dttET and row table dttEC, covering advances and
' withholding tax. One check groups the rows' advance references, asks oCldBoll for the orders
' behind them, and warns when such an order has no rows here. TestPreSalvaTestmag_CheckRitenuta
' runs the withholding checks in a fixed order. It first rejects negative amounts, then passes
' when GestRitenuteAttive says withholding does not apply, and only then checks the first
' installment, the rows flagged for withholding and the footer fields. Rule violations raise a
' message through ThrowRemoteEvent, and exceptions go to GestErr.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports SytaVan.CLE_DATABASE
Imports SytaVan.CLE__CNF
Imports System.Object

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region " Proprietà della classe "

#End Region


#Region " Funzioni/Procedure della classe "
    ''' <summary>
    ''' Warns without blocking the save: the result is True even after the warning, and False only
    ''' when an exception occurs.
    ''' </summary>
    Public Overridable Function TestPreSalva_CheckAccontiEvadRigheOrd() As Boolean
        Dim dtbAcconti As DataTable
        Dim dtbElencoAcconti As DataTable
        Dim clsGroupBy As New CLEGROUPBY

        dtbAcconti = New DataTable
        dtbElencoAcconti = New DataTable

        Try

            ' Collapses the rows into one row per distinct advance reference (type, year, series,
            ' number). Rows with ec_acanno = 0 carry no advance and are filtered out, so a
            ' document without advances leaves dtbAcconti empty and nothing more is checked.
            If clsGroupBy.NTSGroupBy(dttEC, dtbAcconti, "ec_actipo, ec_acanno, ec_acserie, ec_acnum", _
                                     "ec_acanno <> 0", "ec_actipo, ec_acanno, ec_acserie, ec_acnum") Then
                If dtbAcconti IsNot Nothing AndAlso dtbAcconti.Rows.Count > 0 Then
                    ' Fills dtbElencoAcconti, through oCldBoll and for the current company, with
                    ' the orders linked to those advances. The ac_td* columns read below come from
                    ' that result. The loop is skipped entirely when et_tipork is N.
                    If oCldBoll.RitornaElencoOrdiniTableDaTabellaAcconti(strDittaCorrente, dtbAcconti, dtbElencoAcconti) Then
                        '*** In caso di nota di prelievo da impegno cliente sono previste due distinte operazioni
                        If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "N" Then
                            '***  Controllo che questi ordini siano presenti in EC
                            For intI As Integer = 0 To dtbElencoAcconti.Rows.Count - 1
                                With dtbElencoAcconti.Rows(intI)
                                    ' String parts of the filter go through CStrSQL and numeric
                                    ' parts through NTSCInt. An advance on order type R, number
                                    ' 15, blank series therefore matches only rows with ec_ortipo
                                    ' 'R', ec_ornum 15, ec_orserie '' and the same year.
                                    If dttEC.Select("ec_ortipo = " & CStrSQL(NTSCStr(.Item("ac_tdtipork"))) & " AND ec_oranno = " & NTSCInt(.Item("ac_tdanno")) & " AND ec_orserie = " & _
                                                   CStrSQL(NTSCStr(.Item("ac_tdserie"))) & " AND ec_ornum = " & NTSCInt(.Item("ac_tdnumord"))).Length = 0 Then
                                        ' The message calls an R reference a customer commitment
                                        ' and anything else a supplier order. It appends /series
                                        ' only when the series is not blank.
                                        ThrowRemoteEvent(New NTSEventArgs("", _
                                                                   oApp.Tr(Me, 132654604846535264, "Attenzione!" & vbCrLf & _
                                                                                                   "Si sta evadendo l'acconto riferito all'|" & _
                                                                                                   IIf(NTSCStr(.Item("ac_tdtipork")) = "R", "Impegno Cliente", "Ordine Fornitore").ToString & _
                                                                                                   "| N°|" & NTSCStr(.Item("ac_tdnumord")) & _
                                                                                                   IIf(NTSCStr(.Item("ac_tdserie")).Trim <> "", "/" & NTSCStr(.Item("ac_tdserie")), "").ToString & _
                                                                                                   "| del |" & NTSCStr(.Item("ac_tdanno")) & _
                                                                                                   "| senza che siano presenti righe relative in questo documento.")))
                                        ' Only the first order with no rows in this document is
                                        ' reported.
                                        Exit For
                                    End If
                                End With
                            Next
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        Finally
            ' Runs on every path. dtbElencoAcconti is created before the Try, so it is never
            ' Nothing here.
            dtbElencoAcconti.Clear()
            dtbElencoAcconti.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Funzione che verifica le condizioni per la gestione delle ritenute
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function GestRitenuteAttive() As Boolean

        ' Returns True only when all of these hold: there is a header row, tb_azprofes is not S,
        ' et_valuta is 0, and the document type qualifies. After an exception the function returns
        ' its default False.
        Try

            'Il test di pre-salva non viene lanciato nel momento in cui sono verificate le seguenti condizioni
            If dttET Is Nothing OrElse dttET.Rows.Count <= 0 Then
                ' OrElse stops Rows(0) from being read when the header table is empty.
                Return False

            ElseIf NTSCStr(dttAnaz.Rows(0).Item("tb_azprofes")) = "S" Or NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                Return False

                '*** Per i tipi antecedenti a quelli con ritenuta fiscale (DDT, Documenti, Fatture immediate) l'applicazione della ritenuta
                '*** dipende dall'immissione o meno di un articolo forfettario
            ElseIf (Not (NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "A" AndAlso _
                    NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "N" AndAlso _
                    NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "W") OrElse _
                    (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "B" AndAlso NTSCStr(dttET.Rows(0).Item("xx_tipo")) = "C")) Or _
                    ((NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" AndAlso NTSCStr(dttET.Rows(0).Item("xx_tipo")) = "C")) Then
            Else
                ' The qualifying types are A, N and W, plus B or M when xx_tipo is C. For example,
                ' type B with xx_tipo C qualifies, while B with any other xx_tipo lands here.
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Zero is accepted; only values below zero fail. Rows(0) is read without a row-count test, so
    ''' an empty header ends in GestErr and the default False.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckValoreRitenuta() As Boolean

        Try


            If NTSCDec(dttET.Rows(0).Item("et_ritenut")) < 0 Or NTSCDec(dttET.Rows(0).Item("et_altriprev")) < 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131823319840128388, "Il documento non può avere i seguenti campi con valori negativi: " & vbCrLf & "Ritenuta fiscale, Enasarco/altri previdenziali")))
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' The negative-value check applies even when withholding is inactive. Everything after
    ''' GestRitenuteAttive applies only to documents where withholding is active.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckRitenuta() As Boolean
        Dim drwEC() As DataRow = Nothing

        Try

            If TestPreSalvaTestmag_CheckValoreRitenuta() = False Then
                Return False

            ElseIf GestRitenuteAttive() = False Then
                Return True

            End If

            '*** Se il documento gestisce la ritenuta e l'importo è diverso da zero
            If NTSCDec(dttET.Rows(0).Item("et_ritenut")) <> 0 Then
                '*** Se il documento non è a saldo la prima scadenza deve essere per forza "Rimessa Diretta" 
                If NTSCDec(dttET.Rows(0).Item("et_totdoc")) - NTSCDec(dttET.Rows(0).Item("et_pagato")) - NTSCDec(dttET.Rows(0).Item("et_abbuono")) - NTSCDec(dttET.Rows(0).Item("et_ritenut")) - NTSCDec(dttET.Rows(0).Item("et_altriprev")) > 0 Then
                    ' The open amount is the total minus paid, abatement, withholding and other
                    ' contributions. For example, total 1220, paid 0, abatement 0, withholding 200
                    ' and other 0 leave 1020 open. The first installment must then be exactly 200
                    ' with payment type 3. If 1020 had been paid, 0 would be open and no
                    ' installment check would run.
                    If NTSCDec(dttET.Rows(0).Item("et_ritenut")) <> NTSCDec(dttET.Rows(0).Item("et_impsca_1")) Or NTSCInt(dttET.Rows(0).Item("et_tippaga_1")) <> 3 Then
                        ThrowRemoteEvent( _
                                    New NTSEventArgs("", oApp.Tr(Me, 131823491018733616, "La prima rata delle scadenze deve essere di tipo 'Rimessa diretta' e di importo pari a quello della ritenuta fiscale")))
                        Return False
                    End If
                End If
            End If

            'Se non esiste il campo xxo_apprit, la ricerca delle righe soggette a ritenuta non può essere effettuata: il check perde di significato
            If dttEC.Columns.Contains("xxo_apprit") = False Then
                ' Without that column every remaining check is skipped and the document passes.
                Return True
            End If

            '*** Controllo che gli articoli soggetti a ritenuta non siano impostati come sconto merce
            drwEC = dttEC.Select("xxo_apprit = 'S'")
            ' Select returns an array that may be empty. With no flagged rows the loop does
            ' nothing and the footer checks below are skipped.
            With drwEC
                For intI As Integer = 0 To .Length - 1
                    ' String.Contains is true whenever ec_stasino is a substring of "MX", such as
                    ' M or X.
                    If "MX".Contains(NTSCStr(drwEC(intI)("ec_stasino"))) Then
                        ThrowRemoteEvent( _
                                        New NTSEventArgs("", oApp.Tr(Me, 131822781387604345, "Nel documento sono presenti articoli su cui applicare la ritenuta." & vbCrLf & _
                                                                  "Questi articoli NON possono essere impostati 'Sconto merce'")))
                        Return False
                    End If
                Next
            End With

            If Not (drwEC Is Nothing) AndAlso drwEC.Length > 0 Then
                ' Footer fields are checked in order: first the withholding code et_codrtac, then
                ' the certification year et_annoc. Only the first missing one is reported. When
                ' bCreaNotaDaImpCli is set, the message adds that the pick note was not created.
                If NTSCInt(dttET.Rows(0).Item("et_codrtac")) = 0 Then
                    ThrowRemoteEvent( _
                                    New NTSEventArgs("", oApp.Tr(Me, 131822945791822894, "Nel corpo del documento sono presenti righe su cui applicare la ritenuta fiscale" & vbCrLf & _
                                                              "ma, nel piede, non è stato indicato il Codice Assogettamento Ritenuta d'Acconto." & vbCrLf & _
                                                              "Indicarli, a seconda delle esigenze, nei seguenti programmi:" & vbCrLf & _
                                                              " . Anagrafica Ditta" & vbCrLf & _
                                                              " . Personalizzazione Vendite" & vbCrLf & _
                                                              " . Anagrafica Clienti/Fornitori" & _
                                                              IIf(bCreaNotaDaImpCli, vbCrLf & "Creazione Nota di Prelievo da Impegno Cliente non avvenuta.", "").ToString)))
                    Return False
                ElseIf NTSCInt(dttET.Rows(0).Item("et_annoc")) = 0 Then
                    ThrowRemoteEvent( _
                                    New NTSEventArgs("", oApp.Tr(Me, 131822946413167753, "Nel corpo del documento sono presenti righe su cui applicare la ritenuta fiscale," & vbCrLf & _
                                                              "ma nel piede non è stato indicato l'anno di competenza della certificazione")))
                    Return False
                End If
            End If

            ' Reached only when no rule fails. An exception instead goes to GestErr, and the
            ' function returns its default False.
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

#End Region

End Class
