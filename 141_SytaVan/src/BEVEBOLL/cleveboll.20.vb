' Holds helper routines for the document class. Two lookups read a VAT code's TABCIVA row through
' oCldBoll.ValCodiceDb and return its tb_tipiva or tb_natura field. A pre-save check validates
' location (ubicaz) fields on the body rows in dttEC and, for type T documents, on dttECIMP,
' deciding which rules apply from header row 0 of dttET. It may rewrite ec_ubicaz2 in place. For
' new documents with nCheckUbicazInScarico set, it sums outgoing quantities per article, phase,
' warehouse and location and compares each total with stock from TrovaEsistDaXpro, reporting
' failures through ThrowRemoteEvent and the fixes it made through a log file.
Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    '***** routine varie *****
    '--------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    Public Overridable Function GetTipIva(ByVal nCodiva As Integer) As String

        Dim dt As New DataTable

        Try

            ' A code of zero or less skips the lookup and yields an empty string, as do a code
            ' with no row and any exception, which GestErr reports first.
            If nCodiva > 0 Then

                oCldBoll.ValCodiceDb(nCodiva, Me.strDittaCorrente, "TABCIVA", "N", "", dt, "", "", "")

                If dt.Rows.Count > 0 Then
                    ' Only the first row is read, and the value is returned untrimmed, unlike
                    ' GetNaturaIva.
                    GetTipIva = CLN__STD.NTSCStr(dt.Rows.Item(0).Item("tb_tipiva"))
                    Exit Function
                End If
            End If

            GetTipIva = ""

        Catch ex As Exception

            GestErr(ex, Me, "")
            GetTipIva = ""

        End Try


    End Function

    '-------------------------------------------------------------------------------
    Public Overridable Function GetNaturaIva(ByVal nCodiva As Integer) As String

        Dim dt As New DataTable

        Try

            If nCodiva > 0 Then

                oCldBoll.ValCodiceDb(nCodiva, Me.strDittaCorrente, "TABCIVA", "N", "", dt, "", "", "")

                If dt.Rows.Count > 0 Then
                    ' Same lookup as GetTipIva, but the nature field is trimmed and upper-cased,
                    ' so " n2 " comes back as "N2".
                    GetNaturaIva = CLN__STD.NTSCStr(dt.Rows.Item(0).Item("tb_natura")).Trim.ToUpper
                    Exit Function
                End If
            End If

            GetNaturaIva = ""

        Catch ex As Exception

            GestErr(ex, Me, "")
            GetNaturaIva = ""

        End Try

    End Function
    '-------------------------------------------------------------------------------
    Public Overridable Function TestPreSalvaTestmag_CheckUbicaz() As Boolean

        Dim dtrT() As DataRow = Nothing
        Dim dtrT2() As DataRow = Nothing
        Dim oGroupBy As CLEGROUPBY = Nothing
        Dim dttTmp As New DataTable
        Dim i As Integer = 0
        Dim strTmp As String = ""
        Dim dEsist As Decimal = 0
        Dim dImpegnato As Decimal = 0
        Dim dDisp As Decimal = 0
        Dim strLog As String = ""
        Dim strUbicaz As String = ""

        Try

            ' When this flag is set, no check runs and no row is touched.
            If bDisabilitaCheckUbicaz Then Return True

            ' This block runs unless the header is both et_proforma "S" and et_tipork "A". A
            ' single space in ec_ubicaz means no location. An article flagged xxo_gesubic "S" must
            ' have one, and an article flagged "N" must not. Only the first offending row is named
            ' in the message.
            If dttET.Rows(0)!et_proforma.ToString <> "S" OrElse dttET.Rows(0)!et_tipork.ToString <> "A" Then
                dtrT = dttEC.Select("(xxo_gesubic = 'S' AND ec_ubicaz = ' ') OR (xxo_gesubic = 'N' AND ec_ubicaz <> ' ')")
                If dtrT.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667399665625000, "L'articolo |" & UCase(NTSCStr(dtrT(0)!ec_codart)) & "| nella riga |" & dtrT(0)!ec_riga.ToString & "| o è gestito a ubicazioni e non è indicata nessuna ubicazione valida, oppure non è gestito a ubicazioni ed è stata inserita un'ubicazione.")))
                    Return False
                End If

                ' Rows with a second warehouse and a location-managed article but a blank
                ' ec_ubicaz2 get a location proposed by PropostaUbicazione. If none comes back,
                ' ec_ubicaz2 copies ec_ubicaz and a reminder is logged instead of failing the
                ' save.
                dtrT = dttEC.Select("ec_magaz2 <> 0 AND (xxo_gesubic = 'S' AND ec_ubicaz2 = ' ') ")
                If dtrT.Length > 0 Then
                    For Each dtrRow As DataRow In dtrT
                        PropostaUbicazione("BNVEBOLL", NTSCStr(dttET.Rows(0)!et_tipork), NTSCStr(dttET.Rows(0)!et_vistato), NTSCStr(dtrRow!ec_codart), NTSCInt(dtrRow!ec_fase), NTSCInt(dtrRow!ec_magaz2), "".PadLeft(1), strUbicaz)
                        dtrRow!ec_ubicaz2 = strUbicaz
                        If dtrRow!ec_ubicaz2.Equals(DBNull.Value) OrElse NTSCStr(dtrRow!ec_ubicaz2).Trim = "" Then
                            dtrRow!ec_ubicaz2 = dtrRow!ec_ubicaz
                            strLog = strLog & "> Articolo: " & NTSCStr(dtrRow!ec_codart) & " ubicazione 2 è stata impostata uguale ad ubicazione, ricordarsi di modificarla " & vbCrLf
                        End If
                    Next
                End If

                ' Unlike the first-location rule, a stray second location is silently cleared to a
                ' single space and logged rather than rejected.
                dtrT = dttEC.Select("xxo_gesubic = 'N' AND ec_ubicaz2 <> ' '")
                If dtrT.Length > 0 Then
                    For Each dtrRow As DataRow In dtrT
                        dtrRow!ec_ubicaz2 = " "
                        strLog = strLog & "> Articolo : " & NTSCStr(dtrRow!ec_codart) & " non gestito ad ubicazioni, impostata a ' ' ubicazione 2" & vbCrLf
                    Next
                End If

                ' Without a second warehouse, any second location is cleared the same way.
                dtrT = dttEC.Select("ec_magaz2 = 0 AND ec_ubicaz2 <> ' '")
                If dtrT.Length > 0 Then
                    For Each dtrRow As DataRow In dtrT
                        dtrRow!ec_ubicaz2 = " "
                        strLog = strLog & "> Articolo : " & NTSCStr(dtrRow!ec_codart) & " magazzino 2 non impostato, è stata impostata a ' ' ubicazione 2 " & vbCrLf
                    Next
                End If
            End If

            ' For type T, the production unload rows in dttECIMP follow the same rule, but rows
            ' with zero quantity are exempt from needing a location.
            If dttET.Rows(0)!et_tipork.ToString = "T" Then
                dtrT = dttECIMP.Select("(xxo_gesubic = 'S' AND ec_ubicaz = ' ' AND ec_quant <> 0) OR (xxo_gesubic = 'N' AND ec_ubicaz <> ' ')")
                If dtrT.Length > 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667399687656250, "L'articolo |" & UCase(NTSCStr(dtrT(0)!ec_codart)) & "| nella riga |" & dtrT(0)!ec_riga.ToString & "|  degli SCARICHI DA PRODUZIONE (associata alla riga |" & dtrT(0)!ec_prriga.ToString & "| dei CARICHI DA PRODUZIONE) è gestito a ubicazioni e non è indicata nessuna ubicazione valida, oppure non è gestito a ubicazioni ed è stata inserita un'ubicazione.")))
                    Return False
                End If
            End If

            ' The stock check runs only on new documents.
            If nCheckUbicazInScarico <> 0 And bNew Then
                Dim strFiltroNpnum As String = ""
                ' With mode "D", only rows whose ec_npnum is zero are counted.
                If strCheckLottiInScaricoCome = "D" Then strFiltroNpnum = " AND ec_npnum = 0 "
                Dim strRigaScar As String

                ' For documents other than type T, totals are built by hand in dttTmp, one row per
                ' article, phase, warehouse and location.
                If dttET.Rows(0)!et_tipork.ToString <> "T" Then
                    dttTmp = New DataTable
                    dttTmp.Columns.Add("ec_codart", GetType(String))
                    dttTmp.Columns.Add("ec_fase", GetType(Integer))
                    dttTmp.Columns.Add("ec_magaz", GetType(Integer))
                    dttTmp.Columns.Add("ec_ubicaz", GetType(String))
                    dttTmp.Columns.Add("xx_quant", GetType(Decimal))
                    dttTmp.Columns.Add("xx_riga", GetType(Integer))
                    dttTmp.Columns.Add("xx_rigascar", GetType(Integer))
                    dttTmp.AcceptChanges()

                    ' xxo_esist acts as a sign multiplier on ec_quant. Rows are taken in ec_riga
                    ' order, so xx_riga keeps the first row for each key. For example, quantities
                    ' 5 and 3 on the same key with xxo_esist -1 add up to -8.
                    For Each dtrRow As DataRow In dttEC.Select("xxo_gesubic = 'S' AND ec_quant <> 0 AND (xxo_esist <> 0 OR xxo_esist2 <> 0)" & strFiltroNpnum, "ec_riga ASC")
                        dtrT2 = dttTmp.Select("ec_codart = " & CStrSQL(dtrRow!ec_codart) & " AND ec_fase = " & NTSCStr(dtrRow!ec_fase) & " AND ec_magaz = " & NTSCStr(dtrRow!ec_magaz) & " AND ec_ubicaz = " & CStrSQL(dtrRow!ec_ubicaz))
                        If dtrT2.Length > 0 Then
                            dtrT2(0)!xx_quant = NTSCDec(dtrT2(0)!xx_quant) + NTSCDec(dtrRow!ec_quant) * NTSCInt(dtrRow!xxo_esist)
                        Else
                            dttTmp.Rows.Add(dttTmp.NewRow)
                            With dttTmp.Rows(dttTmp.Rows.Count - 1)
                                !ec_codart = NTSCStr(dtrRow!ec_codart)
                                !ec_fase = NTSCInt(dtrRow!ec_fase)
                                !ec_magaz = NTSCInt(dtrRow!ec_magaz)
                                !ec_ubicaz = NTSCStr(dtrRow!ec_ubicaz)
                                !xx_quant = NTSCDec(dtrRow!ec_quant) * NTSCInt(dtrRow!xxo_esist)
                                !xx_riga = NTSCInt(dtrRow!ec_riga)
                                !xx_rigascar = NTSCInt(dtrRow!ec_riga)
                            End With
                        End If

                        ' A row with a second warehouse also contributes to the key built from
                        ' ec_magaz2 and ec_ubicaz2, using the xxo_esist2 multiplier. A transfer
                        ' can therefore subtract from one key and add to another.
                        If NTSCInt(dtrRow!ec_magaz2) <> 0 And NTSCInt(dtrRow!xxo_esist2) <> 0 Then
                            dtrT2 = dttTmp.Select("ec_codart = " & CStrSQL(dtrRow!ec_codart) & " AND ec_fase = " & NTSCStr(dtrRow!ec_fase) & " AND ec_magaz = " & NTSCStr(dtrRow!ec_magaz2) & " AND ec_ubicaz = " & CStrSQL(dtrRow!ec_ubicaz2))
                            If dtrT2.Length > 0 Then
                                dtrT2(0)!xx_quant = NTSCDec(dtrT2(0)!xx_quant) + NTSCDec(dtrRow!ec_quant) * NTSCInt(dtrRow!xxo_esist2)
                            Else
                                dttTmp.Rows.Add(dttTmp.NewRow)
                                With dttTmp.Rows(dttTmp.Rows.Count - 1)
                                    !ec_codart = NTSCStr(dtrRow!ec_codart)
                                    !ec_fase = NTSCInt(dtrRow!ec_fase)
                                    !ec_magaz = NTSCInt(dtrRow!ec_magaz2)
                                    !ec_ubicaz = NTSCStr(dtrRow!ec_ubicaz2)
                                    !xx_quant = NTSCDec(dtrRow!ec_quant) * NTSCInt(dtrRow!xxo_esist2)
                                    !xx_riga = NTSCInt(dtrRow!ec_riga)
                                    !xx_rigascar = NTSCInt(dtrRow!ec_riga)
                                End With
                            End If
                        End If
                    Next

                    ' Keys whose net total is zero or positive do not lower stock and are dropped.
                    ' The remaining negative totals are negated so that xx_quant holds the
                    ' quantity leaving, for example -8 becomes 8.
                    For Each dtrRow As DataRow In dttTmp.Select("xx_quant >= 0")
                        dtrRow.Delete()
                    Next
                    dttTmp.AcceptChanges()

                    For Each dtrRow As DataRow In dttTmp.Rows
                        dtrRow!xx_quant = NTSCDec(dtrRow!xx_quant) * -1
                    Next
                    dttTmp.AcceptChanges()
                Else
                    ' For type T, CLEGROUPBY groups dttECIMP rows with xxo_esist below zero and a
                    ' location set, summing ec_quant as stored. xx_riga takes the lowest
                    ' ec_prriga, the load row, and xx_rigascar the lowest unload row.
                    oGroupBy = New CLEGROUPBY
                    If Not oGroupBy.NTSGroupBy(dttECIMP, dttTmp, "ec_codart, ec_fase, ec_magaz, ec_ubicaz, Sum(ec_quant) as xx_quant, Min(ec_prriga) as xx_riga, min(ec_riga) as xx_rigascar", "xxo_esist < 0 AND xxo_gesubic = 'S' AND ec_ubicaz <> ' '" & strFiltroNpnum, "ec_codart, ec_fase, ec_magaz, ec_ubicaz") Then
                        Return False
                    End If
                End If

                ' The label chosen here must match the basis chosen at the comparison below. Type
                ' W, type ")" or mode "D" compare against net availability, and anything else
                ' compares against existing quantity.
                If dttET.Rows(0)!et_tipork.ToString = "W" OrElse dttET.Rows(0)!et_tipork.ToString = ")" OrElse strCheckUbicazInScaricoCome = "D" Then
                    strTmp = oApp.Tr(Me, 128667375226406250, "disponibilità netta")
                Else
                    strTmp = oApp.Tr(Me, 128667375317031250, "quantità esistente")
                End If

                For i = 0 To dttTmp.Rows.Count - 1
                    With dttTmp.Rows(i)
                        Dim dttMaga As New DataTable
                        ' Warehouses whose TABMAGA row has tb_gestubi "N" are skipped. A warehouse
                        ' with no row found is still checked.
                        oCldBoll.ValCodiceDb(NTSCInt(!ec_magaz).ToString, strDittaCorrente, "TABMAGA", "N", "", dttMaga, "", "", "")
                        If dttMaga.Rows.Count > 0 AndAlso NTSCStr(dttMaga.Rows(0)!tb_gestubi) = "N" Then
                            Continue For
                        End If

                        strRigaScar = oApp.Tr(Me, 129078751165954623, "(riga |" & NTSCInt(!xx_rigascar).ToString & "| dello SCARICO DI PRODUZIONE)")
                        Dim dOrdinato As Decimal = 0
                        Dim dPrenotato As Decimal = 0
                        ' TrovaEsistDaXpro returns the existing quantity and fills ordered,
                        ' reserved and committed quantities by reference. Only the committed one,
                        ' dImpegnato, is used afterwards.
                        dEsist = CType(oCleComm, CLELBMENU).TrovaEsistDaXpro(strDittaCorrente, !ec_codart.ToString, NTSCInt(!ec_magaz), 0, 0, NTSCInt(!ec_fase), !ec_ubicaz.ToString, dOrdinato, dPrenotato, dImpegnato)

                        If dttET.Rows(0)!et_tipork.ToString = "W" OrElse dttET.Rows(0)!et_tipork.ToString = ")" OrElse strCheckUbicazInScaricoCome = "D" Then
                            dDisp = dEsist - dImpegnato
                        Else
                            dDisp = dEsist
                        End If

                        ' The first key whose outgoing quantity exceeds the basis stops the save.
                        ' For example, with existing 10 and committed 4, net availability is 6, so
                        ' an outgoing 8 fails, while under the existing-quantity basis 8 against
                        ' 10 passes. The unload row reference is appended only for type T.
                        If NTSCDec(!xx_quant) > dDisp Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667395757031250, "La |" & strTmp & "| per l'ubicazione |" & !ec_ubicaz.ToString & "| dell'articolo |" & !ec_codart.ToString & "| (fase |" & NTSCInt(!ec_fase).ToString & "|) nel magazzino |" & NTSCInt(!ec_magaz).ToString & "| (|" & dDisp.ToString(oApp.FormatQta) & "|) è inferiore alla quantità che sta per essere scaricata (|" & NTSCDec(!xx_quant).ToString(oApp.FormatQta) & "|) nella riga |" & NTSCInt(!xx_riga).ToString & "| del corpo |" & IIf(dttET.Rows(0)!et_tipork.ToString = "T", strRigaScar, "").ToString & "|")))
                            Return False
                        End If
                    End With
                Next
            End If

            ' A log is written only when automatic location changes were recorded. The file sits
            ' in LogDir and is named from the user and the current seconds and milliseconds. It is
            ' opened with append set to False, so a file with the same name is overwritten.
            If strLog.Trim <> "" Then
                Dim strFile As String = CLN__STD.LogDir & "\CHECKUBICAZIONI_" & oApp.User.Nome & "_" & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & "_.log"
                Dim sw As New StreamWriter(strFile, False)
                sw.WriteLine("--------------------------------------------------------------------")
                sw.WriteLine("CHECKUBICAZIONI")
                sw.WriteLine(oApp.Tr(Me, 129642872616645054, "Check Ubicazioni"))
                sw.WriteLine(oApp.Tr(Me, 129642872731488804, "Operazione avviata il ") & Now)
                sw.WriteLine(oApp.Tr(Me, 129642873421332554, "Dall'operatore ") & oApp.User.Nome)
                sw.WriteLine(oApp.Tr(Me, 132382364824434143, "Documento: ") & _
                             oApp.Tr(Me, 132382368034586757, " anno: ") & NTSCStr(dttET.Rows(0)!et_anno) & ", " & _
                             oApp.Tr(Me, 132382368310020126, " serie: ") & NTSCStr(dttET.Rows(0)!et_serie) & ", " & _
                             oApp.Tr(Me, 132382368571307309, " numero: ") & NTSCStr(dttET.Rows(0)!et_numdoc))
                sw.WriteLine("--------------------------------------------------------------------")
                sw.WriteLine(strLog)
                sw.Flush()
                sw.Close()
                sw.Dispose()
                If strLog.Trim <> "" Then
                    ' This event passes the log path on so that the file can be opened.
                    ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", strFile))
                End If
            End If

            ' True is reached only when every check has passed. After GestErr handles an
            ' exception, the function ends without an assignment and so returns the Boolean
            ' default, False.
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' dttTmp is emptied whatever the outcome, including the early returns.
            dttTmp.Clear()
        End Try

    End Function

End Class
