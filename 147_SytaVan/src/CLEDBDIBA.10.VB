Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Math
Imports System.Convert

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    Public Overridable Sub CicliBeforeColUpdate_xx_tesecmin(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try

            If bEsec Then Exit Sub

            e.Row("xx_tesec") = ConvMinOra60(NTSCDec(e.ProposedValue))
            e.Row("dd_tempese") = ConvOra60Ora100(ConvOraStrDbl(NTSCStr(e.Row("xx_tesec"))), oApp.NDecSuTempiDiba)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Sub
            End If
        End Try

    End Sub

    Public Overridable Sub CicliBeforeColUpdate_dd_fase(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try
            Dim dtTmp As New DataTable
            Dim bGesFasi As Boolean

            Dim strCodice2 As String = ""
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_fase") = ""
                Exit Sub
            End If

            'Immissione Descr. nella Root associata al Cod. Fase

            ' leggiamo Gesfasi da Artico
            If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dtTmp, "", "", "") Then
                If NTSCStr(dtTmp.Rows(0)("ar_gesfasi")) = "S" Then
                    bGesFasi = True
                End If
            End If

            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ARTFASI", "N", strCodice2, dtTmp, strDibaCoddb, "", "") Then

                If bGesFasi Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128787561819397212, "Cod. fase inesistente.")))
                    Exit Sub
                Else
                    e.Row("xx_fase") = "xxxxxxxxxx"
                    Exit Sub
                End If
            End If

            e.Row("xx_fase") = strCodice2

            If e.Row.RowState = DataRowState.Added Then
                'Trova Cod. Lavorazione Associato (nell'arfasi)
                e.Row("dd_codlavo") = NTSCInt(dtTmp.Rows(0)("af_codlavo"))
                If NTSCInt(dtTmp.Rows(0)("af_codlavo")) <> 0 Then
                    'Controllo che il codice lavorazione sia esistente!
                    If Not oCldDiba.ValCodiceDb(NTSCStr(dtTmp.Rows(0)("af_codlavo")), strDittaCorrente, "TABLAVO", "N", strCodice2, Nothing, "", "", "") Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128787564973188528, "Il codice lavorazione associato alla fase indicata è inesistente.")))

                        e.Row("dd_codlavo") = 0
                        e.Row("xx_codlavo") = ""

                        Exit Sub

                    Else
                        e.Row("xx_codlavo") = strCodice2
                    End If
                End If

            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Sub
            End If
        End Try

    End Sub

    Public Overridable Sub CicliBeforeColUpdate_dd_filtart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try

            If Len(e.ProposedValue) <> CodartMaxLen Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128788163333082391, "Filtri sempre di |" & CodartMaxLen.ToString & "| caratteri !!!")))
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Sub
            End If
        End Try

    End Sub

    Public Overridable Sub CicliBeforeColUpdate_dd_filtart2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try

            If Len(e.ProposedValue) <> CodartMaxLen Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128787556699471716, "Filtri sempre di |" & CodartMaxLen.ToString & "| caratteri !!!")))
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Sub
            End If
        End Try

    End Sub

    Public ReadOnly Property CicliRecordIsChanged() As Boolean
        Get
            Return bCicliHasChanges
        End Get
    End Property


    Public Overridable Function CicliRiempiColonneUnbound(ByRef ds As System.Data.DataSet) As Boolean

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try

            Dim dr As DataRow, i As Integer
            Dim dt As New DataTable, strTmp As String = ""
            For i = 0 To ds.Tables("CICLI").Rows.Count - 1
                dr = ds.Tables("CICLI").Rows(i)
                'Converto Tempi
                If NTSCDec(dr("dd_temptra")) >= 0 Then dr("xx_ttrans") = ConvOraDblStr(ConvOra100Ora60(NTSCDec(dr("dd_temptra"))))
                If NTSCDec(dr("dd_tempatt")) >= 0 Then dr("xx_tattrez") = ConvOraDblStr(ConvOra100Ora60(NTSCDec(dr("dd_tempatt"))))
                If NTSCDec(dr("dd_tempese")) >= 0 Then dr("xx_tesec") = ConvOraDblStr(ConvOra100Ora60(NTSCDec(dr("dd_tempese"))))
                'tempi man.op.
                If NTSCDec(dr("dd_tempattmo")) >= 0 Then dr("xx_tattmo") = ConvOraDblStr(ConvOra100Ora60(NTSCDec(dr("dd_tempattmo"))))
                If NTSCDec(dr("dd_tempesemo")) >= 0 Then dr("xx_tesecmo") = ConvOraDblStr(ConvOra100Ora60(NTSCDec(dr("dd_tempesemo"))))
                'tempi in minuti
                If NTSCDec(dr("dd_tempatt")) >= 0 Then dr("xx_tattrezmin") = ConvOra100MinStr(ConvOra100Ora60(NTSCDec(dr("dd_tempatt"))))
                If NTSCDec(dr("dd_tempese")) >= 0 Then dr("xx_tesecmin") = ConvOra100MinStr(ConvOra100Ora60(NTSCDec(dr("dd_tempese"))))
                If NTSCInt(dr("dd_fase")) <> 0 Then
                    'Legge descrizione generica della fase su campi unbound.
                    If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dt, "", "", "") Then
                        If NTSCStr(dt.Rows(0)("ar_gesfasi")) = "S" Then
                            If oCldDiba.ValCodiceDb(NTSCStr(dr("dd_fase")), strDittaCorrente, "ARTFASI", "S", strTmp, Nothing, strDibaCoddb, "", "") Then
                                dr("xx_fase") = NTSCStr(strTmp)
                            Else
                                dr("xx_fase") = "xxxxxxxxxx"
                            End If
                        Else
                            dr("xx_fase") = ""
                        End If
                    Else
                        dr("xx_fase") = ""
                    End If
                End If
            Next
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function

    Public Overridable Function TrovaCoddb(ByVal strCoddb1 As String) As String

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Dim dtTmp As New DataTable

        Try

            Return oCldDiba.TrovaCoddb(strDittaCorrente, strCoddb1)

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try


    End Function

    Public Overridable Function TrovaGesvar(ByVal strCoddb1 As String) As String

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Dim dtTmp As New DataTable

        Try

            ' **** riempimento dati - termine
            If strCoddb1 <> "" Then
                If oCldDiba.ValCodiceDb(strCoddb1, strDittaCorrente, "ARTICO", "S", "", dtTmp, "", "", "") Then

                    Return NTSCStr(dtTmp.Rows(0)("ar_gesvar"))
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
            End If
        End Try

        Return "N"

    End Function


    Public Overridable Function EstraiDaNome(ByVal strKey As String, ByVal nParte As Integer) As String

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Dim k As Integer
        Dim g As Integer

        Try
            EstraiDaNome = ""

            If nParte <> 2 And nParte <> 1 And nParte <> 3 Then
                EstraiDaNome = ""
                Exit Function
            End If

            k = InStr(1, strKey, Chr(10), CompareMethod.Text)
            g = InStr(1, strKey, Chr(9), CompareMethod.Text)

            If nParte = 1 Or nParte = 2 Then
                If k > 0 Then
                    If nParte = 1 Then
                        EstraiDaNome = Left(strKey, k - 1)
                    Else
                        EstraiDaNome = Mid(strKey, k + 1, g - k - 1)
                    End If
                Else
                    EstraiDaNome = ""
                End If
            End If

            If nParte = 3 Then
                If g > 0 Then
                    EstraiDaNome = Mid(strKey, g + 1)
                Else
                    EstraiDaNome = ""
                End If
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                EstraiDaNome = ""
            End If
        End Try

    End Function

    Public Overridable Function EstraiDaKey(ByVal strKey As String, ByVal nAvo As Integer, ByVal bNome As Boolean) As String

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Dim i As Integer
        Dim j As Integer
        Dim g As Integer

        Dim nTmp As Integer

        Dim bTrovato As Boolean

        Try
            EstraiDaKey = "" : bTrovato = False
            If Not Right(strKey, 1) = vbCr Then strKey += vbCr
            If Not Left(strKey, 1) = vbCr Then strKey = vbCr + strKey
            g = Len(strKey)
            For i = 0 To nAvo
                nTmp = g
                j = nTmp - 1 : bTrovato = False
                Do While j >= 1 And Not bTrovato
                    If Mid(strKey, j, 1) = vbCr Then
                        bTrovato = True
                        g = j
                    Else
                        j = j - 1
                    End If
                Loop
                If Not bTrovato Then
                    EstraiDaKey = ""
                    Exit Function
                End If
            Next
            If bNome Then
                EstraiDaKey = Mid(strKey, g + 1, nTmp - g - 1)
            Else
                EstraiDaKey = Left(strKey, nTmp - 1)
                EstraiDaKey = Mid(EstraiDaKey, 2)
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                EstraiDaKey = ""
            End If
        End Try

    End Function

    Public Overridable Function NeutroPFSL(ByVal strCodart As String) As Boolean

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Dim dtTmp As New DataTable

        Try

            ' **** riempimento dati - termine

            If strCodart.Trim = "" Then Return False

            oCldDiba.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtTmp, "", "", "")

            Return dtTmp.Rows.Count > 0 AndAlso NTSCStr(dtTmp.Rows(0)("ar_tipoopz")) = "Q"

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try


    End Function

    Public Overridable Function CaricaOpzReg() As Boolean

        ' ******************************************************
        'This Script Migrated
        ' ******************************************************
        Try

            dInizioValMateriali = CLN__STD.NTSCDate(oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "DataInizioValMateriali", NTSCStr(Now.ToShortDateString), " ", NTSCStr(Now.ToShortDateString)))
            dInizioValLavorazioni = CLN__STD.NTSCDate(oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "DataInizioValLavorazioni", NTSCStr(Now.ToShortDateString), " ", NTSCStr(Now.ToShortDateString)))

            bUsaFiltroCommessa = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "UsaFiltroCommessa", "-1", " ", "-1")
            bUsaFiltroPadre = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "UsaFiltroPadre", "-1", " ", "-1")

            nMagazzino = CLN__STD.NTSCInt(oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "MagProgrDefault", "0", " ", "0"))
            bControllaMaterialeEsistente = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "Controlla_Materiale_Esistente", "0", " ", "0")
            nIncrementaContatoreRiga = CLN__STD.NTSCInt(oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "IncremContatoreRiga", "1", " ", "1"))
            bModifColliSuQuant = CLN__STD.NTSCInt(oCldDiba.GetSettingBus("BSDBDIBA", "Opzioni", ".", "ModifColliSuQuant", "0", " ", "0"))

            If nMagazzino Then
                If Not oCldDiba.ValCodiceDb(CLN__STD.NTSCStr(nMagazzino), strDittaCorrente, "TABMAGA", "N", "", Nothing, "", "", "") Then nMagazzino = 0
            End If

            If oApp.NDecSuTempiDiba < 4 Or oApp.NDecSuTempiDiba > 6 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128782300955551581, "L'opzione di registro globale \Business\Opzioni\nDecSuTempiDiba può assumere un valore compreso tra 4 e 6. Verrà utilizzato il valore predefinito 4.")))
            End If

            bTrattaFasiFino32000 = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "TrattaFasiFino32000", "0", " ", "0")
            dMaxFase = NTSCDec(IIf(bTrattaFasiFino32000, 32000, 9999))

            bControllaLegameArtTC = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "Controlla_Legame_ArticoloTC", "-1", " ", "-1")
            bControllaAbbinamenti = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "Controlla_Presenza_Abbinamenti", "0", " ", "0")

            dQtaMovDis = NTSCDec(oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "QtaPropostaMovDis", "0", ".", "0"))

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", Me.oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try

    End Function

End Class
