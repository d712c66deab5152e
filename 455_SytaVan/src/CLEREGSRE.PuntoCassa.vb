''' <summary>The cash point, its options, the operator and the cash register of the point of sale.</summary>
Partial Public Class CLEREGSRE

    ''' <summary>
    ''' A virtual cash point (TABREPC tb_fittizio S: the one the consolidated documents of the
    ''' users' registers are booked on) is noted in bPCFittizio.
    ''' </summary>
    Public Overridable Sub VerificaPuntoCassaFittizio()
        Try
            GetPcName(False)
            bPCFittizio = dttTabrepc.Rows.Count > 0 AndAlso dttTabrepc.Columns.Contains("tb_fittizio") AndAlso NTSCStr(dttTabrepc.Rows(0)!tb_fittizio) = "S"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The operator's access to the point of sale: the retail setting RetailAccesso set to 0 for
    ''' him (or the company) shuts him out. The operator becomes strOperatore.
    ''' </summary>
    Public Overridable Function GetRuolo(ByVal strUtente As String) As Boolean
        Dim dtt As New DataTable
        Try
            If LeggiPers("RetailAccesso", dtt) AndAlso NTSCStr(dtt.Rows(0)!val).Trim = "0" Then
                Messaggio(oApp.Tr(Me, 130100000000020001, "L'operatore |" & strUtente & "| non è abilitato alla gestione punti vendita."))
                Return False
            End If
            strOperatore = strUtente
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>
    ''' The cash point this computer works as (TABREPC) into dttPC and this entity's dttPC; False,
    ''' with a message, when the computer is no cash point or its cash point has no department.
    ''' </summary>
    Public Overridable Function VerificaPCComePuntoCassa(ByRef dttOut As DataTable) As Boolean
        Try
            strNomePc = GetPcName(True)
            If dttTabrepc.Rows.Count = 0 Then Return False
            dttOut = dttTabrepc.Copy
            dttPC = dttTabrepc.Copy
            If NTSCStr(dttPC.Rows(0)!tb_codrere).Trim = "" Then
                Messaggio(oApp.Tr(Me, 130100000000020002, "Al punto cassa |" & strNomePc & "| non è assegnato un reparto."))
                Return False
            End If
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Reads the register's options (BSREGSRE/OPZIONI) and the retail settings it works with.</summary>
    Public Overridable Sub LeggiOpzioniRegistro()
        Dim dtt As New DataTable
        Try
            bTastierinoComeRegistratore = Opzione("TastierinoComeRegistratore", "N") = "S"
            bVisProgr = Opzione("VisProgressivi", "N") = "S"
            bVisTotQtaResi = Opzione("VisTotQtaResi", "N") = "S"
            bDopoArticoloNuovaRiga = Opzione("DopoArticoloNuovaRiga", "S") = "S"
            bNoAutocompletaArticoSeNumerico = Opzione("NoAutocompletaArticoSeNumerico", "N") = "S"
            bBloccoTagliaSuBarcode = Opzione("BloccoTagliaSuBarcode", "N") = "S"
            bAcquisisciDaFile = Opzione("AcquisisciDaFile", "N") = "S"
            bDefaultFlagRicericaTessera = Opzione("DefaultRicaricaTessera", "N") = "S"
            bSoloPromoDestinazione = Opzione("SoloPromoDestinazione", "N") = "S"
            bNoStampantePredefinita = Opzione("NoStampantePredefinita", "N") = "S"
            bSalvaCondizioniFinali = Opzione("SalvaCondizioniFinali", "N") = "S"
            strTestAperturaGiornoPrecedente = Opzione("TestAperturaGiornoPrecedente", "N")
            strMarcatoreBarcodeComande = Opzione("MarcatoreBarcodeComande", "*C")
            strTipoRkStampaScontrino = Opzione("TipoRkStampaScontrino", "BCTNZ")
            strTipiPagamentoRicaricaTessera = Opzione("TipiPagamentoRicaricaTessera", "C")
            If LeggiPers("RetailClieGenerico", dtt) Then lClienteGenerico = NTSCInt(dtt.Rows(0)!val)
            Dim bBloccati As Boolean = bBloccoVisPrezzi
            bBloccoVisPrezzi = LeggiPers("RetailBloccoVisPrezzi", dtt) AndAlso NTSCInt(dtt.Rows(0)!val) <> 0
            ' The screen hides the prices (BLCVISPRZ), or shows them again once they are no longer hidden (SBLVISPRZ).
            If bBloccoVisPrezzi Then
                ThrowRemoteEvent(New NTSEventArgs("BLCVISPRZ", ""))
            ElseIf bBloccati Then
                ThrowRemoteEvent(New NTSEventArgs("SBLVISPRZ", ""))
            End If
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    Protected Function Opzione(ByVal strNome As String, ByVal strDefault As String) As String
        Return NTSCStr(ocldBase.GetSettingBus("BSREGSRE", "OPZIONI", ".", strNome, strDefault, " ", strDefault)).Trim.ToUpper
    End Function

    ''' <summary>Whether weights and parcels are computed on the lines (BSVEBOLL options).</summary>
    Public Overridable Sub LeggePevePeac()
        Try
            bCalcolaPesoNetto = NTSCStr(ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CalcolaPesoNetto", "N", " ", "N")).ToUpper = "S"
            bCalcolaPesoLordo = NTSCStr(ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CalcolaPesoLordo", "N", " ", "N")).ToUpper = "S"
            bCalcolaColli = NTSCStr(ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "CalcolaColli", "N", " ", "N")).ToUpper = "S"
        Catch ex As Exception
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The latest cash opening of this cash point (MOVCASSA) into dttOut.</summary>
    Public Overridable Function DatiUltimaApertura(ByRef dttOut As DataTable) As Boolean
        Try
            dttOut = oCldGsre.UltimaApertura(strDittaCorrente, strNomePc)
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>The cash register of this cash point (TABREEC, by TABREPC tb_codreec) into dttRegistratore.</summary>
    Public Overridable Function GetRegistratoreCassa() As Boolean
        Try
            Dim strCod As String = ""
            If dttPC.Rows.Count > 0 AndAlso dttPC.Columns.Contains("tb_codreec") Then strCod = NTSCStr(dttPC.Rows(0)!tb_codreec).Trim
            If strCod = "" Then
                dttRegistratore = New DataTable
            Else
                dttRegistratore = oCldGsre.LeggiRegistratore(strDittaCorrente, strCod)
            End If
            Return dttRegistratore.Rows.Count > 0
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Whether the cash register takes credit notes (refunds): TABREEC tb_cfgstr3 holds "A".</summary>
    Public Overridable Function RegistratoreAccreditiAbilitati() As Boolean
        If Not GetRegistratoreCassa() Then Return False
        Return NTSCStr(dttRegistratore.Rows(0)!tb_cfgstr3).ToUpper.Contains("A")
    End Function

    ''' <summary>The buttons configured for this cash point (RECONFPU) into dttConfPulsanti.</summary>
    Public Overridable Sub CaricaConfigurazionePulsanti()
        Try
            Dim strCod As String = If(dttPC.Rows.Count > 0, NTSCStr(dttPC.Rows(0)!tb_codrepc), "")
            dttConfPulsanti = ocldBase.OpenRecordsetPar("SELECT * FROM reconfpu WHERE codditt = @p0 AND (rb_codrepc = @p1 OR rb_codrepc = '') ORDER BY rb_pannello, rb_bottone", _
                                                        CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCod)
        Catch ex As Exception
            dttConfPulsanti = New DataTable
            Errore(ex)
        End Try
    End Sub

    ''' <summary>The folder of the button and article images (option BSREGSRE/OPZIONI/DirImmagini, else Images under the program folder), ending with the separator.</summary>
    Public Overridable Function SetImagesDir() As String
        Dim strDir As String = NTSCStr(ocldBase.GetSettingBus("BSREGSRE", "OPZIONI", ".", "DirImmagini", "", " ", "")).Trim
        If strDir = "" Then strDir = IO.Path.Combine(oApp.NetDir, "Images")
        Return AddDirSep(strDir)
    End Function

    ''' <summary>Splits a full file name (path\name) into the folder and the name.</summary>
    Public Overridable Sub SeparatePathAndFileName(ByVal strFull As String, ByRef strPath As String, ByRef strFile As String)
        strFull = NTSCStr(strFull).Replace("\", IO.Path.DirectorySeparatorChar)
        Dim n As Integer = strFull.LastIndexOf(IO.Path.DirectorySeparatorChar)
        If n < 0 Then
            strPath = "" : strFile = strFull
        Else
            strPath = strFull.Substring(0, n + 1) : strFile = strFull.Substring(n + 1)
        End If
    End Sub

    ''' <summary>
    ''' Opens the cash drawer: the register's command file (TABREEC tb_dirfile + tb_sanomefile)
    ''' gets the drawer command, as the register's driver reads it.
    ''' </summary>
    Public Overridable Function ApriCassetto() As Boolean
        Try
            If Not GetRegistratoreCassa() Then
                Messaggio(oApp.Tr(Me, 130100000000020003, "Nessun registratore di cassa collegato a questo punto cassa."))
                Return False
            End If
            Return ScriviFileRegistratore(New List(Of String) From {"APRICASSETTO"})
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function

    ''' <summary>Writes lines to the register's command file; False with a message when no folder is set.</summary>
    Protected Overridable Function ScriviFileRegistratore(ByVal lstRighe As List(Of String)) As Boolean
        Dim strDir As String = NTSCStr(dttRegistratore.Rows(0)!tb_dirfile).Trim
        Dim strFile As String = NTSCStr(dttRegistratore.Rows(0)!tb_sanomefile).Trim
        If strDir = "" Then
            Messaggio(oApp.Tr(Me, 130100000000020004, "Cartella dei file del registratore di cassa non impostata."))
            Return False
        End If
        If strFile = "" Then strFile = "SCONTRIN.TXT"
        IO.Directory.CreateDirectory(strDir)
        IO.File.AppendAllLines(IO.Path.Combine(strDir, strFile), lstRighe)
        Return True
    End Function

    ''' <summary>Checks an operator code typed on the totals (user of the program): unknown ones are reported.</summary>
    Public Overridable Function ValidaOperatore(ByVal strOp As String) As Boolean
        Try
            If NTSCStr(strOp).Trim = "" Then Return True
            Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT * FROM operat WHERE UPPER(opnome) = @p0", CLE__APP.DBTIPO.DBPRC, NTSCStr(strOp).Trim.ToUpper)
            If dtt.Rows.Count = 0 Then
                Messaggio(oApp.Tr(Me, 130100000000020005, "Operatore |" & strOp & "| inesistente."))
                Return False
            End If
            strOperatore = strOp
            Return True
        Catch ex As Exception
            Return Errore(ex)
        End Try
    End Function
End Class
