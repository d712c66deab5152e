' These methods prepare print-work data for overpack labels and packing lists, and handle the rows
' of packages during picking. They load a package with a check status, move or split rows, and
' update a picking row when a checked quantity or location is entered. All data access goes
' through oCldPick with strDittaCorrente, and the current pick id is read from the first row of
' dsShared table "TESTPIC". A failed step returns False early. Exceptions either rethrow as
' NTSException or are raised as a remote event, in which case the function returns its default
' False. InserisciTTSTCO_Sovraccollo relies on TrovaDatiAnagrafici for each header, and
' DaDatiAPick relies on GestioneUbicazioni and MaxRigaPall.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data.OleDb

Partial Public Class CLERMPICK
    Inherits CLE__BASE

    ''' <summary>
    ''' Builds one overpack-label record per pick header row; bSoloPacco limits it to the headers of
    ''' package strPacco, otherwise every header of the current pick is used.
    ''' </summary>
    Public Overridable Function InserisciTTSTCO_Sovraccollo(ByVal lInstId As Integer, ByVal bSoloPacco As Boolean, ByVal strPacco As String) As Boolean
        Dim dttContoEDest As New DataTable
        Dim dttDati As New DataTable
        Dim dttTestPic As New DataTable
        Dim dttPlist As New DataTable
        Dim i As Integer 'pacco
        Dim dPacchi As Decimal

        Try
            If bSoloPacco Then

                ' A failed read returns False without any message to the user.
                If Not oCldPick.LeggiTestPic(strDittaCorrente, strPacco, dttTestPic) Then InserisciTTSTCO_Sovraccollo = False : Exit Function

                If dttTestPic.Rows.Count > 0 Then
                    ' In single-package mode the package count comes from the first header row's
                    ' xx_colli only.
                    dPacchi = NTSCDec(dttTestPic.Rows(0)("xx_colli"))
                Else
                    ' No header rows means the package has nothing to label, so the user is told
                    ' and nothing is written.
                    Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129972865702781529, "Il pacco selezionato è vuoto")))
                    InserisciTTSTCO_Sovraccollo = False : Exit Function
                End If
            Else
                If Not oCldPick.LeggiTuttoTestPic(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick")), dttTestPic) Then InserisciTTSTCO_Sovraccollo = False : Exit Function
                ' With the option on and a successful list read, the count is the number of
                ' packages, e.g. 3 list rows give 3 even if tp_totcoll says 5; otherwise
                ' tp_totcoll of the first header is used.
                If bUsaNumeroPacchiComeColli AndAlso oCldPick.ListaPacchi(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick")), dttPlist) Then dPacchi = CDec(dttPlist.Rows.Count) Else dPacchi = NTSCDec(dttTestPic.Rows(0)("tp_totcoll"))
            End If

            ' A zero count stops before any record is inserted.
            If dPacchi = 0 Then Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129684948624285659, "Non ci sono pacchi con articoli da stampare."))) : Return False

            ' The same dPacchi is passed for every header row, and the loop index i is passed on
            ' as the row position.
            For i = 0 To dttTestPic.Rows.Count - 1

                With dttTestPic.Rows(i)
                    ' The document behind each header is identified by its year, series and
                    ' number, and its account and destination data fill dttContoEDest.
                    If Not oCldPick.LeggiContoEDest(strDittaCorrente, NTSCInt(.Item("tp_mxanno")), NTSCStr(.Item("tp_mxserie")), NTSCInt(.Item("tp_mxnumdoc")), dttContoEDest) Then
                        InserisciTTSTCO_Sovraccollo = False
                        Exit Function
                    End If
                End With

                Dim strDescV As String = ""

                ' The carrier code must validate against TABVETT, or the whole operation stops.
                If Not oCldPick.ValCodiceDb(NTSCStr(dttContoEDest.Rows(0)("tm_vettor")), strDittaCorrente, "TABVETT", "N", strDescV, Nothing, "", "", "") Then InserisciTTSTCO_Sovraccollo = False : Exit Function

                ' dttDati is created once outside the loop, so its columns are added on the first
                ' call only and row 0 is overwritten for each header.
                If Not TrovaDatiAnagrafici(dttContoEDest, dttDati) Then InserisciTTSTCO_Sovraccollo = False : Exit Function


                ' Three insert variants: single package, per package list when packages count as
                ' parcels, or plain totals.
                If bSoloPacco Then
                    If Not oCldPick.InserisciTTSTCO_SovraccolloSoloPacco(strDittaCorrente, lInstId, i, dPacchi, strPacco, dttDati, dttContoEDest, dttTestPic.Rows(i)) Then InserisciTTSTCO_Sovraccollo = False : Exit Function
                Else

                    If bUsaNumeroPacchiComeColli Then
                        If Not oCldPick.InserisciTTSTCO_SovraccolloConPacco(strDittaCorrente, lInstId, i, dPacchi, dttPlist, dttDati, dttContoEDest, dttTestPic.Rows(i)) Then InserisciTTSTCO_Sovraccollo = False : Exit Function
                    Else

                        If Not oCldPick.InserisciTTSTCO_Sovraccollo(strDittaCorrente, lInstId, i, dPacchi, dttDati, dttContoEDest, dttTestPic.Rows(i)) Then InserisciTTSTCO_Sovraccollo = False : Exit Function

                    End If

                End If
            Next i

            InserisciTTSTCO_Sovraccollo = True

        Catch ex As Exception

            ' Shared error pattern: GestErrorCallThrow decides between rethrowing and notifying
            ' through a remote event.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try


    End Function

    ''' <summary>
    ''' Writes packing-list rows from the movement rows of the current pick, optionally limited to
    ''' package strPacco.
    ''' </summary>
    Public Overridable Function InserisciTTMOVPAC_Packing(ByVal lInstID As Integer, ByVal bSoloPacco As Boolean, ByVal strPacco As String) As Boolean
        Dim dttMovPic As New DataTable
        Dim righeMp() As DataRow
        ' By default only rows with a nonzero checked quantity are printed.
        Dim strfiltro As String = "mp_quantriscr <> 0"

        Try
            If Not oCldPick.LeggiTuttoMovPic(strDittaCorrente, NTSCInt(dsShared.Tables("TESTPIC").Rows(0)("tp_idpick")), dttMovPic) Then InserisciTTMOVPAC_Packing = False : Exit Function

            ' The PackingStampaAncheRighe0 setting clears the filter so rows with zero checked
            ' quantity are printed too.
            If CBool(oCldPick.GetSettingBus("BSRMPICK", "OPZIONI", ".", "PackingStampaAncheRighe0", "0", ".", "0")) Then strfiltro = ""

            If bSoloPacco Then
                ' The package condition is joined with AND to the quantity filter only when that
                ' filter is not empty.
                righeMp = dttMovPic.Select("mp_idpall = " & CStrSQL(strPacco) & NTSCStr(IIf(strfiltro = "", "", " AND " & strfiltro)))
            Else
                ' An empty filter makes DataTable.Select return every row.
                righeMp = dttMovPic.Select(strfiltro)
            End If

            InserisciTTMOVPAC_Packing = oCldPick.InserisciTTMOVPAC_Packing(strDittaCorrente, lInstID, righeMp)

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Fills the single row of dttDati with name and address, taken from the alternate destination
    ''' when the document has one, otherwise from the account master data.
    ''' </summary>
    Public Overridable Function TrovaDatiAnagrafici(ByVal dttDocu As DataTable, ByRef dttDati As DataTable) As Boolean
        Dim dttAna As New DataTable
        Dim dttrDati As DataRow

        Try
            ' The row is added before the columns; the new columns start as DBNull in that row
            ' until they are assigned below.
            If dttDati.Rows.Count = 0 Then
                dttDati.Rows.Add()
                dttDati.Columns.Add("xx_descr1")
                dttDati.Columns.Add("xx_descr2")
                dttDati.Columns.Add("xx_indir")
                dttDati.Columns.Add("xx_cap")
                dttDati.Columns.Add("xx_citta")
                dttDati.Columns.Add("xx_prov")
            End If
            With dttDati
                dttrDati = .Rows(0)
            End With

            'prendo sempre quella presente su dato
            If NTSCInt(dttDocu.Rows(0)("tm_coddest")) <> 0 Then
                ' The destination is looked up by its code together with the document's account.
                Call oCldPick.ValCodiceDb(NTSCInt(dttDocu.Rows(0)("tm_coddest")).ToString, strDittaCorrente, "DESTDIV", "N", "", dttAna, NTSCStr(dttDocu.Rows(0)("tm_conto")), "", "")
                ' If the destination code is not found, the code falls back to the account master
                ' data.
                If dttAna.Rows.Count = 0 Then
                    dttAna.Clear()
                    Call oCldPick.ValCodiceDb(NTSCInt(dttDocu.Rows(0)("tm_conto")).ToString, strDittaCorrente, "ANAGRA", "N", "", dttAna, "", "", "")
                    ' If the account lookup returns no rows, Rows(0) throws and the catch block
                    ' handles it.
                    dttrDati("xx_descr1") = NTSCStr(dttAna.Rows(0)("an_descr1"))
                    dttrDati("xx_descr2") = NTSCStr(dttAna.Rows(0)("an_descr2"))
                    dttrDati("xx_indir") = NTSCStr(dttAna.Rows(0)("an_indir"))
                    dttrDati("xx_cap") = NTSCStr(dttAna.Rows(0)("an_cap"))
                    dttrDati("xx_citta") = NTSCStr(dttAna.Rows(0)("an_citta"))
                    dttrDati("xx_prov") = NTSCStr(dttAna.Rows(0)("an_prov"))
                Else
                    dttrDati("xx_descr1") = NTSCStr(dttAna.Rows(0)("dd_nomdest"))
                    dttrDati("xx_descr2") = NTSCStr(dttAna.Rows(0)("dd_nomdest2"))
                    dttrDati("xx_indir") = NTSCStr(dttAna.Rows(0)("dd_inddest"))
                    dttrDati("xx_cap") = NTSCStr(dttAna.Rows(0)("dd_capdest"))
                    dttrDati("xx_citta") = NTSCStr(dttAna.Rows(0)("dd_locdest"))
                    dttrDati("xx_prov") = NTSCStr(dttAna.Rows(0)("dd_prodest"))
                End If
            Else

                Call oCldPick.ValCodiceDb(NTSCInt(dttDocu.Rows(0)("tm_conto")).ToString, strDittaCorrente, "ANAGRA", "N", "", dttAna, "", "", "")
                dttrDati("xx_descr1") = NTSCStr(dttAna.Rows(0)("an_descr1"))
                dttrDati("xx_descr2") = NTSCStr(dttAna.Rows(0)("an_descr2"))
                dttrDati("xx_indir") = NTSCStr(dttAna.Rows(0)("an_indir"))
                dttrDati("xx_cap") = NTSCStr(dttAna.Rows(0)("an_cap"))
                dttrDati("xx_citta") = NTSCStr(dttAna.Rows(0)("an_citta"))
                dttrDati("xx_prov") = NTSCStr(dttAna.Rows(0)("an_prov"))

            End If

            dttrDati = Nothing

            dttAna.Clear()
            TrovaDatiAnagrafici = True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Loads the rows of package strPacco into dttOut, with columns prefixed by the slot number,
    ''' e.g. lNum 2 gives xx_p2quant, and adds a status colour per row.
    ''' </summary>
    Public Overridable Function CaricaPacco(ByVal lNum As Integer, ByVal strPacco As String, ByRef dttOut As DataTable) As Boolean
        Dim i As Integer

        Try
            If Not oCldPick.CaricaPacco(strDittaCorrente, lNum, strPacco, dttOut) Then CaricaPacco = False : Exit Function

            dttOut.Columns.Add("xx_p" & lNum & "colore")

            For i = 0 To dttOut.Rows.Count - 1
                ' V means fully checked (quant 10, checked 10 or more); a row with quant 0 and
                ' checked 0 is also V because this test comes first.
                If NTSCDec(dttOut.Rows(i)("xx_p" & lNum & "quant")) <= NTSCDec(dttOut.Rows(i)("xx_p" & lNum & "quantriscr")) Then
                    dttOut.Rows(i)("xx_p" & lNum & "colore") = "V"
                Else
                    ' G means nothing checked yet (quant 10, checked 0), N means partly checked
                    ' (quant 10, checked 4).
                    If NTSCDec(dttOut.Rows(i)("xx_p" & lNum & "quantriscr")) = 0 Then
                        dttOut.Rows(i)("xx_p" & lNum & "colore") = "G"
                    Else
                        dttOut.Rows(i)("xx_p" & lNum & "colore") = "N"
                    End If
                End If
            Next i

            CaricaPacco = True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Moves a pick row into package strPaccoDest, giving it the row number that MaxRigaPall
    ''' returns for that package.
    ''' </summary>
    Public Overridable Function Sposta(ByVal lIdPick As Integer, ByVal lRigaPick As Integer, ByVal lRiga As Integer, ByVal strPaccoDest As String) As Boolean
        Dim i As Integer = 0

        Try
            ' If the destination row number cannot be obtained, nothing is moved.
            If Not MaxRigaPall(strPaccoDest, i) Then Sposta = False : Exit Function

            Sposta = oCldPick.Sposta(strDittaCorrente, lIdPick, lRigaPick, lRiga, i, strPaccoDest)

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Splits quantity dQta off the given pick row through oCldPick.Spezza.
    ''' </summary>
    Public Overridable Function SpezzaPacc(ByVal dtrRow As DataRow, ByVal dQta As Decimal, ByVal lNum As Integer) As Boolean
        Try
            SpezzaPacc = oCldPick.Spezza(strDittaCorrente, dtrRow, dQta)

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Reports through bVuoto whether the first package with a negative code in the combo table
    ''' holds no quantity.
    ''' </summary>
    Public Overridable Function PaccoFittizioVuoto(ByVal dttCmb As DataTable, ByRef bVuoto As Boolean) As Boolean
        Dim dttWrk As New DataTable
        Dim i As Integer
        Dim i_pall As Integer

        Try

            For i = 0 To dttCmb.Rows.Count - 1
                If NTSCInt(dttCmb.Rows(i)("cod")) < 0 Then
                    i_pall = NTSCInt(dttCmb.Rows(i)("cod")) : Exit For
                End If
            Next i

            ' No negative code found returns False and leaves bVuoto untouched, so callers must
            ' check the result before reading bVuoto.
            If i_pall = 0 Then PaccoFittizioVuoto = False : Exit Function

            If Not oCldPick.PaccoFittizioVuoto(strDittaCorrente, i_pall, dttWrk) Then PaccoFittizioVuoto = False : Exit Function

            ' bVuoto stays True when the package has no rows or every row has mp_quant 0.
            bVuoto = True
            For i = 0 To dttWrk.Rows.Count - 1
                If NTSCDec(dttWrk.Rows(i)("mp_quant")) <> 0 Then bVuoto = False : Exit For
            Next i

            PaccoFittizioVuoto = True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try

    End Function

    ''' <summary>
    ''' Applies an entered check to the selected pick row: updates checked quantity and parcels, the
    ''' location, and the package assignment.
    ''' </summary>
    Public Overridable Function DaDatiAPick(ByRef dtrSelected As DataRow, ByVal strPacco As String, ByVal lMaga As Integer, ByVal dttDati As DataTable) As Boolean
        Dim lRiga As Integer = 0

        Try
            'deve aggiornare la riga presente nel pacco
            With dtrSelected
                If bResocontoPrimaRiscontro Then
                    ' In this mode the checked quantity is already set and only parcels are
                    ' rescaled, e.g. quant 10, colli 2, checked 5 gives 1 parcel.
                    .Item("mp_colliriscr") = (NTSCDec(.Item("mp_quantriscr")) * NTSCDec(.Item("mp_colli"))) / NTSCDec(.Item("mp_quant"))
                Else
                    ' Otherwise dQta is added: checked 3 plus dQta 2 gives 5, and parcels grow by
                    ' 2*2/10 = 0.4; mp_quant 0 raises a division error that the catch handles.
                    .Item("mp_quantriscr") = NTSCDec(.Item("mp_quantriscr")) + NTSCDec(dttDati.Rows(0).Item("dQta"))
                    .Item("mp_colliriscr") = NTSCDec(.Item("mp_colliriscr")) + ((NTSCDec(dttDati.Rows(0).Item("dQta")) * NTSCDec(.Item("mp_colli"))) / NTSCDec(.Item("mp_quant")))
                End If

                ' The location result is not checked, so a failure there does not stop the update.
                Call GestioneUbicazioni(dtrSelected, lMaga, dttDati)


                ' Only a row moving to another package gets a new row number from MaxRigaPall.
                If NTSCStr(.Item("mp_idpall")) <> strPacco Then
                    .Item("mp_idpall") = strPacco
                    If Not MaxRigaPall(NTSCStr(.Item("mp_idpall")), lRiga) Then DaDatiAPick = False : Exit Function
                    .Item("mp_rigapall") = lRiga
                End If
            End With

            DaDatiAPick = True

        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Sets mp_ubicaz on the selected row from the entered location or, when none was entered, from
    ''' the default chain for the article.
    ''' </summary>
    Public Overridable Function GestioneUbicazioni(ByRef dtrSelected As DataRow, ByVal lMaga As Integer, ByVal dttDati As DataTable) As Boolean
        Dim dttARMA As New DataTable
        Dim dttARTI As New DataTable

        Try
            With dtrSelected

                ' Twelve dashes mean no location was entered.
                If NTSCStr(dttDati.Rows(0).Item("strUbic")) <> "".PadRight(12, "-"c) Then
                    .Item("mp_ubicaz") = dttDati.Rows(0).Item("strUbic")
                Else
                    Call oCldPick.ValCodiceDb(NTSCStr(.Item("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttARTI, "", "", "")
                    ' Articles with ar_gesubic "N" do not manage locations and get a single space.
                    If NTSCStr(dttARTI.Rows(0).Item("ar_gesubic")) <> "N" Then
                        '1)Articolo stock -> art/maga/fase , altrimenti articolo -> art/maga, altrimenti articolo
                        .Item("mp_ubicaz") = ""
                        ' Lookup order: article/warehouse/phase, then the article itself, then the
                        ' warehouse; each value is upper-cased and dash-padded to 12, e.g. "a1"
                        ' becomes "A1----------".
                        If oCldPick.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "ARTMAGA", "N", "", dttARMA, NTSCStr(.Item("mp_codart")), NTSCStr(.Item("mp_fase")), "") Then
                            If dttARMA.Rows.Count <> 0 Then
                                .Item("mp_ubicaz") = NTSCStr(dttARMA.Rows(0).Item("am_ubicaz")).ToUpper.PadRight(12, "-"c)
                            End If
                        End If
                        ' Blank or all-dash counts as not found and moves on to the next source.
                        If NTSCStr(.Item("mp_ubicaz")).Trim = "" OrElse NTSCStr(.Item("mp_ubicaz")) = "".PadRight(12, "-"c) Then
                            .Item("mp_ubicaz") = NTSCStr(dttARTI.Rows(0).Item("ar_ubicaz")).ToUpper.PadRight(12, "-"c)
                        End If
                        If NTSCStr(.Item("mp_ubicaz")).Trim = "" OrElse NTSCStr(.Item("mp_ubicaz")) = "".PadRight(12, "-"c) Then
                            ' dttARMA is reused here for the warehouse table lookup.
                            Call oCldPick.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttARMA, "", "", "")
                            .Item("mp_ubicaz") = NTSCStr(dttARMA.Rows(0).Item("tb_ubicaz")).ToUpper.PadRight(12, "-"c)
                        End If
                    Else
                        .Item("mp_ubicaz") = " "
                    End If
                End If

            End With

            GestioneUbicazioni = True


        Catch ex As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Call ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

End Class
