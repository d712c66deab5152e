' Keeps a per-user working list of stock transfers in the MOVUBIC table of dsShared and turns it
' into a warehouse document. Init sets up the data layer, and InitExt then creates the CLEVEBOLL
' document entity. ApriMovi loads the pending rows. VerificaArticolo or ArticoloPrelevato resolve
' each scanned code into a row, plus the dttDati flags that drive later prompts. The stock, lot
' and location helpers read that same list. Completa writes each row as an unload line from
' mu_magaz1 and a load line into mu_magaz2 on a type "Z" document, saves it, optionally builds
' pallets, and then clears and reloads the list.
Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic
Imports System.Drawing

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports SytaVan.ExternalCustom
Imports SytaVan.CLE__APP

Public Class CLERMMOVI
    Inherits CLE__BASE

    ''' <summary>
    ''' Data-layer object cast from ocldBase in Init; every database read and write in this class
    ''' goes through it, so Init must have run before any other method.
    ''' </summary>
    Public oCldMovi As CLDRMMOVI
    ''' <summary>
    ''' Document entity created by InitExt through NTSIstanziaDll; it stays Nothing until InitExt
    ''' succeeds, so TrascoUbicaz, Completa, AggiornaMatricola and AggiornaTaglia depend on InitExt
    ''' having run first.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL
    Public lUdC As Integer
    ''' <summary>
    ''' Forwarded to TrascodificaUbicazione only when TrascoUbicaz is called with bColloca True; the
    ''' other branch passes True in its place regardless of this flag.
    ''' </summary>
    Public bUsaUbicConFigli As Boolean
    ''' <summary>
    ''' When True, VerificaArticolo refuses any non-pallet input that is not found in the BARCODE
    ''' table, so a plain article code typed or scanned on its own returns False.
    ''' </summary>
    Public bNonAccettareCodArt As Boolean
    ''' <summary>
    ''' Makes Completa add five xx_ columns to MOVUBIC, copy the load line's document keys into them
    ''' and call CreaPallet once per distinct destination location after the document is saved.
    ''' </summary>
    Public bGeneraPallet As Boolean
    ''' <summary>
    ''' Read only inside the bGeneraPallet block of Completa, where it raises a "STAMPAUDC" event
    ''' carrying the pallet code returned by CreaPallet.
    ''' </summary>
    Public bStampaPallet As Boolean

    ''' <summary>
    ''' While False, VerificaArticolo rejects articles whose ar_gesubic is "S" with a message, on
    ''' both the pallet path and the article path.
    ''' </summary>
    Public bExtended As Boolean = False
    ''' <summary>
    ''' When True, TrovaEsistArt and TrovaEsistUbic subtract the quantities of movements still in
    ''' progress from the stock figures they return.
    ''' </summary>
    Public bConsideraMovInCorso As Boolean = False
    Public bControllaEsistenzaUbic As Boolean = False
    Public bControllaEsistenzaLotti As Boolean = False
    ''' <summary>
    ''' Raw EAN-128 read passed to TrascodificaBarcodeEan128; in BIS mode TrovaArticoloEAN128
    ''' overwrites it with oApp.IS_BarcodeRead before each translation.
    ''' </summary>
    Public strEAN128Barcode As String = ""
    ''' <summary>
    ''' This field and those below hold the data decoded from the last EAN-128 scan;
    ''' VerificaArticolo and ArticoloPrelevato reset them before each scan, and TrovaArticoloEAN128
    ''' refills them. A phase of -1 marks no phase read.
    ''' </summary>
    Public nFaseArticoloDaBarcode As Integer = -1
    Public strUnMisDaBarcode As String = ""
    Public dColliDaBarcode As Decimal
    Public dQuantDaBarcode As Decimal
    Public strLottoXDaAnalotti As String = ""
    Public strEAN128Lotto As String = ""
    Public strEAN128Matric As String = ""
    Public strEAN128DtProd As String = ""
    Public strEAN128DtScad As String = ""

    ''' <summary>
    ''' Backing values for the read-only Moduli properties below; they are fixed at construction,
    ''' and among them only ModuliSup_P is non-zero.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 4
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Sets strNomeDal before calling the base Init, then casts ocldBase to CLDRMMOVI; DirectCast
    ''' throws InvalidCastException if the base created any other type. Returns True once both inits
    ''' complete without an exception.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, strTabella As String, bRemoting As Boolean, strRemoteServer As String, strRemotePort As String) As Boolean

        MyBase.strNomeDal = "BDRMMOVI"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        oCldMovi = DirectCast(ocldBase, CLDRMMOVI)
        oCldMovi.Init(oApp)

        Return True

    End Function

    ''' <summary>
    ''' Second-stage setup that must follow Init, because it uses oCldMovi and oApp. It stops with a
    ''' message unless record "1" exists in both the TABPEVE and TABPEAC tables. It then loads and
    ''' initialises the BEVEBOLL entity. If an exception is reported as a remote event instead of
    ''' rethrown, the function returns its default False.
    ''' </summary>
    Public Overridable Function InitExt() As Boolean

        Try


            If Not oCldMovi.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101093750, "Tabella 'Personalizzazione Vendite' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            If Not oCldMovi.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", "", Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222101250000, "Tabella 'Personalizzazione Acquisti' non compilata. Impostarla prima di proseguire")))
                Return False
            End If

            Dim strRitorno As String = ""
            Dim oRet As Object = Nothing
            ' Loads the BEVEBOLL entity from the server and net directories on behalf of BERMMOVI;
            ' on failure strRitorno carries the loader's message, which is wrapped in the
            ' exception text.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BERMMOVI", "BEVEBOLL", oRet, strRitorno, False, "", "") Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strRitorno & "|"))
            End If

            oCleBoll = DirectCast(oRet, CLEVEBOLL)
            ' The handler is attached before oCleBoll.Init, so messages the document entity raises
            ' during its own initialisation already reach this entity's listeners.
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntityBoll
            If Not oCleBoll.Init(oApp, oScript, oCleComm, "", False, "", "") Then Return False

            If Not oCleBoll.InitExt() Then Return False
            ' Marks the document entity as driven by BERMMOVI and switches off its CRM handling
            ' before any document is opened on it.
            oCleBoll.strProgChiamante = "BERMMOVI"
            oCleBoll.bModuloCRM = False
            oCleBoll.bIsCRMUser = False

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    ''' <summary>
    ''' Relays every remote event raised by oCleBoll unchanged to this entity's own subscribers, so
    ''' the caller sees document messages as if they came from here.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBoll(sender As Object, ByRef e As NTSEventArgs)

        Try

            ThrowRemoteEvent(e)

        Catch ex As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Sets the company code that every later query in this class passes to the data layer; call it
    ''' before loading or validating anything.
    ''' </summary>
    Public Overridable Sub PassaDitta(strDitta As String)

        Try

            strDittaCorrente = strDitta

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Loads the warehouse list, then rewrites each "val" as "[code] name" forced to exactly 25
    ''' characters. For example, code 3 with name "Main Warehouse Central Area" becomes "[3] Main
    ''' Warehouse Centra". Padding before Substring keeps short names from throwing.
    ''' </summary>
    Public Overridable Function CaricaMaga(ByRef dttMaga As DataTable) As Boolean

        Try

            If Not oCldMovi.CaricaMaga(strDittaCorrente, dttMaga) Then Return False

            Dim lIndex As Integer

            For lIndex = 0 To dttMaga.Rows.Count - 1
                dttMaga.Rows(lIndex)("val") = ("[" & NTSCInt(dttMaga.Rows(lIndex)("cod")) & "] " & NTSCStr(dttMaga.Rows(lIndex)("val"))).PadRight(25).Substring(0, 25)
            Next

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Translates a typed location through the document entity for warehouse lMaga. When placing
    ''' stock (bColloca True), it passes bUsaUbicConFigli and True as the flags. When picking, it
    ''' passes True and False.
    ''' </summary>
    Public Overridable Function TrascoUbicaz(ByRef strUbicaz As String, lMaga As Integer, bColloca As Boolean) As Boolean

        Try

            Select Case bColloca
                Case True
                    Return oCleBoll.TrascodificaUbicazione(lMaga, strUbicaz, bUsaUbicConFigli, True)
                Case False
                    Return oCleBoll.TrascodificaUbicazione(lMaga, strUbicaz, True, False)
            End Select

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Resolves one scan into a new MOVUBIC row. Numeric input that matches a pallet (UdC) copies
    ''' that pallet row and returns early with bUdC True. Otherwise the input is decoded as EAN-128,
    ''' then as a BARCODE entry, then as an article code, and the new row is built from the article
    ''' and warehouse settings. dttDati must already hold row 0, and dttUm must still be
    ''' column-less, because PreparaUMP adds its columns.
    ''' </summary>
    Public Overridable Function VerificaArticolo(strArt As String, lMaga1 As Integer, lMaga2 As Integer, bCommecaa As Boolean, ByRef dttArtico As DataTable, ByRef dttDati As DataTable, ByRef dttUm As DataTable, ByRef dttFase As DataTable, ByRef dttTco As DataTable, ByRef lUltFase As Integer, ByRef bUdC As Boolean) As Boolean

        Try

            Dim dttTmp As New DataTable
            Dim dttMaxId As New DataTable
            Dim dttTmpArt As New DataTable
            Dim dttTmpMaga1 As New DataTable
            Dim dttTmpMaga2 As New DataTable
            Dim dttTmpBC As New DataTable

            Dim strLottoX As String = ""
            Dim lLotto As Integer = 0
            Dim strEanArtico As String = ""
            Dim strEanMatri As String = ""
            Dim nEanFase As Integer = -1
            Dim strEanUnMis As String = ""
            Dim strEanTagl As String = ""
            Dim bIsEan As Boolean = False

            Dim lMaxIDMovubic As Integer

            ' The row id is one above the highest stored id; for example, a maximum of 41 gives
            ' 42, and an empty result gives 0. Each row added by this call gets this same id.
            If Not oCldMovi.MaxIDMovubic(strDittaCorrente, dttMaxId) Then Return False

            If dttMaxId.Rows.Count <> 0 Then
                lMaxIDMovubic = NTSCInt(dttMaxId.Rows(0)("xx_movub")) + 1
            Else
                lMaxIDMovubic = 0
            End If


            ' Only numeric input is tried as a pallet code; non-numeric input, or a number that
            ' matches no pallet, falls through to the article path below.
            If IsNumeric(strArt) Then

                If oCldMovi.ValUdC(strDittaCorrente, strArt, 1, dttTmp) Then

                    If dttTmp.Rows.Count <> 0 Then

                        ' The row is appended first and then filled through the With on the last
                        ' row, so it is already part of dsShared while its fields are being set.
                        dsShared.Tables("MOVUBIC").Rows.Add()
                        With dsShared.Tables("MOVUBIC").Rows(dsShared.Tables("MOVUBIC").Rows.Count - 1)

                            .Item("codditt") = strDittaCorrente
                            .Item("mu_idmovub") = lMaxIDMovubic
                            .Item("mu_datmov") = Now.ToShortDateString
                            .Item("mu_opnome") = oApp.User.Nome
                            .Item("mu_idpall") = dttTmp.Rows(0)("mp_idpall")
                            .Item("mu_rigapall") = dttTmp.Rows(0)("mp_riga")
                            .Item("mu_barcode") = " "
                            .Item("mu_codart") = dttTmp.Rows(0)("mp_codart")
                            .Item("mu_fase") = dttTmp.Rows(0)("mp_fase")
                            .Item("mu_matric") = dttTmp.Rows(0)("mp_matric")
                            .Item("mu_lotto") = dttTmp.Rows(0)("mp_lotto")

                            ' A non-zero lot number is turned back into its alphanumeric lot code
                            ' through ANALOTTI for this article; if no row comes back, xx_lottox
                            ' stays unset.
                            If NTSCInt(dttTmp.Rows(0)("mp_lotto")) <> 0 Then
                                Dim dttAnalotti As New DataTable
                                oCldMovi.ValCodiceDb(NTSCStr(dttTmp.Rows(0)("mp_lotto")), strDittaCorrente, "ANALOTTI", "N", "", dttAnalotti, NTSCStr(dttTmp.Rows(0)("mp_codart")), "", "")
                                If dttAnalotti.Rows.Count > 0 Then .Item("xx_lottox") = dttAnalotti.Rows(0)("alo_lottox")
                            End If

                            .Item("mu_commecap") = dttTmp.Rows(0)("mp_commeca")
                            .Item("mu_commecaa") = dttTmp.Rows(0)("mp_commeca")
                            .Item("mu_tctaglia") = dttTmp.Rows(0)("mp_tctaglia")
                            .Item("mu_tcindtagl") = dttTmp.Rows(0)("mp_tcindtagl")
                            .Item("mu_unmis") = dttTmp.Rows(0)("mp_unmis")
                            .Item("mu_colli") = dttTmp.Rows(0)("mp_colli")
                            .Item("mu_quant") = dttTmp.Rows(0)("mp_quant")
                            .Item("mu_magaz1") = lMaga1
                            .Item("mu_magaz2") = lMaga2
                            .Item("mu_ultagg") = Now.ToString
                            .Item("mu_flsosp") = "N"
                            .Item("xx_status") = "N"
                            .Item("backcolor_row") = System.Drawing.Color.White.ToArgb

                            If Not oCldMovi.ValCodiceDb(NTSCStr(.Item("mu_codart")), strDittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "") Then Return False
                            If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga1), strDittaCorrente, "TABMAGA", "N", "", dttTmpMaga1, "", "", "") Then Return False

                            ' Source location: if the warehouse does not manage locations but the
                            ' article does, the warehouse default is used. An article without
                            ' locations gets twelve dashes. When both manage locations, mu_ubicazp
                            ' is left for the user to fill.
                            If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestubi")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" Then
                                .Item("mu_ubicazp") = dttTmpMaga1.Rows(0)("tb_dubicaz")
                            ElseIf NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then
                                .Item("mu_ubicazp") = "".PadLeft(12, "-")
                            End If

                            If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestmat")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gestmatr")) = "S" Then
                                .Item("mu_matric") = dttTmpMaga1.Rows(0)("tb_dmatric")
                            End If

                            ' When the warehouse does not track lots but the article does, the
                            ' warehouse default lot code is applied. VerificaLotto converts it to
                            ' a lot number, and lLotto stays 0 if the conversion fails.
                            If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestlot")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_geslotti")) = "S" Then
                                .Item("xx_lottox") = dttTmpMaga1.Rows(0)("tb_dlottox")
                                VerificaLotto(NTSCStr(.Item("xx_lottox")), NTSCStr(.Item("mu_codart")), lLotto)
                                .Item("mu_lotto") = lLotto
                            End If

                            ' ARTICO is read again into the same dttArtico before its description
                            ' and primary unit are copied into the row.
                            If Not oCldMovi.ValCodiceDb(NTSCStr(.Item("mu_codart")), strDittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "") Then
                                Return False
                            Else
                                .Item("xx_desart") = dttArtico.Rows(0)("ar_descr")
                                .Item("xx_ump") = dttArtico.Rows(0)("ar_unmis")
                            End If

                            If Not PreparaUMP(dttArtico.Rows(0), dttUm) Then Return False

                            ' This check runs after the row has been filled, so the pallet path
                            ' reaches it only after the source location and lot defaults have been
                            ' applied.
                            If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" And bExtended = False Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296988853750000, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
                                Return False
                            End If

                            dttDati.Rows(0)("gesubicart") = dttArtico.Rows(0)("ar_gesubic")
                            dttDati.Rows(0)("gesubic") = dttTmpMaga1.Rows(0)("tb_gestubi")

                            If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga2), strDittaCorrente, "TABMAGA", "N", "", dttTmpMaga2, "", "", "") Then Return False
                            dttDati.Rows(0)("gesubicdest") = dttTmpMaga2.Rows(0)("tb_gestubi")

                            ' Destination warehouse without location management: the destination
                            ' location falls back from the warehouse default, to the
                            ' article-warehouse location, to the article's own location. The row
                            ' then turns coloured with status "V", unless a destination job order
                            ' is requested for an order-managed article, which keeps it white with
                            ' status "N".
                            If NTSCStr(dttTmpMaga2.Rows(0)("tb_gestubi")) = "N" Then
                                .Item("mu_magaz2") = lMaga2
                                .Item("mu_ubicaza") = dttTmpMaga2.Rows(0)("tb_dubicaz")
                                If NTSCStr(.Item("mu_ubicaza")).Trim = "" Then
                                    If oCldMovi.ValCodiceDb(NTSCStr(lMaga2), strDittaCorrente, "ARTMAGA", "N", "", dttTmpArt, NTSCStr(.Item("mu_codart")), NTSCStr(.Item("mu_fase")), "") Then
                                        .Item("mu_ubicaza") = dttTmpArt.Rows(0)("am_ubicaz")
                                    End If
                                    If NTSCStr(.Item("mu_ubicaza")).Trim = "" Then .Item("mu_ubicaza") = dttArtico.Rows(0)("ar_ubicaz")
                                End If
                                If bCommecaa = True And NTSCStr(dttArtico.Rows(0)("ar_gescomm")) = "S" Then
                                    .Item("xx_status") = "N"
                                    .Item("backcolor_row") = System.Drawing.Color.White.ToArgb
                                Else
                                    .Item("xx_status") = "V"
                                    .Item("backcolor_row") = System.Drawing.Color.FromArgb(255, 136, 255, 136).ToArgb
                                End If
                            End If

                            ' An article without locations gets twelve dashes as its destination
                            ' and the same status rule; this runs after the warehouse branch, so
                            ' it overrides any location set there.
                            If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then
                                .Item("mu_magaz2") = lMaga2
                                .Item("mu_ubicaza") = "".PadLeft(12, "-")
                                If bCommecaa = True And NTSCStr(dttArtico.Rows(0)("ar_gescomm")) = "S" Then
                                    .Item("xx_status") = "N"
                                    .Item("backcolor_row") = System.Drawing.Color.White.ToArgb
                                Else
                                    .Item("xx_status") = "V"
                                    .Item("backcolor_row") = System.Drawing.Color.FromArgb(255, 136, 255, 136).ToArgb
                                End If
                            End If

                        End With

                        ' On the pallet path, dttDati receives only the location flags and
                        ' PreparaDati is not called, so phase and size lists are not prepared for
                        ' pallet rows.
                        bUdC = True
                        Return True

                    End If

                End If

            End If

            ' Clears every field derived from the previous scan, so a failed or partial EAN-128
            ' decode cannot carry old phase, unit, quantity or lot values into this row.
            nFaseArticoloDaBarcode = -1
            strUnMisDaBarcode = ""
            dColliDaBarcode = 0
            dQuantDaBarcode = 0
            strLottoXDaAnalotti = ""
            strEAN128Lotto = ""
            strEAN128Matric = ""
            strEAN128DtProd = ""
            strEAN128DtScad = ""

            Dim strArticoloEAN128 As String = ""

            ' The decoded article replaces the input only when the EAN-128 translation produced a
            ' non-empty code; otherwise the raw input goes on to the BARCODE lookup.
            If TrovaArticoloEAN128(strArt, strArticoloEAN128) Then
                If strArticoloEAN128 <> "" Then
                    strArt = strArticoloEAN128
                End If
            End If

            ' A BARCODE hit replaces strArt with the linked article and keeps the barcode's phase,
            ' unit, code and size. A blank size becomes a single space, matching the default
            ' written for non-barcode rows, which AggiornaTaglia trims and skips.
            If oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "BARCODE", "S", "", dttTmpBC, "", "", "") Then
                nEanFase = NTSCInt(dttTmpBC.Rows(0)("bc_fase"))
                strEanUnMis = NTSCStr(dttTmpBC.Rows(0)("bc_unmis"))
                strEanArtico = NTSCStr(dttTmpBC.Rows(0)("bc_code"))
                strEanTagl = NTSCStr(dttTmpBC.Rows(0)("bc_tagl"))
                If strEanTagl = "" Then strEanTagl = " "
                strArt = NTSCStr(dttTmpBC.Rows(0)("bc_codart"))
                bIsEan = True

            End If

            ' Reached only after the pallet and BARCODE lookups have both failed to match, so with
            ' the flag set, a bare article code is refused silently with False.
            If bNonAccettareCodArt = True And bIsEan = False Then
                Return False
            End If

            If Not oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "") Then Return False
            If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga1), strDittaCorrente, "TABMAGA", "N", "", dttTmpMaga1, "", "", "") Then Return False

            dsShared.Tables("MOVUBIC").Rows.Add()
            With dsShared.Tables("MOVUBIC").Rows(dsShared.Tables("MOVUBIC").Rows.Count - 1)
                .Item("codditt") = strDittaCorrente
                .Item("mu_idmovub") = lMaxIDMovubic
                .Item("mu_opnome") = oApp.User.Nome
                .Item("mu_datmov") = Now.ToShortDateString
                .Item("mu_codart") = strArt
                .Item("xx_desart") = dttArtico.Rows(0)("ar_descr")
                .Item("xx_ump") = dttArtico.Rows(0)("ar_unmis")
                .Item("mu_datmov") = Now.ToShortDateString
                .Item("mu_barcode") = " "
                .Item("mu_magaz1") = lMaga1
                .Item("mu_tcindtagl") = dttArtico.Rows(0)("ar_codtagl")
                .Item("mu_tctaglia") = " "
                .Item("mu_ultagg") = Now.ToString
                .Item("mu_flsosp") = "N"
                .Item("xx_status") = "N"
                .Item("backcolor_row") = System.Drawing.Color.White.ToArgb


                ' Barcode values override the defaults written above; without a barcode, mu_fase
                ' and mu_unmis stay unset here and are left to the phase and unit prompts.
                If bIsEan = True Then
                    .Item("mu_fase") = nEanFase
                    .Item("mu_unmis") = strEanUnMis
                    .Item("mu_barcode") = strEanArtico
                    .Item("mu_tctaglia") = strEanTagl
                End If

                If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" And bExtended = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129296978660156250, "Gli articolo gestiti a ubicazioni sono movimentabili solo se è presente il modulo della Logistica Estesa")))
                    Return False
                End If

                ' The first pair of lines assigns a provisional source location; the block further
                ' down repeats the warehouse-default case and adds a fallback to the article
                ' location when that default is blank.
                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestubi")) = "N" Then .Item("mu_ubicazp") = dttTmpMaga1.Rows(0)("tb_dubicaz")
                If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then .Item("mu_ubicazp") = "".PadLeft(12, "-")

                If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga2), strDittaCorrente, "TABMAGA", "N", "", dttTmpMaga2, "", "", "") Then Return False
                dttDati.Rows(0)("gesubicdest") = dttTmpMaga2.Rows(0)("tb_gestubi")

                ' Same destination rule as the pallet path, but here the article-warehouse
                ' location is not consulted: a blank warehouse default falls back straight to
                ' ar_ubicaz.
                If NTSCStr(dttTmpMaga2.Rows(0)("tb_gestubi")) = "N" Then
                    .Item("mu_magaz2") = lMaga2
                    .Item("mu_ubicaza") = dttTmpMaga2.Rows(0)("tb_dubicaz")
                    If NTSCStr(.Item("mu_ubicaza")).Trim = "" Then .Item("mu_ubicaza") = dttArtico.Rows(0)("ar_ubicaz")
                    If bCommecaa = True And NTSCStr(dttArtico.Rows(0)("ar_gescomm")) = "S" Then
                        .Item("xx_status") = "N"
                        .Item("backcolor_row") = System.Drawing.Color.White.ToArgb
                    Else
                        .Item("xx_status") = "V"
                        .Item("backcolor_row") = System.Drawing.Color.FromArgb(255, 136, 255, 136).ToArgb
                    End If
                End If

                If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "N" Then
                    .Item("mu_magaz2") = lMaga2
                    .Item("mu_ubicaza") = "".PadLeft(12, "-")
                    If NTSCStr(.Item("mu_ubicaza")).Trim = "" Then .Item("mu_ubicaza") = dttArtico.Rows(0)("ar_ubicaz")
                    If bCommecaa = True And NTSCStr(dttArtico.Rows(0)("ar_gescomm")) = "S" Then
                        .Item("xx_status") = "N"
                        .Item("backcolor_row") = System.Drawing.Color.White.ToArgb
                    Else
                        .Item("xx_status") = "V"
                        .Item("backcolor_row") = System.Drawing.Color.FromArgb(255, 136, 255, 136).ToArgb
                    End If
                End If

                ' Runs after the destination logic; when only the article manages locations, the
                ' warehouse default is used, or the article location if that default is blank.
                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestubi")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" Then
                    .Item("mu_ubicazp") = dttTmpMaga1.Rows(0)("tb_dubicaz")
                    If NTSCStr(.Item("mu_ubicazp")).Trim = "" Then .Item("mu_ubicazp") = dttArtico.Rows(0)("ar_ubicaz")
                End If

                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestmat")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_gestmatr")) = "S" Then
                    .Item("mu_matric") = dttTmpMaga1.Rows(0)("tb_dmatric")
                End If

                ' The lot default is resolved the same way as on the pallet path; mu_lotto
                ' receives whatever lLotto holds after VerificaLotto, which is 0 when the code is
                ' not found.
                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestlot")) = "N" And NTSCStr(dttArtico.Rows(0)("ar_geslotti")) = "S" Then
                    .Item("xx_lottox") = dttTmpMaga1.Rows(0)("tb_dlottox")
                    VerificaLotto(NTSCStr(.Item("xx_lottox")), NTSCStr(.Item("mu_codart")), lLotto)
                    .Item("mu_lotto") = lLotto
                End If

            End With

            ' Fills the flags that tell the caller which fields to ask for. A barcode scan already
            ' fixes phase and size, so gesfase and gestco become "N". If the warehouse does not
            ' track serials, an article that does gets defmatri from the warehouse and gesmatri
            ' forced to "N". A gescomm of "0" is normalised to "N".
            With dttDati.Rows(0)
                .Item("gescomm") = dttArtico.Rows(0)("ar_gescomm")
                .Item("geslotto") = dttArtico.Rows(0)("ar_geslotti")
                .Item("gesmatri") = dttArtico.Rows(0)("ar_gestmatr")
                If bIsEan = False Then
                    .Item("gesfase") = dttArtico.Rows(0)("ar_gesfasi")
                    .Item("gestco") = dttArtico.Rows(0)("ar_codtagl")
                Else
                    .Item("gesfase") = "N"
                    .Item("gestco") = "N"
                End If
                .Item("gesubicart") = dttArtico.Rows(0)("ar_gesubic")
                .Item("gesubic") = dttTmpMaga1.Rows(0)("tb_gestubi")
                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestmat")) = "N" Then
                    If NTSCStr(.Item("gesmatri")) = "S" Then
                        .Item("defmatri") = dttTmpMaga1.Rows(0)("tb_dmatric")
                    End If
                    .Item("gesmatri") = "N"
                End If
                If NTSCStr(dttTmpMaga1.Rows(0)("tb_gestlot")) = "N" Then .Item("geslotto") = "N"
                If NTSCStr(.Item("gescomm")) = "0" Then .Item("gescomm") = "N"
            End With


            If Not PreparaUMP(dttArtico.Rows(0), dttUm) Then Return False

            ' Builds the phase list, returning the last phase through lUltFase, and the size list,
            ' according to the flags just set; it fails the whole scan if either list cannot be
            ' built.
            If Not PreparaDati(NTSCStr(dttArtico.Rows(0)("ar_codart")), dttDati.Rows(0), dttFase, lUltFase, dttTco) Then Return False

            dttTmp.Dispose()
            dttMaxId.Dispose()
            dttTmpBC.Dispose()
            dttTmpMaga1.Dispose()
            dttTmpMaga2.Dispose()

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
                ' On the event path, RejectChanges rolls back every change to dsShared since the
                ' last AcceptChanges, including the row appended by this call and any other
                ' unsaved edits in the list.
                dsShared.RejectChanges()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Finds an article already in the list rather than adding one. Numeric input starting with "8"
    ''' is first matched against pallet ids in MOVUBIC and, if found, returns that row's id.
    ''' Otherwise the input is decoded like in VerificaArticolo, and the call fails unless some
    ''' MOVUBIC row carries the resolved article. The flags in dttDati and the phase and size lists
    ''' are then rebuilt, and strArtico receives the resolved code.
    ''' </summary>
    Public Overridable Function ArticoloPrelevato(strArt As String, lMaga As Integer, ByRef strArtico As String, ByRef lIDMovUb As Integer, ByRef dttDati As DataTable, ByRef dttFase As DataTable, ByRef dttTco As DataTable, ByRef lFase As Integer, ByRef strTco As String) As Boolean

        Dim foundRows() As DataRow

        Dim dttTmp As New DataTable
        Dim dttTmpBC As New DataTable
        Dim dttTmpMaga As New DataTable
        Dim bIsEan As Boolean = False

        Try

            ' AndAlso keeps Substring from running on input that IsNumeric already rejected, such
            ' as an empty string.
            If IsNumeric(strArt) AndAlso strArt.Substring(0, 1) = "8" Then

                foundRows = dsShared.Tables("MOVUBIC").Select("mu_idpall = " & CStrSQL(strArt))

                ' The array length converts to Boolean, so any non-zero count counts as found;
                ' only the first matching row's id is returned.
                If foundRows.Length Then
                    lIDMovUb = NTSCInt(foundRows(0)("mu_idmovub"))
                    Return True
                End If

            End If

            nFaseArticoloDaBarcode = -1
            strUnMisDaBarcode = ""
            dColliDaBarcode = 0
            dQuantDaBarcode = 0
            strLottoXDaAnalotti = ""
            strEAN128Lotto = ""
            strEAN128Matric = ""
            strEAN128DtProd = ""
            strEAN128DtScad = ""

            Dim strArticoloEAN128 As String = ""

            If TrovaArticoloEAN128(strArt, strArticoloEAN128) Then
                If strArticoloEAN128 <> "" Then
                    strArt = strArticoloEAN128
                End If
            End If

            ' A barcode supplies the phase and size directly through the ByRef lFase and strTco,
            ' and PreparaDati later receives that lFase.
            If oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "BARCODE", "S", "", dttTmpBC, "", "", "") Then
                strArt = NTSCStr(dttTmpBC.Rows(0)("bc_codart"))
                lFase = NTSCInt(dttTmpBC.Rows(0)("bc_fase"))
                strTco = NTSCStr(dttTmpBC.Rows(0)("bc_tagl"))
                bIsEan = True

            End If

            ' Only the first match matters to the caller. When no row in the current list has this
            ' article, the function returns False before any lookup or flag update.
            foundRows = dsShared.Tables("MOVUBIC").Select("mu_codart = " & CStrSQL(strArt))

            If foundRows.Length = 0 Then Return False

            If Not oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then Return False
            If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttTmpMaga, "", "", "") Then Return False

            With dttDati.Rows(0)

                .Item("gescomm") = dttTmp.Rows(0)("ar_gescomm")
                .Item("geslotto") = dttTmp.Rows(0)("ar_geslotti")
                .Item("gesmatri") = dttTmp.Rows(0)("ar_gestmatr")

                If bIsEan = False Then
                    .Item("gesfase") = dttTmp.Rows(0)("ar_gesfasi")
                    ' ar_codtagl is stored already converted to an integer here, while
                    ' VerificaArticolo stores it raw; PreparaDati converts it with NTSCInt either
                    ' way.
                    .Item("gestco") = NTSCInt(dttTmp.Rows(0)("ar_codtagl"))
                Else
                    .Item("gesfase") = "N"
                    .Item("gestco") = "N"
                End If
                .Item("gesubic") = NTSCStr(dttTmpMaga.Rows(0)("tb_gestubi"))
                If NTSCStr(dttTmpMaga.Rows(0)("tb_gestmat")) = "N" Then .Item("gesmatri") = "N"
                If NTSCStr(dttTmpMaga.Rows(0)("tb_gestlot")) = "N" Then .Item("geslotto") = "N"

            End With

            If Not PreparaDati(strArt, dttDati.Rows(0), dttFase, lFase, dttTco) Then Return False

            strArtico = strArt

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that discards the alphanumeric lot text by passing an empty string for
    ''' it.
    ''' </summary>
    Public Overridable Function VerificaGS1(strCode As String, ByRef strBarcodeOut As String, ByRef lLottoOut As Integer) As Boolean

        Try

            Return VerificaGS1(strCode, strBarcodeOut, lLottoOut, "")

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads a GS1 code made of AI 01, then a 14-character value, then AI 10, then the batch. For
    ''' example, "01" + "12345678901234" + "10" + "L42" looks up barcode "2345678901234" (13
    ''' characters from index 3) with batch "L42". A custom override runs first, and its output
    ''' arguments are read back from alOut.
    ''' </summary>
    Public Overridable Function VerificaGS1(strCode As String, ByRef strBarcodeOut As String, ByRef lLottoOut As Integer, ByRef strLottOut As String) As Boolean
        Dim dttBarcode As New DataTable
        Dim alOut As ArrayList
        Dim CustomRet As New Object
        Dim oParam(3) As Object

        Try

            ' The four arguments are packed into alOut so a custom implementation can replace this
            ' method. When it handles the call, the three outputs are copied back from positions 1
            ' to 3, and its own return value is used.
            CustomRet = Nothing

            oParam(0) = strCode
            oParam(1) = strBarcodeOut
            oParam(2) = lLottoOut
            oParam(3) = strLottOut

            alOut = New ArrayList(oParam)

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alOut, CustomRet) Then
                strBarcodeOut = alOut(1)
                lLottoOut = alOut(2)
                strLottOut = alOut(3)
                Return CustomRet
            End If

            ' The AI 01 prefix, its 14-digit value and the AI 10 marker take the first 18
            ' characters, so shorter input cannot contain a batch and is rejected.
            If strCode.Length < 18 Then Return False
            If strCode.IndexOf("01") = 0 And strCode.IndexOf("10", 16) = 16 Then
                strBarcodeOut = strCode.Substring(3, 13)
                If oCldMovi.ValCodiceDb(strBarcodeOut, strDittaCorrente, "BARCODE", "S", "", dttBarcode, "", "", "") Then
                    ' The batch text is returned even when VerificaLotto then fails; lLottoOut
                    ' changes only when the lot is found for the barcode's article.
                    strLottOut = strCode.Substring(18)
                    Return VerificaLotto(strCode.Substring(18), NTSCStr(dttBarcode.Rows(0)("bc_codart")), lLottoOut)
                End If
            End If
            Return False

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Builds the unit choices for the article, using the same text for code and value. The primary
    ''' unit is always row 0, and the secondary and pack units follow only when non-blank. For
    ''' example, "PZ", "CF" and "" give two rows. Columns are added on every call, so dttUm must be
    ''' a fresh table.
    ''' </summary>
    Public Overridable Function PreparaUMP(dtrArtico As DataRow, ByRef dttUm As DataTable) As Boolean

        Try

            dttUm.Columns.Add("cod")
            dttUm.Columns.Add("val")

            dttUm.Rows.Add()
            dttUm.Rows(0)("cod") = dtrArtico("ar_unmis")
            dttUm.Rows(0)("val") = dtrArtico("ar_unmis")

            If NTSCStr(dtrArtico("ar_unmis2")).Trim <> "" Then
                dttUm.Rows.Add()
                dttUm.Rows(1)("cod") = dtrArtico("ar_unmis2")
                dttUm.Rows(1)("val") = dtrArtico("ar_unmis2")
            End If

            ' Indexed through Count - 1, so the pack unit lands at index 1 when there is no
            ' secondary unit and at index 2 otherwise.
            If NTSCStr(dtrArtico("ar_confez2")).Trim <> "" Then
                dttUm.Rows.Add()
                dttUm.Rows(dttUm.Rows.Count - 1)("cod") = dtrArtico("ar_confez2")
                dttUm.Rows(dttUm.Rows.Count - 1)("val") = dtrArtico("ar_confez2")
            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Builds only the lists the flags ask for: phases when gesfase is "S", through the data layer,
    ''' which also returns lFase; and sizes when gestco converts to a non-zero integer.
    ''' </summary>
    Public Overridable Function PreparaDati(strArt As String, dtrDati As DataRow, ByRef dttFase As DataTable, ByRef lFase As Integer, ByRef dttTco As DataTable) As Boolean

        Try

            If NTSCStr(dtrDati("gesfase")) = "S" Then
                If Not oCldMovi.PreparaFase(strDittaCorrente, strArt, dttFase, lFase) Then Return False
            End If

            If NTSCInt(dtrDati("gestco")) <> 0 Then
                If Not PreparaTco(strArt, dttTco) Then Return False
            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads the size table row for the article and copies the tb_dest01 to tb_dest24 values in
    ''' order into dttTco, stopping at the first blank. For example, "S", "M" and a blank give two
    ''' rows. The loop ends when lIndex reaches 25, so at most 24 sizes are copied. The columns are
    ''' added only when the size table returns a row.
    ''' </summary>
    Public Overridable Function PreparaTco(strArt As String, ByRef dttTco As DataTable) As Boolean

        Dim dttTmp As New DataTable
        Dim lIndex As Integer

        Try

            If Not oCldMovi.PreparaTco(strDittaCorrente, strArt, dttTmp) Then Return False

            If dttTmp.Rows.Count <> 0 Then
                dttTco.Columns.Add("cod")
                dttTco.Columns.Add("val")
                lIndex = 1
                Do
                    If dttTmp.Rows(0)("tb_dest" & lIndex.ToString.PadLeft(2, "0")).ToString.Trim = "" Then Exit Do
                    dttTco.Rows.Add()
                    dttTco.Rows(lIndex - 1)("val") = dttTmp.Rows(0)("tb_dest" & lIndex.ToString.PadLeft(2, "0"))
                    dttTco.Rows(lIndex - 1)("cod") = dttTmp.Rows(0)("tb_dest" & lIndex.ToString.PadLeft(2, "0"))
                    lIndex = lIndex + 1
                Loop Until lIndex = 25
            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Loads the working rows saved under strUser into dsOut and makes it the shared dataset.
    ''' Database defaults are applied, mu_tctaglia becomes non-nullable, and a backcolor_row column
    ''' is added for the grid. If the rows belong to another user name, they are reassigned to the
    ''' current user, marked suspended, and loaded again by a recursive call. That call has strUser
    ''' equal to the current user, so it does not recurse further.
    ''' </summary>
    Public Overridable Function ApriMovi(strUser As String, ByRef dsOut As DataSet) As Boolean

        Dim lIndex As Integer

        Try

            If Not oCldMovi.ApriMovi(strDittaCorrente, strUser, dsOut) Then Return False
            oCldMovi.SetTableDefaultValueFromDB("MOVUBIC", dsOut)
            dsOut.Tables("MOVUBIC").Columns("mu_tctaglia").AllowDBNull = False

            dsOut.Tables("MOVUBIC").Columns.Add("backcolor_row", GetType(String))

            SetDefaultValue(dsOut)

            dsShared = dsOut

            If dsShared.Tables("MOVUBIC").Rows.Count <> 0 Then
                If strUser <> oApp.User.Nome Then
                    If Not oCldMovi.AggiornaUser(strDittaCorrente, strUser, oApp.User.Nome) Then Return False
                    If Not oCldMovi.AggiornaStatoSospeso(strDittaCorrente, oApp.User.Nome, "S") Then Return False
                    If Not ApriMovi(oApp.User.Nome, dsOut) Then Return False
                    Return True
                End If
            End If

            ' Status follows the destination location alone: a blank mu_ubicaza gives "N" with
            ' white, any value gives "V" with the coloured background used elsewhere for completed
            ' rows.
            For lIndex = 0 To dsShared.Tables("MOVUBIC").Rows.Count - 1
                If NTSCStr(dsShared.Tables("MOVUBIC").Rows(lIndex)("mu_ubicaza")).Trim = "" Then
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_status") = "N"
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("backcolor_row") = System.Drawing.Color.White.ToArgb
                Else
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_status") = "V"
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("backcolor_row") = System.Drawing.Color.FromArgb(255, 136, 255, 136).ToArgb
                End If

                ' Blank xx_ubic and xx_ubicst are filled from the article's ar_ubicaz and
                ' ar_ubicst columns returned with each row.
                If NTSCStr(dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_ubic")).Trim = "" Then
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_ubic") = dsShared.Tables("MOVUBIC").Rows(lIndex)("ar_ubicaz")
                End If

                If NTSCStr(dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_ubicst")).Trim = "" Then
                    dsShared.Tables("MOVUBIC").Rows(lIndex)("xx_ubicst") = dsShared.Tables("MOVUBIC").Rows(lIndex)("ar_ubicst")
                End If

            Next

            ' The handlers are attached before AcceptChanges, which marks the freshly loaded and
            ' decorated rows as unchanged, so only later edits count as pending changes.
            AddHandler dsShared.Tables("MOVUBIC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("MOVUBIC").ColumnChanged, AddressOf AfterColUpdate
            dsShared.AcceptChanges()

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function SalvaMovi() As Boolean

        Try

            ' AcceptChanges runs only after the data layer reports success, so after a failure the
            ' rows keep their pending state and the save can be retried.
            If Not oCldMovi.SalvaMovi(strDittaCorrente, dsShared.Tables("MOVUBIC")) Then Return False
            dsShared.AcceptChanges()

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function CancellaMovi() As Boolean

        Try

            ' Removes the current user's working rows in the database only; dsShared is left as it
            ' is until ApriMovi is called again.
            Return oCldMovi.CancellaMovi(strDittaCorrente, oApp.User.Nome)

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Turns the whole list into one document. Every row must have a destination location, and four
    ''' registry options must be non-zero. A type "Z" document for the current year is then opened
    ''' and numbered, and each row is written as an unload line and a load line. Serials and sizes
    ''' are attached to each line, the document is saved, pallets are optionally created, and the
    ''' list is deleted and reloaded into dsOut. strSerie and lNuma return the series and number
    ''' used.
    ''' </summary>
    Public Overridable Function Completa(ByRef dsOut As DataSet, ByRef strSerie As String, ByRef lNuma As Integer) As Boolean

        Dim lIndex As Integer
        Dim dsTmp As New DataSet
        Dim dtrTmp As DataRow
        Dim dtrSet() As DataRow
        Dim dttTmp As New DataTable
        Dim dttArtico As New DataTable
        Dim lAppFirePrevFiscalCode As Integer
        Dim lFirePrevTableCode As Integer
        Dim lFirePrevReasonCode As Integer
        Dim lFireAutoTableCode As Integer
        Dim lServRealeCode As Integer
        Dim lFirePrevMinComp As Integer
        Dim lFirePrevSubjCode As Integer
        Dim dtrRigaDOC As Data.DataRow
        Dim lAnno As Integer

        Try

            ' The destination location is checked for every row before anything is written; the
            ' first blank one stops the run with a message.
            For lIndex = 0 To dsShared.Tables("MOVUBIC").Rows.Count - 1
                If NTSCStr(dsShared.Tables("MOVUBIC").Rows(lIndex)("mu_ubicaza")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128820311731419475, "Alcune righe non sono state completate con l'ubicazione di destinazione")))
                    Return False
                End If
            Next

            ' Options are read from BSRMMOVI/OPZIONI with "0" as default, so an unset option reads
            ' as 0; only the document type, the two causals used on the lines, and the account are
            ' checked below.
            lAppFirePrevFiscalCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "TipoBollaFattura", "0", "", "0"))
            lFirePrevTableCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "CausaleCarVal", "0", "", "0"))
            lFirePrevReasonCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "CausaleCarNoVal", "0", "", "0"))
            lFireAutoTableCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "CausaleScarico", "0", "", "0"))
            lFirePrevMinComp = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "CriterioValorizz", "0", "", "0"))
            lFirePrevSubjCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "Conto", "0", "", "0"))
            lServRealeCode = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "StagioneTagliaColore", "0", "", "0"))
            lAnno = NTSCInt(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "AnnoTagliaColore", "0", "", "0"))
            strSerie = NTSCStr(oCldMovi.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "Serie", " ", "", " "))


            If lAppFirePrevFiscalCode = 0 Or lFirePrevReasonCode = 0 Or lFireAutoTableCode = 0 Or lFirePrevSubjCode = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128820343370420029, "Non tutti i valori di registro sono stati impostati correttamente." & vbCrLf & "Impossibile continuare")))
                Return False
            End If

            ' An empty list returns False without a message, after the registry options have
            ' already been validated.
            If dsShared.Tables("MOVUBIC").Rows.Count = 0 Then Return False

            If Not oCleBoll.ApriDoc(strDittaCorrente, True, "Z", Now.Year, strSerie, 0, dsTmp) Then Return False

            oCleBoll.bInApriDocSilent = True

            ' The number is read from the numbering table for type "Z", this series and year, then
            ' passed to NuovoDocumento, which creates the header in dttET.
            lNuma = oCldMovi.LegNuma(strDittaCorrente, "Z", strSerie, Now.Year, True)

            If Not oCleBoll.NuovoDocumento(strDittaCorrente, "Z", Now.Year, strSerie, lNuma) Then Return False

            oCleBoll.bInNuovoDocSilent = True

            oCleBoll.bDocEmesso = False

            ' Any lines left in the document entity are cleared, so the document contains only the
            ' lines built from this list.
            oCleBoll.dttEC.Clear()

            With oCleBoll.dttET.Rows(0)
                oCleBoll.dttET.Rows(0)("et_conto") = lFirePrevSubjCode
                oCleBoll.dttET.Rows(0)("et_tipobf") = lAppFirePrevFiscalCode
                oCleBoll.dttET.Rows(0)("et_causale") = lFireAutoTableCode
                ' The header warehouse comes from the first list row only; each line carries its
                ' own warehouse from its row.
                oCleBoll.dttET.Rows(0)("et_magaz") = dsShared.Tables("MOVUBIC").Rows(0)("mu_magaz1")
                oCleBoll.dttET.Rows(0)("et_codstag") = lServRealeCode
                oCleBoll.dttET.Rows(0)("et_annotco") = lAnno
                oCleBoll.dttET.Rows(0)("et_datdoc") = Now
                oCleBoll.dttET.Rows(0)("et_ultagg") = Now
                oCleBoll.dttET.Rows(0)("et_opnome") = oApp.User.Nome
            End With

            ' These columns hold the document keys of each row's load line, which CreaPallet
            ' receives later through the selected MOVUBIC rows.
            If bGeneraPallet Then
                dsShared.Tables("MOVUBIC").Columns.Add("xx_tipork")
                dsShared.Tables("MOVUBIC").Columns.Add("xx_anno")
                dsShared.Tables("MOVUBIC").Columns.Add("xx_serie")
                dsShared.Tables("MOVUBIC").Columns.Add("xx_numdoc")
                dsShared.Tables("MOVUBIC").Columns.Add("xx_riga")
            End If


            ' Every list row yields exactly two lines with the same quantity. The unload line
            ' leaves mu_magaz1 with the source job order, and the load line enters mu_magaz2 with
            ' the destination one. For example, three rows give six lines.
            For lIndex = 0 To dsShared.Tables("MOVUBIC").Rows.Count - 1

                dtrRigaDOC = dsShared.Tables("MOVUBIC").Rows(lIndex)

                'Scarico
                oCleBoll.dttEC.Rows.Add()
                With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
                    .Item("codditt") = "."
                    .Item("codditt") = strDittaCorrente
                    .Item("ec_magaz") = dtrRigaDOC("mu_magaz1")
                    .Item("ec_causale") = lFireAutoTableCode
                    .Item("ec_causale2") = 0
                    .Item("ec_matric") = dtrRigaDOC("mu_barcode")
                    .Item("ec_codart") = dtrRigaDOC("mu_codart")
                    .Item("ec_fase") = dtrRigaDOC("mu_fase")
                    .Item("ec_unmis") = dtrRigaDOC("mu_unmis")
                    .Item("ec_colli") = dtrRigaDOC("mu_colli")
                    .Item("ec_quant") = dtrRigaDOC("mu_quant")
                    .Item("ec_commeca") = dtrRigaDOC("mu_commecap")
                    .Item("ec_lotto") = dtrRigaDOC("mu_lotto")
                    .Item("ec_ultagg") = Now
                    .Item("ec_tctaglia") = dtrRigaDOC("mu_tctaglia")
                    .Item("ec_tcindtagl") = dtrRigaDOC("mu_tcindtagl")
                    ' The article is read for each row to decide whether the line carries a
                    ' location; that location is padded to 12 characters with dashes, so "A01"
                    ' becomes "A01---------".
                    If Not oCldMovi.ValCodiceDb(NTSCStr(dtrRigaDOC("mu_codart")), strDittaCorrente, "ARTICO", "S", "", dttArtico, "", "", "") Then Return False
                    If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" Then
                        .Item("ec_ubicaz") = NTSCStr(dtrRigaDOC("mu_ubicazp")).PadRight(12, "-")
                    End If
                End With


                ' AggiornaMatricola and AggiornaTaglia both work on the last line in dttEC, so
                ' they must run right after the line they refer to, once for the unload and again
                ' after the load.
                If Not AggiornaMatricola(dtrRigaDOC) Then Return False
                If Not AggiornaTaglia(dtrRigaDOC) Then Return False


                'Carico
                oCleBoll.dttEC.Rows.Add()
                With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)
                    .Item("codditt") = "."
                    .Item("codditt") = strDittaCorrente
                    .Item("ec_magaz") = dtrRigaDOC("mu_magaz2")
                    .Item("ec_causale") = lFirePrevReasonCode
                    .Item("ec_causale2") = 0
                    .Item("ec_matric") = dtrRigaDOC("mu_barcode")
                    .Item("ec_codart") = dtrRigaDOC("mu_codart")
                    .Item("ec_fase") = dtrRigaDOC("mu_fase")
                    .Item("ec_unmis") = dtrRigaDOC("mu_unmis")
                    .Item("ec_colli") = dtrRigaDOC("mu_colli")
                    .Item("ec_quant") = dtrRigaDOC("mu_quant")
                    .Item("ec_commeca") = dtrRigaDOC("mu_commecaa")
                    .Item("ec_lotto") = dtrRigaDOC("mu_lotto")
                    .Item("ec_ultagg") = Now
                    .Item("ec_tctaglia") = dtrRigaDOC("mu_tctaglia")
                    .Item("ec_tcindtagl") = dtrRigaDOC("mu_tcindtagl")

                    ' The keys are copied from the load line as it stands at this point, so each
                    ' list row is tied to its load line rather than its unload line.
                    If bGeneraPallet Then
                        dtrRigaDOC("xx_tipork") = .Item("ec_tipork")
                        dtrRigaDOC("xx_anno") = .Item("ec_anno")
                        dtrRigaDOC("xx_serie") = .Item("ec_serie")
                        dtrRigaDOC("xx_numdoc") = .Item("ec_numdoc")
                        dtrRigaDOC("xx_riga") = .Item("ec_riga")
                    End If

                    If NTSCStr(dttArtico.Rows(0)("ar_gesubic")) = "S" Then
                        .Item("ec_ubicaz") = NTSCStr(dtrRigaDOC("mu_ubicaza")).PadRight(12, "-")
                    End If

                End With

                If Not AggiornaMatricola(dtrRigaDOC) Then Return False
                If Not AggiornaTaglia(dtrRigaDOC) Then Return False

            Next

            ' Each line goes through SettaValoriRiga only after all lines exist and before the
            ' document is saved.
            For Each dtrTmp In oCleBoll.dttEC.Rows
                oCleBoll.SettaValoriRiga(dtrTmp)
            Next

            If Not oCleBoll.SalvaDocumento("N") Then Return False

            'Genera pallet
            If bGeneraPallet Then

                Dim strUDC As String = ""
                ' The exclusion list starts with one quoted literal, so the NOT IN clause is never
                ' empty. Each destination location that has been handled is appended to it, so
                ' each distinct mu_ubicaza gets one pallet. For example, rows at X, Y, X give a
                ' pallet for X holding rows 1 and 3 and a pallet for Y, and the third pass finds
                ' nothing.
                Dim strTmpUbic As String = "'@#$%&'"

                For lIndex = 0 To dsShared.Tables("MOVUBIC").Rows.Count - 1

                    dtrSet = dsShared.Tables("MOVUBIC").Select("mu_ubicaza = " & CStrSQL(dsShared.Tables("MOVUBIC").Rows(lIndex)("mu_ubicaza")) & _
                                                               " AND mu_ubicaza NOT IN (" & strTmpUbic & ")")

                    If dtrSet.Length > 0 Then

                        ' All rows sharing the current destination are passed together, and strUDC
                        ' receives the pallet code used for the print event.
                        oCldMovi.CreaPallet(strDittaCorrente, dtrSet, strUDC)
                        strTmpUbic &= ", " & CStrSQL(dsShared.Tables("MOVUBIC").Rows(lIndex)("mu_ubicaza"))

                        If bStampaPallet Then
                            ThrowRemoteEvent(New NTSEventArgs("STAMPAUDC", strUDC))
                        End If

                    End If


                Next

            End If

            ' Runs only after the document and pallets are done; the list is deleted and reloaded,
            ' so dsOut and dsShared end up holding whatever rows remain stored for the user.
            If Not oCldMovi.CancellaMovi(strDittaCorrente, oApp.User.Nome) Then Return False
            If Not ApriMovi(oApp.User.Nome, dsOut) Then Return False

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Attaches the row's serial to the last line in dttEC, copying that line's keys and quantity
    ''' with rigaa 1. A blank serial adds nothing. Called after both the unload and the load line,
    ''' it gives each line its own serial record.
    ''' </summary>
    Public Overridable Function AggiornaMatricola(dtrCurr As DataRow) As Boolean

        Dim dtrRow As DataRow

        Try

            If NTSCStr(dtrCurr("mu_matric")).Trim <> "" Then

                oCleBoll.dttMOVMATR.Rows.Add()
                dtrRow = oCleBoll.dttMOVMATR.Rows(oCleBoll.dttMOVMATR.Rows.Count - 1)

                dtrRow("mma_tipork") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_tipork")
                dtrRow("mma_serie") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_serie")
                dtrRow("mma_numdoc") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_numdoc")
                dtrRow("mma_anno") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_anno")
                dtrRow("mma_riga") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_riga")
                dtrRow("mma_rigaa") = 1
                dtrRow("mma_quant") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_quant")
                dtrRow("mma_matric") = dtrCurr("mu_matric")
                dtrRow("mma_note") = ""

            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Records the row quantity in the size column of the last line in dttEC. The index of the
    ''' row's size is found among tb_dest01 to tb_dest24 of the size table. For example, sizes "S",
    ''' "M", "L" and a row size of "M" give lIndex 2, so ec_quant02 receives mu_quant. A size that
    ''' is blank after trimming, such as the single-space default, is skipped.
    ''' </summary>
    Public Overridable Function AggiornaTaglia(dtrCurr As DataRow) As Boolean

        Dim foundRows() As DataRow
        Dim dtrTmp As DataRow
        Dim dttTagl As New DataTable
        Dim lIndex As Integer
        Dim dtrTarget As DataRow

        Try

            If NTSCStr(dtrCurr("mu_tctaglia")).Trim <> "" Then

                oCldMovi.ValCodiceDb(NTSCStr(dtrCurr("mu_tcindtagl")), strDittaCorrente, "TABTAGL", "N", "", dttTagl, "", "", "")

                For lIndex = 1 To 24
                    If NTSCStr(dttTagl.Rows(0)("tb_dest" & lIndex.ToString("00"))) = NTSCStr(dtrCurr("mu_tctaglia")) Then Exit For
                Next

                ' A line already having a size row is updated in place; otherwise a new dttECTC
                ' row is added and given the line's keys.
                foundRows = oCleBoll.dttECTC.Select("ec_riga = " & NTSCInt(oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_riga")))

                If foundRows.Length = 0 Then
                    oCleBoll.dttECTC.Rows.Add()
                    dtrTarget = oCleBoll.dttECTC.Rows(oCleBoll.dttECTC.Rows.Count - 1)
                Else
                    dtrTarget = foundRows(0)
                End If

                With dtrTarget
                    .Item("ec_tipork") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_tipork")
                    .Item("ec_serie") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_serie")
                    .Item("ec_numdoc") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_numdoc")
                    .Item("ec_anno") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_anno")
                    .Item("ec_riga") = oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)("ec_riga")
                End With

                dtrTarget("ec_quant" & lIndex.ToString("00")) = dtrCurr("mu_quant")

            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function ApriOperat(ByRef dttApri As DataTable) As Boolean

        Try

            Return oCldMovi.ApriOperat(strDittaCorrente, dttApri)

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Converts a lot code to its numeric lot for the article. The alphanumeric lookup is tried
    ''' first; if it finds nothing and the text is numeric, the text is treated as the lot number
    ''' itself in ANALOTTI. For example, "17" can match lot 17 this way, while an unknown "L42"
    ''' returns False. lLotto changes only on success.
    ''' </summary>
    Public Overridable Function VerificaLotto(strLotto As String, strArt As String, ByRef lLotto As Integer) As Boolean

        Dim dttTmp As New DataTable

        Try

            If Not oCldMovi.VerificaLottoAlfanum(strDittaCorrente, strLotto, strArt, dttTmp) Then Return False

            If dttTmp.Rows.Count = 0 Then
                If IsNumeric(strLotto) Then
                    oCldMovi.ValCodiceDb(strLotto, strDittaCorrente, "ANALOTTI", "S", "", dttTmp, strArt, "", "")
                    If dttTmp.Rows.Count = 0 Then Return False
                Else
                    Return False
                End If
            End If

            lLotto = NTSCInt(dttTmp.Rows(0)("alo_lotto"))

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Converts dColli, expressed in unit strUm, to a quantity in the primary unit. The primary
    ''' unit is kept as is, the secondary unit is divided by ar_conver, and the pack unit is
    ''' multiplied by ar_qtacon2. For example, with ar_conver 12, 24 in the secondary unit gives 2;
    ''' with ar_qtacon2 6, 3 packs give 18.
    ''' </summary>
    Public Overridable Function CalcolaQta(strArt As String, dColli As Decimal, strUm As String, ByRef dQta As Decimal) As Boolean

        Dim dttTmp As New DataTable
        Dim dtrArt As DataRow

        Try

            If Not oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttTmp, "", "", "") Then Return False

            dtrArt = dttTmp.Rows(0)

            ' Select Case takes the first unit that matches, so if two unit fields hold the same
            ' text the earlier formula wins. A unit matching none leaves dQta unchanged while
            ' still returning True, and a zero ar_conver makes the Decimal division throw into the
            ' handler below.
            Select Case strUm

                Case NTSCStr(dtrArt("ar_unmis"))
                    dQta = dColli

                Case NTSCStr(dtrArt("ar_unmis2"))
                    dQta = (dColli / NTSCDec(dtrArt("ar_conver")))

                Case NTSCStr(dtrArt("ar_confez2"))
                    dQta = (dColli * NTSCDec(dtrArt("ar_qtacon2")))

            End Select

            dtrArt = Nothing

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Saves the list first and marks the user's rows suspended only if the save succeeded, so a
    ''' failed save never leaves rows flagged as suspended.
    ''' </summary>
    Public Overridable Function Sospendi() As Boolean

        Try

            If Not SalvaMovi() Then Return False

            Return oCldMovi.AggiornaStatoSospeso(strDittaCorrente, oApp.User.Nome, "S")

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    Public Overridable Function TrovaBC(strCodart As String, ByRef dttTmp As DataTable) As Boolean

        Try

            Return oCldMovi.TrovaBC(strDittaCorrente, strCodart, dttTmp)

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    ''' <summary>
    ''' Returns the article's stock per warehouse in dttTmp. When bConsideraMovInCorso is set,
    ''' quantities of movements in progress are subtracted per xx_maga. A warehouse found only among
    ''' those movements is appended with its quantity negated. For example, stock of 10 in warehouse
    ''' 1, with in-progress quantities of 4 there and 3 in warehouse 2, gives 6 and -3. ItemArray
    ''' copying requires both tables to share one column layout.
    ''' </summary>
    Public Overridable Function TrovaEsistArt(dtrRow As DataRow, ByRef dttTmp As DataTable) As Boolean

        Dim lIndex As Integer
        Dim foundRows() As DataRow
        Dim dttMovInCorso As New DataTable

        Try

            If Not oCldMovi.TrovaEsistArt(strDittaCorrente, dtrRow, dttTmp) Then Return False

            If bConsideraMovInCorso Then

                If Not oCldMovi.TrovaEsistArtInCorso(strDittaCorrente, dtrRow, dttMovInCorso) Then Return False

                For lIndex = 0 To dttMovInCorso.Rows.Count - 1

                    foundRows = dttTmp.Select("xx_maga = " & NTSCInt(dttMovInCorso.Rows(lIndex)("xx_maga")))

                    If foundRows.Length = 0 Then
                        dttTmp.Rows.Add()
                        dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttMovInCorso.Rows(lIndex).ItemArray
                        dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = NTSCDec(dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant")) * (-1)
                    Else
                        foundRows(0)("xx_quant") = NTSCDec(foundRows(0)("xx_quant")) - NTSCDec(dttMovInCorso.Rows(lIndex)("xx_quant"))
                    End If

                Next

            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Same netting as TrovaEsistArt, but matched on warehouse plus location, so an in-progress
    ''' movement reduces only the location it comes from.
    ''' </summary>
    Public Overridable Function TrovaEsistUbic(dtrRow As DataRow, bLotto As Boolean, bComm As Boolean, ByRef dttTmp As DataTable) As Boolean

        Dim lIndex As Integer
        Dim foundRows() As DataRow
        Dim dttMovInCorso As New DataTable

        Try

            If Not oCldMovi.TrovaEsistUbic(strDittaCorrente, dtrRow, bLotto, bComm, dttTmp) Then Return False

            If bConsideraMovInCorso Then

                If Not oCldMovi.TrovaEsistUbicInCorso(strDittaCorrente, dtrRow, dttMovInCorso) Then Return False

                For lIndex = 0 To dttMovInCorso.Rows.Count - 1

                    foundRows = dttTmp.Select("xx_maga = " & NTSCInt(dttMovInCorso.Rows(lIndex)("xx_maga")) & " AND xx_ubicaz = " & CStrSQL(dttMovInCorso.Rows(lIndex)("xx_ubicaz")))

                    If foundRows.Length = 0 Then
                        dttTmp.Rows.Add()
                        dttTmp.Rows(dttTmp.Rows.Count - 1).ItemArray = dttMovInCorso.Rows(lIndex).ItemArray
                        dttTmp.Rows(dttTmp.Rows.Count - 1)("xx_quant") = NTSCDec(dttMovInCorso.Rows(lIndex)("xx_quant")) * (-1)
                    Else
                        foundRows(0)("xx_quant") = NTSCDec(foundRows(0)("xx_quant")) - NTSCDec(dttMovInCorso.Rows(lIndex)("xx_quant"))
                    End If

                Next

            End If

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Asks the data layer to split row lIdMovUb at quantity dQta, giving the new part the next
    ''' free id. Rows(0) is read directly, so MaxIDMovubic must return a row. The user's rows are
    ''' then marked suspended and reloaded into dsMovi.
    ''' </summary>
    Public Overridable Function Spezza(lIdMovUb As Integer, dQta As Decimal, ByRef dsMovi As DataSet) As Boolean

        Dim dttTmp As New DataTable

        Try

            If Not oCldMovi.MaxIDMovubic(strDittaCorrente, dttTmp) Then Return False

            If Not oCldMovi.Spezza(strDittaCorrente, lIdMovUb, dQta, NTSCInt(dttTmp.Rows(0)("xx_movub")) + 1) Then Return False

            If Not oCldMovi.AggiornaStatoSospeso(strDittaCorrente, oApp.User.Nome, "S") Then Return False
            If Not ApriMovi(oApp.User.Nome, dsMovi) Then Return False

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    Public Overridable Function MemorizzaBC(strBC As String, strCodart As String, strUnmis As String, lFase As Integer) As Boolean

        Dim dataOpe As Date
        Dim oraOpe As Integer = 0

        Try

            dataOpe = Now.Date
            ' Packs the current time into an HHMMSS integer, so 14:05:09 becomes 9 + 500 + 140000
            ' = 140509; the date is stored separately.
            oraOpe = Now.Second + (Now.Minute * 100) + (Now.Hour * 10000)

            If Not oCldMovi.MemorizzaBC(strDittaCorrente, strBC, strCodart, lFase, strUnmis, oraOpe, dataOpe) Then Return False

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Refreshes only the job-order and location flags of dtrDati for a different article or
    ''' warehouse, leaving the lot, serial, phase and size flags as they were.
    ''' </summary>
    Public Overridable Function AggiornaDati(strArt As String, lMaga As Integer, ByRef dtrDati As DataRow) As Boolean

        Dim dttArt As New DataTable
        Dim dttMaga As New DataTable

        Try

            If Not oCldMovi.ValCodiceDb(strArt, strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") Then Return False
            If Not oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMaga, "", "", "") Then Return False

            With dtrDati
                .Item("gescomm") = dttArt.Rows(0)("ar_gescomm")
                .Item("gesubicart") = dttArt.Rows(0)("ar_gesubic")
                .Item("gesubic") = dttMaga.Rows(0)("tb_gestubi")
            End With

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function InserisciTTSTMATS(lInstId As Integer, lItem As Integer, dtrRow() As DataRow) As Boolean

        Try

            Return oCldMovi.InserisciTTSTMATS(strDittaCorrente, lInstId, lItem, dtrRow)

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Overload that passes an empty table, so the lookup into the shortfall rows is skipped and
    ''' the suggestion comes from the data layer.
    ''' </summary>
    Public Overridable Function UbicazioneConsigliata(lMaga As Integer, dtrDati As DataRow, ByRef strTesto As String) As Boolean

        Try

            Return UbicazioneConsigliata(lMaga, dtrDati, strTesto, New DataTable)

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Produces "Ubicazione" plus a newline and a suggested location in strTesto. A custom
    ''' implementation may take over, and only strTesto is read back from it. A matching row in
    ''' dttAbba, keyed on article, lot and phase (the columns CheckAbbassamenti leaves in
    ''' dttQtaNec), wins over the data-layer suggestion. Returns False when neither source offers a
    ''' location.
    ''' </summary>
    Public Overridable Function UbicazioneConsigliata(lMaga As Integer, dtrDati As DataRow, ByRef strTesto As String, dttAbba As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Dim foundRows() As DataRow

        Dim CustomRet As New Object
        Dim oParam(3) As Object
        Dim alOut As ArrayList

        Try
            CustomRet = Nothing

            oParam(0) = lMaga
            oParam(1) = dtrDati
            oParam(2) = strTesto
            oParam(3) = dttAbba

            alOut = New ArrayList(oParam)

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), alOut, CustomRet) Then
                strTesto = NTSCStr(alOut(2))
                Return CustomRet
            End If

            If dttAbba.Rows.Count > 0 Then

                foundRows = dttAbba.Select("mm_codart = " & CStrSQL(dtrDati("mu_codart")) & " AND mm_lotto = " & NTSCInt(dtrDati("mu_lotto")) & " AND mm_fase = " & NTSCInt(dtrDati("mu_fase")))

                If foundRows.Length > 0 Then
                    strTesto = oApp.Tr(Me, 129670317367542500, "Ubicazione") & vbCrLf & NTSCStr(foundRows(0)("xx_ubica"))
                    Return True
                End If

            End If

            If Not oCldMovi.UbicazioneConsigliata(strDittaCorrente, lMaga, dtrDati, dttTmp) Then Return False

            If dttTmp.Rows.Count = 0 Then Return False

            strTesto = oApp.Tr(Me, 128872130368835896, "Ubicazione") & vbCrLf & NTSCStr(dttTmp.Rows(0)("lp_ubicaz"))

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Sets a default source location on a location-managed article's row. It tries the
    ''' article-warehouse location, then the article location, then the warehouse default,
    ''' uppercasing each and padding it to 12 with dashes, so "a1" becomes "A1----------". A value
    ''' made only of spaces and dashes counts as empty. An article without locations gets a single
    ''' space. An exception is logged, and the function then returns its default False.
    ''' </summary>
    Public Overridable Function GestioneUbicazioniP(ByRef dtrSelected As DataRow, lMaga As Integer) As Boolean

        Dim dttUbica As New DataTable
        Dim dttMagart As New DataTable
        Dim strErore As String
        Dim splitchar(1) As Char
        splitchar(0) = " "
        splitchar(1) = "-"

        Try

            With dtrSelected

                oCldMovi.ValCodiceDb(NTSCStr(.Item("mu_codart")), strDittaCorrente, "ARTICO", "S", "", dttUbica, "", "", "")

                If NTSCStr(dttUbica.Rows(0)("ar_gesubic")) <> "N" Then

                    .Item("mu_ubicazp") = ""

                    ' The ARTMAGA lookup needs the row's article and phase as well as the
                    ' warehouse, so a phase change can change the default found here.
                    If oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "ARTMAGA", "N", "", dttMagart, NTSCStr(dtrSelected.Item("mu_codart")), NTSCStr(dtrSelected.Item("mu_fase")), "") Then
                        If dttMagart.Rows.Count <> 0 Then
                            .Item("mu_ubicazp") = NTSCStr(dttMagart.Rows(0)("am_ubicaz")).ToUpper.PadRight(12, "-")
                        End If
                    End If

                    If NTSCStr(.Item("mu_ubicazp")).Trim(splitchar) = "" Then
                        .Item("mu_ubicazp") = NTSCStr(dttUbica.Rows(0)("ar_ubicaz")).ToUpper.PadRight(12, "-")
                    End If

                    If NTSCStr(.Item("mu_ubicazp")).Trim(splitchar) = "" Then
                        oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMagart, "", "", "")
                        .Item("mu_ubicazp") = NTSCStr(dttMagart.Rows(0)("tb_dubicaz")).ToUpper.PadRight(12, "-")
                    End If

                    If NTSCStr(.Item("mu_ubicazp")).Trim(splitchar) = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130281141061020359, "Attenzione! Non è stato possibile assegnare una ubicazione di default all'articolo." & vbCrLf & "La riga sarà scartata")))
                        Return False
                    End If

                Else
                    .Item("mu_ubicazp") = " "
                End If

            End With

            Return True

        Catch E As Exception

            strErore = GestError(E, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Same fallback chain as GestioneUbicazioniP, but it writes mu_ubicaza and takes the
    ''' warehouse's tb_ubicaz column as the last resort instead of tb_dubicaz.
    ''' </summary>
    Public Overridable Function GestioneUbicazioniA(ByRef dtrSelected As DataRow, lMaga As Integer) As Boolean

        Dim dttUbica As New DataTable
        Dim dttMagart As New DataTable
        Dim strErore As String
        Dim splitchar(1) As Char
        splitchar(0) = " "
        splitchar(1) = "-"

        Try

            With dtrSelected

                oCldMovi.ValCodiceDb(NTSCStr(.Item("mu_codart")), strDittaCorrente, "ARTICO", "S", "", dttUbica, "", "", "")

                If NTSCStr(dttUbica.Rows(0)("ar_gesubic")) <> "N" Then

                    .Item("mu_ubicaza") = ""

                    If oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "ARTMAGA", "N", "", dttMagart, NTSCStr(dtrSelected.Item("mu_codart")), NTSCStr(dtrSelected.Item("mu_fase")), "") Then
                        If dttMagart.Rows.Count <> 0 Then
                            .Item("mu_ubicaza") = NTSCStr(dttMagart.Rows(0)("am_ubicaz")).ToUpper.PadRight(12, "-")
                        End If
                    End If

                    If NTSCStr(.Item("mu_ubicaza")).Trim(splitchar) = "" Then
                        .Item("mu_ubicaza") = NTSCStr(dttUbica.Rows(0)("ar_ubicaz")).ToUpper.PadRight(12, "-")
                    End If

                    If NTSCStr(.Item("mu_ubicaza")).Trim(splitchar) = "" Then
                        oCldMovi.ValCodiceDb(NTSCStr(lMaga), strDittaCorrente, "TABMAGA", "N", "", dttMagart, "", "", "")
                        .Item("mu_ubicaza") = NTSCStr(dttMagart.Rows(0)("tb_ubicaz")).ToUpper.PadRight(12, "-")
                    End If

                    If NTSCStr(.Item("mu_ubicaza")).Trim(splitchar) = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130281144688704732, "Attenzione! Non è stato possibile assegnare una ubicazione di default all'articolo.")))
                        Return False
                    End If

                Else
                    .Item("mu_ubicaza") = " "

                End If

            End With

            Return True

        Catch E As Exception

            strErore = GestError(E, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

    ''' <summary>
    ''' Lists the refills the warehouse needs. Starting from each shortfall in dttQtaNec, it removes
    ''' those the picking locations already cover, counting pending moves in the list. The remaining
    ''' shortfalls are spread over the best stock locations, and shortfalls left without a location
    ''' or with a negative quantity are dropped. What remains has xx_ubica set, ready for
    ''' UbicazioneConsigliata.
    ''' </summary>
    Public Overridable Function CheckAbbassamenti(lMaga As Integer, ByRef dttQtaNec As DataTable) As Boolean

        Dim dttTmp1 As New DataTable
        Dim dttTmp2 As New DataTable
        Dim foundRows() As DataRow
        Dim lIndex1 As Integer
        Dim lIndex2 As Integer
        Dim lIndex3 As Integer
        Dim lMaxIndexUbic As Integer
        Dim strOp As String

        Try

            If Not oCldMovi.CheckQtaNecessarie(strDittaCorrente, lMaga, dttQtaNec) Then Return False

            ' Iterates backwards and leaves the For right after Delete, so no column of a row
            ' already marked deleted is read again.
            For lIndex1 = dttQtaNec.Rows.Count - 1 To 0 Step -1

                With dttQtaNec.Rows(lIndex1)

                    If Not oCldMovi.CheckInPicking(strDittaCorrente, lMaga, NTSCStr(.Item("mm_codart")), NTSCInt(.Item("mm_lotto")), NTSCInt(.Item("mm_fase")), dttTmp1) Then Return False

                    For lIndex2 = 0 To dttTmp1.Rows.Count - 1

                        foundRows = dsShared.Tables("MOVUBIC").Select("mu_codart = " & CStrSQL(.Item("mm_codart")) & " AND " & _
                                                                      "mu_lotto = " & NTSCInt(.Item("mm_lotto")) & " AND " & _
                                                                      "mu_fase = " & NTSCInt(.Item("mm_fase")))

                        For lIndex3 = 0 To foundRows.Length - 1
                            ' Pending list rows adjust picking stock by direction: a move into a
                            ' picking location adds its quantity and a move out subtracts it, as
                            ' decided by TipoOperazMovUbic.
                            strOp = TipoOperazMovUbic(lMaga, NTSCStr(foundRows(lIndex3)("mu_ubicazp")), NTSCStr(foundRows(lIndex3)("mu_ubicaza")))
                            If strOp = "+" Then
                                dttTmp1.Rows(lIndex2)("xx_esist") = NTSCDec(dttTmp1.Rows(lIndex2)("xx_esist")) + NTSCDec(foundRows(lIndex3)("mu_quant"))
                            ElseIf strOp = "-" Then
                                dttTmp1.Rows(lIndex2)("xx_esist") = NTSCDec(dttTmp1.Rows(lIndex2)("xx_esist")) - NTSCDec(foundRows(lIndex3)("mu_quant"))
                            End If
                        Next

                        ' A shortfall covered by this picking location is deleted. Otherwise it is
                        ' reduced by that stock and checked against the next one. For example, a
                        ' need of 50 against stocks of 20 and 40 drops to 30 and is then covered.
                        If NTSCDec(.Item("xx_quantabba")) <= NTSCDec(dttTmp1.Rows(lIndex2)("xx_esist")) Then
                            .Delete()
                            Exit For
                        End If

                        .Item("xx_quantabba") = NTSCDec(.Item("xx_quantabba")) - NTSCDec(dttTmp1.Rows(lIndex2)("xx_esist"))

                    Next

                End With

            Next

            dttQtaNec.AcceptChanges()

            ' The upper bound of a VB For is evaluated once, so rows appended below as partial
            ' splits are not themselves re-processed by this loop.
            For lIndex1 = 0 To dttQtaNec.Rows.Count - 1
                If Not oCldMovi.AssociaUbicazioneStockMigliore(strDittaCorrente, lMaga, NTSCStr(dttQtaNec.Rows(lIndex1)("mm_codart")), NTSCInt(dttQtaNec.Rows(lIndex1)("mm_lotto")), NTSCInt(dttQtaNec.Rows(lIndex1)("mm_fase")), dttTmp2) Then Return False
                lMaxIndexUbic = dttTmp2.Rows.Count - 1
                For lIndex2 = 0 To lMaxIndexUbic
                    foundRows = dsShared.Tables("MOVUBIC").Select("mu_codart = " & CStrSQL(dttQtaNec.Rows(lIndex1)("mm_codart")) & " AND " & _
                                                                  "mu_lotto = " & NTSCInt(dttQtaNec.Rows(lIndex1)("mm_lotto")) & " AND " & _
                                                                  "mu_fase = " & NTSCInt(dttQtaNec.Rows(lIndex1)("mm_fase")) & " AND " & _
                                                                  "mu_ubicazp = '" & NTSCStr(dttTmp2.Rows(lIndex2)("lp_ubicaz")) & "'")

                    ' Stock at each candidate location is reduced by list rows already taking from
                    ' it and raised by rows already bringing goods to it.
                    For lIndex3 = 0 To foundRows.Length - 1
                        dttTmp2.Rows(lIndex2)("lp_esist") = NTSCDec(dttTmp2.Rows(lIndex2)("lp_esist")) - NTSCDec(foundRows(lIndex3)("mu_quant"))
                    Next

                    foundRows = dsShared.Tables("MOVUBIC").Select("mu_codart = " & CStrSQL(dttQtaNec.Rows(lIndex1)("mm_codart")) & " AND " & _
                                                                  "mu_lotto = " & NTSCInt(dttQtaNec.Rows(lIndex1)("mm_lotto")) & " AND " & _
                                                                  "mu_fase = " & NTSCInt(dttQtaNec.Rows(lIndex1)("mm_fase")) & " AND " & _
                                                                  "mu_ubicaza = '" & NTSCStr(dttTmp2.Rows(lIndex2)("lp_ubicaz")) & "'")

                    For lIndex3 = 0 To foundRows.Length - 1
                        dttTmp2.Rows(lIndex2)("lp_esist") = NTSCDec(dttTmp2.Rows(lIndex2)("lp_esist")) + NTSCDec(foundRows(lIndex3)("mu_quant"))
                    Next

                    ' A location that covers the rest is assigned, and its stock is reduced for
                    ' later shortfalls. Otherwise a copy of the row takes the whole location
                    ' stock, and the original keeps the remainder. For example, a need of 30
                    ' against A with 10 and B with 50 gives a row of 10 at A and a row of 20 at B.
                    If NTSCDec(dttTmp2.Rows(lIndex2)("lp_esist")) >= NTSCDec(dttQtaNec.Rows(lIndex1)("xx_quantabba")) Then
                        dttQtaNec.Rows(lIndex1)("xx_ubica") = dttTmp2.Rows(lIndex2)("lp_ubicaz")
                        dttTmp2.Rows(lIndex2)("lp_esist") = NTSCDec(dttTmp2.Rows(lIndex2)("lp_esist")) - NTSCDec(dttQtaNec.Rows(lIndex1)("xx_quantabba"))
                        Exit For
                    Else
                        dttQtaNec.Rows.Add()
                        dttQtaNec.Rows(dttQtaNec.Rows.Count - 1).ItemArray = dttQtaNec.Rows(lIndex1).ItemArray
                        dttQtaNec.Rows(dttQtaNec.Rows.Count - 1)("xx_quantabba") = dttTmp2.Rows(lIndex2)("lp_esist")
                        dttQtaNec.Rows(dttQtaNec.Rows.Count - 1)("xx_ubica") = dttTmp2.Rows(lIndex2)("lp_ubicaz")
                        dttQtaNec.Rows(lIndex1)("xx_quantabba") = NTSCDec(dttQtaNec.Rows(lIndex1)("xx_quantabba")) - NTSCDec(dttTmp2.Rows(lIndex2)("lp_esist"))
                    End If
                Next


            Next


            dttQtaNec.AcceptChanges()

            For lIndex1 = dttQtaNec.Rows.Count - 1 To 0 Step -1
                With dttQtaNec.Rows(lIndex1)
                    ' Removes shortfalls that no location could take and rows whose quantity went
                    ' negative; AcceptChanges then drops them for good.
                    If NTSCStr(.Item("xx_ubica")).Trim = "" Or NTSCDec(.Item("xx_quantabba")) < 0 Then
                        dttQtaNec.Rows(lIndex1).Delete()
                    End If
                End With
            Next

            dttQtaNec.AcceptChanges()

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If


        End Try

    End Function

    ''' <summary>
    ''' Classifies a move by the au_tipo of its two locations. From a "P" location to a non-"P" one
    ''' gives "-", and the reverse gives "+". When the destination is not found, a "P" source gives
    ''' "-" and any other source gives "+". An unknown source, or two locations of the same kind,
    ''' gives "".
    ''' </summary>
    Public Overridable Function TipoOperazMovUbic(lMaga As Integer, strUbicP As String, strUbicD As String) As String

        Dim dttTmp1 As New DataTable
        Dim dttTmp2 As New DataTable

        Try

            If Not oCldMovi.GetTipoUbicaz(strDittaCorrente, lMaga, strUbicP, dttTmp1) Then Return ""
            If dttTmp1.Rows.Count = 0 Then Return ""
            If Not oCldMovi.GetTipoUbicaz(strDittaCorrente, lMaga, strUbicD, dttTmp2) Then Return ""
            If dttTmp2.Rows.Count = 0 Then
                If NTSCStr(dttTmp1.Rows(0)("au_tipo")) = "P" Then
                    Return "-"
                ElseIf NTSCStr(dttTmp1.Rows(0)("au_tipo")) <> "P" Then
                    Return "+"
                End If
            Else
                If NTSCStr(dttTmp1.Rows(0)("au_tipo")) = "P" And NTSCStr(dttTmp2.Rows(0)("au_tipo")) <> "P" Then
                    Return "-"
                ElseIf NTSCStr(dttTmp1.Rows(0)("au_tipo")) <> "P" And NTSCStr(dttTmp2.Rows(0)("au_tipo")) = "P" Then
                    Return "+"
                End If
            End If

            Return ""

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Rows without a lot pass with True and leave dEsist untouched. Otherwise dEsist receives the
    ''' lot's stock at the source warehouse, location and job order, and the result is whether it
    ''' covers mu_quant. For example, 8 available against 10 requested gives False with dEsist 8.
    ''' </summary>
    Public Overridable Function VerificaEsistenzaLotto(dtrRow As DataRow, ByRef dEsist As Decimal) As Boolean

        Try

            If NTSCInt(dtrRow("mu_lotto")) = 0 Then Return True

            dEsist = oCldMovi.VerificaEsistenzaLotto(strDittaCorrente, NTSCStr(dtrRow("mu_codart")), NTSCInt(dtrRow("mu_fase")), NTSCInt(dtrRow("mu_magaz1")), NTSCStr(dtrRow("mu_ubicazp")), NTSCInt(dtrRow("mu_commecap")), NTSCInt(dtrRow("mu_lotto")))

            Return (dEsist >= NTSCDec(dtrRow("mu_quant")))

        Catch E As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    Public Overridable Function TrovaArticoloEAN128(strIn As String, ByRef strCodartOut As String) As Boolean

        Dim dttDatiBarcode As DataTable = Nothing

        Try

            ' In BIS mode the raw read is taken from the application and cleared there, so the
            ' same read is used only once.
            If IsBis() Then
                strEAN128Barcode = oApp.IS_BarcodeRead
                oApp.IS_BarcodeRead = ""
            End If

            ' Translation is done by the menu entity under program code BSRMINVE; on failure the
            ' function returns False, and the barcode fields keep the values the caller reset.
            If Not DirectCast(oCleComm, CLELBMENU).TrascodificaBarcodeEan128(strDittaCorrente, "BSRMINVE", strIn, strEAN128Barcode, dttDatiBarcode) Then Return False

            ' Each field is looked up by its "tipo" name; a missing entry yields "", so the phase
            ' and quantities come from converting an empty string.
            strCodartOut = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Articolo")
            nFaseArticoloDaBarcode = NTSCInt(TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Fase"))
            strUnMisDaBarcode = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "UnitaMisura")
            dColliDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Colli"))
            dQuantDaBarcode = NTSCDec(TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Quantita"))
            strEAN128Lotto = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Lotto")
            strEAN128DtProd = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "DataProduzione")
            strEAN128DtScad = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "DataScadenza")
            strEAN128Matric = TrovaArticoloEAN128_RitornaDato(dttDatiBarcode, "Matricola")

            Return True

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns the index of the first token at or after nStart that equals "APPS", "MENU" or "F8",
    ''' ignoring case, or -1 if none does. For example, tokens "0", "1", "APPS" from 0 give 2.
    ''' </summary>
    Public Overridable Function TrovaArticoloEAN128_TrovaFineMarcatore(strEAN128() As String, nStart As Integer) As Integer

        Dim nIndex As Integer = 0

        Try

            For nIndex = nStart To strEAN128.Length - 1
                If strEAN128(nIndex).ToUpper = "APPS" _
                Or strEAN128(nIndex).ToUpper = "MENU" _
                Or strEAN128(nIndex).ToUpper = "F8" Then
                    Return nIndex
                End If
            Next

            Return -1

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns the "valore" of the first row whose "tipo" equals strTipo, or "" when no row matches
    ''' or when an error is handled without being rethrown.
    ''' </summary>
    Public Overridable Function TrovaArticoloEAN128_RitornaDato(dttDatiBarcode As DataTable, strTipo As String) As String

        Dim drs() As DataRow

        Try

            drs = dttDatiBarcode.Select("tipo = " & CStrSQL(strTipo))

            If drs.Length > 0 Then
                Return NTSCStr(drs(0)("valore"))
            End If

        Catch E As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(E, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(E, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

        Return ""

    End Function

End Class
