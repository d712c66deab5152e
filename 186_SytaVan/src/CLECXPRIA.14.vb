' Keeps a project-management row's balancing columns in step: residual (res), remaining (rim) and
' assigned (disda, dis) quantity and value, plus the pmsalcon flag, for columns under one of two
' prefix pairs, pa2_/xx_ or xx2_/xxa_, picked by a Boolean argument. SistemaPMSalconDaQta first
' picks the flag by comparing quantda/importoda with the residuals and then recomputes remaining
' and assigned columns from that flag. AggResAltriRkTTPriana moves one row's assigned amounts into
' the residuals of sibling rows and holds bInSalvarigaPM true meanwhile, so the recomputation
' returns at once. ConverPriana2Priana renames columns so one prefix set reads as pa_; generated
' resource and settings accessors close the file.
Imports System.Math
Imports NS = SytaVan.CLN__STD
Imports NS1 = SytaVan.CLEN__STD
Imports SytaVan.CLE__BASTWAIN
Imports FC = SytaVan.ServerFun.CLE__FUNCZIONI
Imports IWFC = SytaVan.ServerFunIW.CLE__FUNCZIONI

Partial Public Class CLECXPRIA
    Inherits CLE__BASN

    'Dichiarazione Oggetto
#Region "Commessa"
#End Region
#Region "ConverPriana2Priana"
    ''' <summary>
    ''' Renames the columns of dttPriana2 in place and adds or removes none. With bRigaA, xx2_
    ''' becomes pa_ and xxa_ becomes xx_; otherwise pa2_ becomes pa_. codditt is kept, and every
    ''' other column gets a ZZ prefix, which moves it off the pa_ and xx_ names. Example: xx2_idwbs
    ''' becomes pa_idwbs and then pa_pmtaskid. Returns True on success, or False once an error has
    ''' been reported without being rethrown.
    ''' </summary>
    Public Overridable Function ConverPriana2Priana(ByRef dttPriana2 As DataTable, ByVal bRigaA As Boolean) As Boolean
        Dim dttCol1 As DataColumn, dttCol2 As DataColumn

        Try
            If bRigaA Then

                For Each dttCol1 In dttPriana2.Columns
                    ' Continue For stops a column renamed here from also receiving the ZZ prefix
                    ' further down.
                    If dttCol1.ColumnName.StartsWith("xx2_") Then dttCol1.ColumnName = "pa_" & dttCol1.ColumnName.Substring(4) : Continue For
                    If dttCol1.ColumnName.StartsWith("xxa_") Then dttCol1.ColumnName = "xx_" & dttCol1.ColumnName.Substring(4) : Continue For
                    If dttCol1.ColumnName = "codditt" Then Continue For
                    dttCol1.ColumnName = "ZZ" & dttCol1.ColumnName
                Next
                ' The source must hold an idwbs column under the selected prefix. Otherwise
                ' Columns returns Nothing, this line throws, and the error branch runs.
                dttPriana2.Columns("pa_idwbs").ColumnName = "pa_pmtaskid"
            Else
                'inversione delle colonne PA e PA2
                For Each dttCol2 In dttPriana2.Columns
                    If dttCol2.ColumnName.StartsWith("pa2_") Then dttCol2.ColumnName = "pa_" & dttCol2.ColumnName.Substring(4) : Continue For
                    If dttCol2.ColumnName = "codditt" Then Continue For
                    dttCol2.ColumnName = "ZZ" & dttCol2.ColumnName
                Next
                dttPriana2.Columns("pa_idwbs").ColumnName = "pa_pmtaskid"
            End If
            Return True
        Catch ex As Exception
            ' Shared error pattern: GestErrorCallThrow decides whether the formatted error is
            ' rethrown as NTSException or sent to the caller as a remote event, after which False
            ' is returned.
            If NS.GestErrorCallThrow() Then
                Throw New NTSException(NS.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", NS.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        End Try
    End Function
#End Region
#Region "AggResAltriRkTTPriana"
    'Funzione che serve per caricare i movimenti della priana nella tabella dei campi in base all' idwbs
    'ho rimesso qui la funzione che non funzionava correttamente in PMAGGDIA
    Public Overridable Function AggResAltriRkTTPriana(ByVal bAvere As Boolean, ByVal nOperaz As Integer, ByVal nTipoLegAgg As Integer, ByRef dttPriana As DataTable, ByRef dtrPriana As DataRow, ByVal dQtadispass As Decimal, ByVal dValdispass As Decimal) As Boolean

        ' Holds the sibling rows of dttPriana that share commeca and idwbs with dtrPriana but have
        ' a different progr.
        Dim dttAltraRigaPa() As DataRow = Nothing
        Dim dQtaAss As Decimal
        Dim dValAss As Decimal
        Dim nTaskPadre As Integer = 0

        Dim i As Integer, iMin As Integer, iNegativo As Integer, nSegno As Integer
        Dim strGrup As String = ""

        ' Default prefix pair. When bAvere is set, xx2_/xxa_ are used instead, so the same
        ' arithmetic serves either side of the row.
        Dim strRim As String = "pa2_"
        Dim strOcci As String = "xx_"
        Try
            'Nelle righe copiate dalla priana origine ci sono due campi idwbs atomici . Un idwbs nella pa, 
            'un idwbs nella pa2.  Ovviamente tra i campi della prinana di origine. Quindi  gestire la 
            'funzione con i due campi.  Per pmaggdia l'idwbs della pa è uguale a quello della pa2.
            If bAvere Then
                strRim = "xx2_"
                strOcci = "xxa_"
            End If
            ' prevgrup drives the task checks: F looks up the parent task, and any value other
            ' than N requires the task/parent check before a sibling is touched.
            strGrup = NS.NTSCStr(dtrPriana.Item(strOcci & "prevgrup"))

            iMin = NS.NTSCInt(dtrPriana.Item(strRim & "commeca"))
            iNegativo = NS.NTSCInt(dtrPriana.Item(strRim & "idwbs"))
            ' Rows without a commessa or task id are not propagated. This early True return
            ' happens before bInSalvarigaPM is raised.
            If (iMin = 0 Or iNegativo = 0) Then
                Return True
            End If

            ' While True, any SistemaCampiRIMDISDaCampiIMPQTA call returns immediately, so edits
            ' made here are not recomputed again. Finally resets it, even when an error occurs.
            bInSalvarigaPM = True

            ' With nTipoLegAgg = 2 the amounts come from the arguments; otherwise they come from
            ' the row's own pmqtadisda/pmvaldisda.
            If nTipoLegAgg = 2 Then
                dQtaAss = dQtadispass
                dValAss = dValdispass
            Else
                dQtaAss = NS.NTSCDec(dtrPriana.Item(strOcci & "pmqtadisda"))
                dValAss = NS.NTSCDec(dtrPriana.Item(strOcci & "pmvaldisda"))
            End If

            ' With nTipoLegAgg = 1 no sibling is touched, and the function returns its default
            ' False.
            If nTipoLegAgg = 1 Then
                dQtadispass = dQtaAss
                dValdispass = dValAss
            Else
                ' nOperaz 0 subtracts the assigned amounts from the siblings' residuals; any other
                ' value gives a sign of -1, which adds them back.
                If nOperaz = 0 Then
                    nSegno = 1
                Else
                    nSegno = -1
                End If

                If strGrup = "F" Then nTaskPadre = oCldPria.GetTaskPadre(strDittaCorrente, iMin, iNegativo)
                ' The filter is built as text. Example: "pa2_progr <> 4 AND pa2_commeca = 12 AND
                ' pa2_idwbs = 7" selects every other row of commessa 12 and task 7.
                dttAltraRigaPa = dttPriana.Select(strRim & "progr" & " <> " & NS.NTSCInt(dtrPriana.Item(strRim & "progr")).ToString & " AND " & strRim & "commeca = " & iMin & " AND " & strRim & "idwbs = " & iNegativo, "")
                ' No siblings: jumps past the loop, so the function returns False.
                If dttAltraRigaPa.Length = 0 Then GoTo SetRimanenze

                For i = 0 To dttAltraRigaPa.Length - 1

                    'Se la dare è di commessa è tutto ok entro subito.
                    'Se la dare è di task vado a modificare solo i task figli
                    If strGrup <> "N" Then
                        ' The arguments come from dtrPriana, not from the sibling, so every
                        ' iteration gets the same answer; a False answer skips every sibling.
                        If oCldPria.GetTaskFromTaskIdETaskIdPadre(strDittaCorrente, iMin, iNegativo, nTaskPadre) = False Then
                            Continue For
                        End If
                    End If

                    ' The first branch adjusts both quantity and value columns. The second,
                    ' reached only when the parent cost link is "2" for a different idwbs, leaves
                    ' the quantities untouched.
                    If (NS.NTSCInt(dttAltraRigaPa(i).Item(strRim & "idwbs")) = iNegativo) Or (NS.NTSCInt(dttAltraRigaPa(i).Item(strRim & "idwbs")) <> iNegativo And Not oCldPria.LegGestCostPadreDao(strDittaCorrente, iMin, iNegativo) = "2") Then
                        ' Remaining is computed from the old residual before that residual is
                        ' reduced. Example: pmqtares 10, dQtaAss 3, pmqtadisda 2 and sign 1 give
                        ' pmqtarim 5 and pmqtares 7; sign -1 gives 11 and 13.
                        dttAltraRigaPa(i).Item(strOcci & "pmqtarim") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmqtares")) - (nSegno * dQtaAss) - NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmqtadisda"))
                        dttAltraRigaPa(i).Item(strOcci & "pmvalrim") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvalres")) - (nSegno * dValAss) - NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvaldisda"))
                        dttAltraRigaPa(i).Item(strOcci & "pmqtares") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmqtares")) - (nSegno * dQtaAss)
                        dttAltraRigaPa(i).Item(strOcci & "pmvalres") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvalres")) - (nSegno * dValAss)
                    Else
                        dttAltraRigaPa(i).Item(strOcci & "pmvalrim") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvalres")) - NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvaldisda"))
                        dttAltraRigaPa(i).Item(strOcci & "pmvalres") = NS.NTSCDec(dttAltraRigaPa(i).Item(strOcci & "pmvalres")) - (nSegno * dValAss)
                    End If
                    ' Marks the sibling Unchanged, so these edits are not left pending as row
                    ' modifications in the table.
                    dttAltraRigaPa(i).AcceptChanges()
                    ' The result becomes True only once at least one sibling has actually been
                    ' updated.
                    AggResAltriRkTTPriana = True
                Next
SetRimanenze:
            End If
        Catch ex As Exception
            If NS.GestErrorCallThrow() Then
                Throw New NTSException(NS.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", NS.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            bInSalvarigaPM = False
        End Try

    End Function

#End Region
#Region "SistemaPmalfadaresSalconDaQta"
    ''' <summary>
    ''' Runs only when bModPM is set. The flag is chosen first because the recomputation reads
    ''' pmsalcon. Both calls pass False for the optional flags, so every remaining and assigned
    ''' column is rebuilt. bNonValidare is held True throughout and is cleared in Finally.
    ''' </summary>
    Public Overridable Sub SistemaPMSalconDaQta(ByRef dtrIn As DataRow, ByVal bDare As Boolean)
        Try
            bNonValidare = True
            If bModPM Then
                SistemaPMSalcon(dtrIn, bDare, False, False)
                SistemaCampiRIMDISDaCampiIMPQTA(dtrIn, bDare, False, False, False)
            End If

        Catch ex As Exception
            If NS.GestErrorCallThrow() Then
                Throw New NTSException(NS.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", NS.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally
            bNonValidare = False
        End Try
    End Sub

#End Region
#Region "SistemaPMSalcon"

    ''' <summary>
    ''' Sets the rim-prefixed pmsalcon to S, C or Q. Note the prefixes: bDare False selects
    ''' xx2_/xxa_. Nothing happens when both pmqtares and pmvalres are zero, and any branch that
    ''' matches no case leaves the flag as it was. bChiamatoDaPmqtarim takes precedence over
    ''' bChiamatoDaPmvalrim.
    ''' </summary>
    Public Overridable Sub SistemaPMSalcon(ByRef dtrIn As DataRow, ByVal bDare As Boolean, Optional ByVal bChiamatoDaPmqtarim As Boolean = False, Optional ByVal bChiamatoDaPmvalrim As Boolean = False)
        Dim strRim As String = "pa2_"
        Dim strOcci As String = "xx_"
        Try
            If Not bDare Then
                strRim = "xx2_"
                strOcci = "xxa_"
            End If

            '*******Controllo se mi è stata inserita una quantità residua minore della quantità disponibile e maggiore di zero
            '*******Se quantda=0 impossibile visualizzare riga positivo/negativo e non occupo il magazzino
            '*******se quantda < quantres quantdis<qunatda posto salcon= C posso accetare +/-
            '*******se quantda > quantres quantdis=quantres posto salcon= S
            '*******se quanda = quantres posto salcon =C posso accettare solo negativo
            If (Not NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) = 0) Or (Not NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) = 0) Then
                '*****Tratto la saldo/continua nel caso inserisco la qtaattforz
                '*****criterio: faccio controllo che sto modificando una riga sullo scorrevole
                If bChiamatoDaPmqtarim Then

                    ' After a remaining-quantity edit, only a positive remainder sets C; zero or a
                    ' negative remainder keeps the current flag.
                    If NS.NTSCDec(dtrIn.Item(strOcci & "pmqtarim")) > 0 Then
                        'RimQta>0 Imposto Continua
                        dtrIn.Item(strRim & "pmsalcon") = "C"
                    End If

                Else

                    If bChiamatoDaPmvalrim Then
                        ' After a remaining-value edit, a positive remainder gives Q when the
                        ' quantity remainder is zero and prevgrup is F, otherwise C; zero or less
                        ' gives S.
                        If NS.NTSCDec(dtrIn.Item(strOcci & "pmvalrim")) > 0 Then
                            '############Quantita da impegnare
                            '############Rimane 0 e occupi solo il magazzino previsto
                            If NS.NTSCDec(dtrIn.Item(strOcci & "pmqtarim")) = 0 And NS.NTSCStr(dtrIn.Item(strOcci & "prevgrup")) = "F" Then
                                dtrIn.Item(strRim & "pmsalcon") = "Q"
                            Else
                                'Quando invece Rimanenza Quantità = 0 e Rimanenza di Importo > 0
                                'devo continuare, dare' carico solo al magazzino previsto
                                dtrIn.Item(strRim & "pmsalcon") = "C"
                            End If
                        Else
                            '############SE Importo da impegnare = 0 devo saldare
                            dtrIn.Item(strRim & "pmsalcon") = "S"
                        End If
                    Else
                        '*******Quando voglio impegnare il magazzino, il programma
                        '*******controlla anche l'importo
                        If (NS.NTSCDec(dtrIn.Item(strRim & "quantda")) >= NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares"))) And (NS.NTSCDec(dtrIn.Item(strRim & "importoda")) >= NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres"))) Then

                            ' Default mode: the checks run in sequence, and later matches
                            ' overwrite earlier ones. Example: quantda 5, pmqtares 5, importoda
                            ' 80, pmvalres 100 match none of the first three. gestcost 3 then
                            ' gives Q with prevgrup F, else S. gestcost 2 gives C with prevgrup N,
                            ' else Q.
                            dtrIn.Item(strRim & "pmsalcon") = "S"

                        End If

                        If NS.NTSCDec(dtrIn.Item(strRim & "quantda")) < NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) _
                          And NS.NTSCDec(dtrIn.Item(strRim & "importoda")) < NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) Then

                            dtrIn.Item(strRim & "pmsalcon") = "C"

                        End If

                        If NS.NTSCDec(dtrIn.Item(strRim & "quantda")) < NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) _
                          And NS.NTSCDec(dtrIn.Item(strRim & "importoda")) = NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) Then
                            dtrIn.Item(strRim & "pmsalcon") = "C"
                        End If
                        'Devo gestire anche Pmsalcon = "Q" quando Gestione costi xx_prevgrup = "F"
                        If NS.NTSCStr(dtrIn.Item(strOcci & "gestcost")) = "3" Then

                            If NS.NTSCDec(dtrIn.Item(strRim & "quantda")) >= NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) _
                              And NS.NTSCDec(dtrIn.Item(strRim & "importoda")) < NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) Then
                                If NS.NTSCStr(dtrIn.Item(strOcci & "prevgrup")) = "F" Then
                                    dtrIn.Item(strRim & "pmsalcon") = "Q"
                                Else
                                    dtrIn.Item(strRim & "pmsalcon") = "S"
                                End If
                            End If

                        End If
                        'Devo gestire anche Pmsalcon = "Q" quando Gestione costi xx_prevgrup = "F"
                        If NS.NTSCStr(dtrIn.Item(strOcci & "gestcost")) = "2" Then

                            ' For gestcost 2 only the value comparison counts; quantda is ignored.
                            If NS.NTSCDec(dtrIn.Item(strRim & "importoda")) < NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) Then
                                If NS.NTSCStr(dtrIn.Item(strOcci & "prevgrup")) = "N" Then
                                    dtrIn.Item(strRim & "pmsalcon") = "C"
                                Else
                                    dtrIn.Item(strRim & "pmsalcon") = "Q"
                                End If
                            End If

                        End If
                    End If

                End If

            End If

        Catch ex As Exception
            If NS.GestErrorCallThrow() Then
                Throw New NTSException(NS.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", NS.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
#End Region
#Region "SistemaCampiRIMDISDaCampiIMPQTA"
    ''' <summary>
    ''' Rebuilds remaining, assigned and signed-assigned columns from residuals, entered amounts and
    ''' the pmsalcon flag. The optional flags keep a remainder that the user typed in. Example:
    ''' pmqtares 10, quantda 4, flag C, darave A give pmqtarim 6, pmqtadisda 4 and pmqtadis -4. With
    ''' flag S they give 0, 10 and -10.
    ''' </summary>
    Public Overridable Sub SistemaCampiRIMDISDaCampiIMPQTA(ByRef dtrIn As DataRow, ByVal bDare As Boolean, _
    Optional ByVal bChiamatoDaPmqtarim As Boolean = False, _
    Optional ByVal bChiamatoDaPmSalcon As Boolean = False, _
    Optional ByVal bChiamatoDaPmvalrim As Boolean = False)
        Dim strRim As String = "pa2_"
        Dim strOcci As String = "xx_"

        Try
            If Not bDare Then
                strRim = "xx2_"
                strOcci = "xxa_"
            End If


            'Se bInSalvarigaPM il sistema PM sta lavorando sulle rime/disp.
            'e non deve ricalcolare, effetto domino.
            If bInSalvarigaPM Then Exit Sub
            ' Rows without a task id are left untouched.
            If NS.NTSCInt(dtrIn.Item(strRim & "idwbs")) = 0 Then
                Exit Sub
            End If
            'Pmqtarim
            If Not (bChiamatoDaPmqtarim Or bChiamatoDaPmvalrim Or bChiamatoDaPmSalcon) Then
                ' Remaining quantity is residual minus entered quantity. The caller flags skip
                ' this so that a typed pmqtarim survives.
                dtrIn.Item(strOcci & "pmqtarim") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) - NS.NTSCDec(dtrIn.Item(strRim & "quantda")), Decimal)

                ' Settled rows, and Q rows whose parent cost link is "2", keep no remaining
                ' quantity.
                If (NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "Q" And oCldPria.LegGestCostPadreDao(strDittaCorrente, NS.NTSCInt(dtrIn.Item(strRim & "commeca")), NS.NTSCInt(dtrIn.Item(strRim & "idwbs"))) = "2") Or NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "S" Then
                    dtrIn.Item(strOcci & "pmqtarim") = 0
                End If
            End If

            ' S assigns the whole residual. Q does the same only with cost link "2"; in every
            ' other case the assigned amount is residual minus remaining.
            If NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "S" Then
                'libero tutte le qtà selezionate nel caso in cui sia stata saldata
                dtrIn.Item(strOcci & "pmqtadisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares"))
            ElseIf NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "Q" Then
                'le 3 qta sono uguali, cioè la quantità da dare per saldare la commessa/task è uguale alla quantità presente nella col "Qta..prev.Res"
                If oCldPria.LegGestCostPadreDao(strDittaCorrente, NS.NTSCInt(dtrIn.Item(strRim & "commeca")), NS.NTSCInt(dtrIn.Item(strRim & "idwbs"))) = "2" Then
                    dtrIn.Item(strOcci & "pmqtadisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares"))
                Else
                    dtrIn.Item(strOcci & "pmqtadisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) - NS.NTSCDec(dtrIn.Item(strOcci & "pmqtarim"))
                End If
            Else
                dtrIn.Item(strOcci & "pmqtadisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmqtares")) - NS.NTSCDec(dtrIn.Item(strOcci & "pmqtarim"))
            End If


            ' Avere rows (darave A) store the assigned quantity negated; all others store it as
            ' is.
            If NS.NTSCStr(dtrIn.Item(strRim & "darave")) = "A" Then
                dtrIn.Item(strRim & "pmqtadis") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmqtadisda")) * -1, Decimal)
            Else
                dtrIn.Item(strRim & "pmqtadis") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmqtadisda")), Decimal)
            End If

            'Pmvalrim
            If Not (bChiamatoDaPmvalrim Or bChiamatoDaPmSalcon) Then
                dtrIn.Item(strOcci & "pmvalrim") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) - NS.NTSCDec(dtrIn.Item(strRim & "importoda")), Decimal)
                ' For value the full-assignment flags are S and V, not Q.
                If NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "V" Or NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "S" Then
                    dtrIn.Item(strOcci & "pmvalrim") = 0
                End If
            End If
            'Pmvaldisda
            'In caso di saldo libero tutte le quantità e importi selezionati
            If NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "S" Or NS.NTSCStr(dtrIn.Item(strRim & "pmsalcon")) = "V" Then
                dtrIn.Item(strOcci & "pmvaldisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres"))
            Else
                dtrIn.Item(strOcci & "pmvaldisda") = NS.NTSCDec(dtrIn.Item(strOcci & "pmvalres")) - NS.NTSCDec(dtrIn.Item(strOcci & "pmvalrim"))
            End If

            If NS.NTSCStr(dtrIn.Item(strRim & "darave")) = "A" Then
                dtrIn.Item(strRim & "pmvaldis") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmvaldisda")) * -1, Decimal)
            Else
                dtrIn.Item(strRim & "pmvaldis") = CType(NS.NTSCDec(dtrIn.Item(strOcci & "pmvaldisda")), Decimal)
            End If


        Catch ex As Exception
            If NS.GestErrorCallThrow() Then
                Throw New NTSException(NS.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", NS.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub
#End Region
End Class


Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' The ResourceManager is created on first access for the SytaVan.Resources base
                ' name in this module's assembly, and the cached instance is then reused.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SytaVan.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' Stays Nothing until set; the value is held here for the resource lookups.
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' One synchronized settings instance is created when the class is first used and shared by
        ''' every caller through Default.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.SytaVan.My.MySettings
            Get
                ' My.Settings always returns that same shared default instance.
                Return Global.SytaVan.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
