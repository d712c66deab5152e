' Writes four sections of a pipe-delimited export through lw1: list prices, article barcodes,
' discount classes with customer/class discounts, and payment terms. Each method does work only
' when its Boolean flag is set. It loads a DataSet through oCldTras for strDittaCorrente, walks
' the rows raising a "PROGRCARI:" progress event on rows 1, 51, 101 and so on, and writes one
' fixed-width line per exported row. The ByRef lRk and lCount are reset at the start of each block
' and keep the figures of the last block run. lw1 must be open before any call, and only the
' over-99999 check in the listini section closes it.
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLNS__STD
Imports SytaVan.CLDTVTRAS

Partial Public Class CLETVTRAS
    Inherits CLE__BASN


    '************************************************
    '************************************************
    Public Overridable Function ScriviSezioneLISTINI(ByRef bExpList As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, ByRef strdtDatelab As String, ByRef strCodart As String, ByRef dPerqta As Decimal, ByRef dPrezzo As Decimal) As Boolean

        ' Exports one listini line per price row whose article code fits in 16 characters; the
        ' price comes from a conditions lookup, not directly from the row. strCodart, dPerqta and
        ' dPrezzo are ByRef, so after the loop they hold the values of the last exported row.
        Dim bCloseDataListini As Boolean = False
        Dim dsListini As DataSet = Nothing
        Dim strSql As String = ""
        Dim nX As Integer

        Dim oCondComm As NTSCondCommerciali
        Try

            If bExpList = True Then

                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427191835339, "Rilevazione prezzi di listino in corso..."), ""))

                lRk = 0
                lCount = 0
                ' strdtDatelab goes to the loader and, converted with NTSCDate, becomes the
                ' document date of every price lookup, so the rows and their prices share one
                ' date.
                oCldTras.CaricaTerminalePocketPCGetListini(strDittaCorrente, strdtDatelab, dsListini)
                If dsListini.Tables("LISTINI").Rows.Count > 0 Then
                    bCloseDataListini = True
                    lRk = dsListini.Tables("LISTINI").Rows.Count
                End If

                ' A total above 99999 stops the section before any line is written. lw1 is flushed
                ' and closed here, so later sections cannot write to it, and the False result
                ' tells the caller to stop.
                If lRk > 99999 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890968643266187, "Il numero di record di LISTINI supera il valore 99999. Impossibile proseguire.")))
                    lw1.Flush()
                    lw1.Close()
                    Return False
                End If

                For nX = 0 To dsListini.Tables("LISTINI").Rows.Count - 1
                    With dsListini.Tables("LISTINI").Rows(nX)
                        lCount = lCount + 1
                        ' Progress is reported every 50 rows starting with the first: with 120
                        ' rows, events fire at rows 1, 51 and 101, each showing lCount against
                        ' lRk.
                        If (lCount Mod 50) = 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427222148809, "Rilevazione prezzi di listino in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                        End If
                        ' Longer codes are skipped without a line or message, but lCount has
                        ' already been increased, so progress still counts them.
                        If Len(.Item("ar_codart")) > 16 Then
                            '************************************
                            '*** Articolo su 16 caratteri -> Non lo esporto
                            '************************************
                        Else
                            ' Appending 16 spaces guarantees the 2/7/7 split of the output line
                            ' always finds 16 characters: "AB1234567XYZ" becomes 28 characters and
                            ' is written as "AB", "1234567" and "XYZ" followed by four spaces.
                            strCodart = NTSCStr(.Item("ar_codart")) & "".PadLeft(16)
                            dPerqta = NTSCDec(.Item("ar_perqta"))
                            ' A zero per-quantity is replaced with 1, so the division below cannot
                            ' fail and the looked-up price is kept as is.
                            If dPerqta = 0 Then
                                dPerqta = 1
                            End If


                            ' A fresh conditions object per row keeps inputs and outputs of the
                            ' previous article from carrying over. It asks for a calculated price
                            ' of type "P" for this article, list and phase, with promotions
                            ' considered. The unit of measure is left empty.
                            oCondComm = IstanziaNTSCondCommerciali()
                            oCondComm.bCalcolaPrezzo = True
                            With oCondComm
                                .Input.strDitta = strDittaCorrente
                                .Input.strCodart = NTSCStr(dsListini.Tables("LISTINI").Rows(nX).Item("ar_codart"))
                                .Input.nListino = NTSCInt(dsListini.Tables("LISTINI").Rows(nX).Item("lc_listino"))
                                .Input.strUnmis = "" ' Sara' letta quella di base dall'articolo
                                .Input.nFase = NTSCInt(dsListini.Tables("LISTINI").Rows(nX).Item("ar_ultfase"))
                                .Input.strTipoval = "P" ' Prezzo
                                .Input.bConspromo = True
                                .Input.dtDatdoc = NTSCDate(strdtDatelab) ' Data del documento
                            End With
                            oCleComm.CercaCondCommerciali(oCondComm)
                            ' The looked-up price is divided by the per-quantity and passed to
                            ' ArrDbl with 3: a list price of 12.50 for 10 pieces gives 1.25.
                            dPrezzo = ArrDbl(oCondComm.OutputPrezzo.dPrezzo / dPerqta, 3)
                            ' The price is written with the pattern 00000000.000, eight integer
                            ' digits and three decimals, where "." is the current culture's
                            ' decimal separator; 1.25 becomes 00000001, separator, 250. A price
                            ' above 99999999.99 does not fit that width, so it raises a warning
                            ' event naming list and article and the maximum is exported instead of
                            ' stopping the section.
                            If dPrezzo > 99999999.99 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128890969087328687, "Il prezzo indicato nel listino |" & NTSCStr(.Item("lc_listino")) & "| per l'articolo |" & UCase(strCodart) & "| è superiore a 99.999.999,99 (|" & Format(dPrezzo, oApp.FormatImporti) & "|). Verrà esportato il prezzo 99.999.999,99.")))
                                dPrezzo = NTSCDec(99999999.99)
                            End If
                            ' *** Creo file ***
                            ' ***********************
                            strSql = "listini|I|V"
                            ' ***********************
                            ' *** Listino ** OK ****
                            strSql = strSql & "|" & Format(.Item("lc_listino"), "00")
                            '**********************
                            ' *** Tab *************
                            strSql = strSql & "|" & "".PadLeft(2) & "|" & "".PadLeft(5) & "|" & "".PadLeft(5)
                            ' *** Codice articolo **
                            ' ***********************
                            strSql = strSql & "|" & Left(strCodart, 2) & "|" & Mid(strCodart, 3, 7) & "|" & Mid(strCodart, 10, 7)
                            ' *** Prezzo **********
                            strSql = strSql & "|" & Format(dPrezzo, "".PadLeft(8, "0") & "." & "".PadLeft(3, "0"))
                            ' ***********************
                            ' *** Sconto ***********
                            strSql = strSql & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0") & "|"
                            ' ***********************

                            lw1.WriteLine(strSql)

                        End If
                    End With
                Next nX
            End If

            ' Also reached when bExpList is False, so a disabled section counts as success without
            ' writing anything.
            Return True

        Catch ex As Exception
            ' GestErrorCallThrow chooses how the error surfaces: rethrown as NTSException, or sent
            ' as an error event. In the event case no Return runs, so the function returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If

        Finally
            ' Cleanup depends on the flag, not on dsListini being set, so the DataSet is cleared
            ' and disposed only when rows were loaded.
            If bCloseDataListini Then
                dsListini.Clear()
                dsListini.Dispose()
            End If
        End Try

    End Function
    '************************************************************************************************************************
    Public Overridable Function ScriviSezioneMGBARANA(ByRef bckBarcode As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, ByRef strCodart As String) As Boolean

        ' Exports one mgbarana line per barcode row, pairing the barcode with the article code
        ' split as in listini lines. There is no row limit and no date filter here.
        Dim bCloseDataBarcode As Boolean = False
        Dim dsBarcode As DataSet = Nothing
        Dim strSql As String = ""
        Dim nX As Integer

        Try

            If bckBarcode = True Then

                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128920373888456438, "Rilevazione barcode in corso..."), ""))

                lRk = 0
                lCount = 0
                ' Barcodes are loaded for the current company only, with none of the list or date
                ' filters the price section uses.
                oCldTras.CaricaTerminalePocketPCGetBarcode(strDittaCorrente, dsBarcode)
                If dsBarcode.Tables("BARCODE").Rows.Count > 0 Then
                    bCloseDataBarcode = True
                    lRk = dsBarcode.Tables("BARCODE").Rows.Count
                End If

                For nX = 0 To dsBarcode.Tables("BARCODE").Rows.Count - 1
                    With dsBarcode.Tables("BARCODE").Rows(nX)
                        lCount = lCount + 1
                        If (lCount Mod 50) = 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128920373864236913, "Rilevazione barcode in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                        End If
                        ' The code is converted with NTSCStr before its length is taken. Rows over
                        ' 16 characters are skipped silently but still counted in lCount.
                        If Len(NTSCStr(.Item("bc_codart"))) > 16 Then
                            '************************************
                            '*** Barcode su 16 caratteri -> Non lo esporto
                            '************************************
                        Else
                            ' The padded strCodart gives the 2/7/7 article split. The barcode
                            ' itself is padded with 13 spaces and cut to 13, so "8001234" gains
                            ' six trailing spaces and a longer barcode loses its tail.
                            strCodart = NTSCStr(.Item("bc_codart")) & "".PadLeft(16)
                            ' *** Creo file ***
                            ' ***********************
                            strSql = "mgbarana|I|V"
                            ' *** Barcode **********
                            strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("bc_code")) & "".PadLeft(13), 13)
                            '*****************************************************************************************************
                            ' *** Codice articolo **
                            ' ***********************
                            strSql = strSql & "|" & Left(strCodart, 2) & "|" & Mid(strCodart, 3, 7) & "|" & Mid(strCodart, 10, 7)
                            ' ***********************
                            strSql = strSql & "|"
                            ' Each line ends with a pipe after its last field, like the lines of
                            ' the other sections.
                            lw1.WriteLine(strSql)
                        End If
                    End With
                Next nX
            End If

            ' True is returned both after a full export and when bckBarcode is False.
            Return True

        Catch ex As Exception
            ' Same error route as the other sections: rethrow as NTSException, or an error event
            ' followed by a False result.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If

        Finally
            ' Disposed only when barcode rows were loaded.
            If bCloseDataBarcode Then
                dsBarcode.Clear()
                dsBarcode.Dispose()
            End If
        End Try

    End Function
    '************************************************************************************************************************
    Public Overridable Function ScriviSezioneSCONTO(ByRef bExpScontiClaArt As Boolean, ByRef lRk As Integer, ByRef lCount As Integer, ByRef lMast As Integer, ByRef bExpTuttiClienti As Boolean, ByRef nAgente As Integer, ByRef nVettore As Integer, ByRef strdtDatelab As String) As Boolean

        ' Writes two blocks, both gated by bExpScontiClaArt: a cergrud line per discount class,
        ' then a condiz line per customer/class discount. dsSconti and bCloseDataClaArt are shared
        ' by both blocks, and the second load is given the same dsSconti variable.
        Dim bCloseDataClaArt As Boolean = False
        Dim dsSconti As DataSet = Nothing
        Dim nX As Integer = 0
        Dim strSql As String = ""

        Try

            ' *** Sconto CLASSI/ART
            If bExpScontiClaArt Then

                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427251681004, "Rilevazione tabella classi di sconto art. in corso..."), ""))

                ' lRk and lCount are reset for each block, so on return they describe the
                ' customer/class discounts, not the classes.
                lRk = 0
                lCount = 0
                oCldTras.CaricaTerminalePocketPCGetTabcsar(strDittaCorrente, dsSconti)
                If dsSconti.Tables("TABCSAR").Rows.Count > 0 Then
                    bCloseDataClaArt = True
                    lRk = dsSconti.Tables("TABCSAR").Rows.Count
                End If
                For nX = 0 To dsSconti.Tables("TABCSAR").Rows.Count - 1
                    With dsSconti.Tables("TABCSAR").Rows(nX)
                        lCount = lCount + 1
                        If (lCount Mod 50) = 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427276525549, "Rilevazione tabella classi di sconto art. in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                        End If
                        ' *** Creo file ***
                        ' ***********************
                        strSql = "cergrud|I"
                        ' ***********************
                        ' *** Codice classe *** OK *****
                        strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("tb_codcsar")) & "".PadLeft(3), 3)
                        ' *** Descrizione classe *** OK ****
                        strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("tb_descsar")) & "".PadLeft(30), 30)
                        ' ***********************
                        strSql = strSql & "|"
                        ' The class code is cut or padded to 3 characters and the description to
                        ' 30. No length check skips rows in this block.
                        lw1.WriteLine(strSql)
                    End With
                Next nX
            End If

            '*** Sconto CLIENTE/CLASSI/ART
            If bExpScontiClaArt Then
                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427304651449, "Rilevazione sconti cliente/classe art. in corso..."), ""))

                ' Counters restart here, so progress for the second block begins again at 1.
                lRk = 0
                lCount = 0
                ' lMast, bExpTuttiClienti, nAgente, nVettore and strdtDatelab are passed unchanged
                ' to the loader, which selects the discount rows.
                oCldTras.CaricaTerminalePocketPCGetSconti(strDittaCorrente, lMast, bExpTuttiClienti, nAgente, nVettore, strdtDatelab, dsSconti)
                If dsSconti.Tables("SCONTI").Rows.Count > 0 Then
                    bCloseDataClaArt = True
                    lRk = dsSconti.Tables("SCONTI").Rows.Count
                End If
                For nX = 0 To dsSconti.Tables("SCONTI").Rows.Count - 1
                    With dsSconti.Tables("SCONTI").Rows(nX)
                        lCount = lCount + 1
                        If (lCount Mod 50) = 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427393248034, "Rilevazione sconti cliente/classe art. in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                        End If
                        ' *** Creo file ***
                        ' ***********************
                        strSql = "condiz|I"
                        ' ***********************
                        ' *** Tipo clifor
                        strSql = strSql & "|" & "GM"
                        ' *** Tipo conto
                        strSql = strSql & "|" & "00"
                        ' *** Codice conto *** OK ****
                        strSql = strSql & "|" & Format(NTSCInt(.Item("so_conto")) - NTSCInt(NTSCInt(.Item("so_conto")) / 10000) * 10000, "".PadLeft(5, "0"))
                        ' *** Codice classe cliente **** OK ****
                        strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("so_clscar")) & "".PadLeft(16), 16)
                        ' *** Codice articolo
                        strSql = strSql & "|" & "".PadLeft(30)
                        ' *** Codice articolo variante
                        strSql = strSql & "|" & "".PadLeft(30)
                        ' *** Decodifica sconti
                        strSql = strSql & "|" & Format(.Item("so_scont1"), "".PadLeft(8, "0") & "." & "".PadLeft(3, "0"))
                        ' Each discount uses the same eight-integer, three-decimal pattern as the
                        ' list price, so 12.5 becomes 00000012, the culture's separator, then 500.
                        strSql = strSql & "|" & Format(.Item("so_scont2"), "".PadLeft(8, "0") & "." & "".PadLeft(3, "0"))
                        strSql = strSql & "|" & Format(.Item("so_scont3"), "".PadLeft(8, "0") & "." & "".PadLeft(3, "0"))
                        strSql = strSql & "|" & Format(.Item("so_scont4"), "".PadLeft(8, "0") & "." & "".PadLeft(3, "0"))

                        ' The fifth discount is a literal zero with a comma, written the same
                        ' whatever the culture.
                        strSql = strSql & "|" & "".PadLeft(8, "0") & "," & "".PadLeft(3, "0")
                        ' *** Data ultima modifica *** OK ****
                        strSql = strSql & "|" & NTSCDate(.Item("so_datagg")).ToShortDateString
                        ' *** Data scadenza *** OK ****
                        strSql = strSql & "|" & NTSCDate(.Item("so_datscad")).ToShortDateString
                        ' ***********************

                        strSql = strSql & "|"
                        ' Each condiz line carries several parts in order. It starts with the
                        ' fixed "GM" and "00" fields. The account is reduced by subtracting
                        ' NTSCInt(so_conto / 10000) * 10000 and shown as five digits, so 40010003
                        ' gives 00003. Then come the class padded to 16, two blank 30-character
                        ' article fields, the discounts, and the update and expiry dates as
                        ' culture short dates.
                        lw1.WriteLine(strSql)
                    End With
                Next nX
            End If

            ' True also when the flag is False and neither block ran.
            Return True

        Catch ex As Exception
            ' Errors from either block take this single route, so a failure in the class block
            ' also prevents the discount block.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If

        Finally
            ' Either load can set the shared flag, so the DataSet held in dsSconti at the end is
            ' disposed if either block loaded rows.
            If bCloseDataClaArt Then
                dsSconti.Clear()
                dsSconti.Dispose()
            End If
        End Try

    End Function
    '*******************************************************
    Public Overridable Function ScriviSezioneTABPAG(ByRef bExpPaga As Boolean, ByRef lRk As Integer, ByRef lCount As Integer) As Boolean

        ' Writes one tabpag line per payment-term row. No row is skipped, so lCount ends equal to
        ' lRk.
        Dim bCloseDataPaga As Boolean = False
        Dim dsPaga As DataSet = Nothing
        Dim strSql As String = ""
        Dim nX As Integer

        Try

            If bExpPaga = True Then

                ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427418561344, "Rilevazione tabella pagamenti in corso..."), ""))

                lRk = 0
                lCount = 0
                oCldTras.CaricaTerminalePocketPCGetTabpaga(strDittaCorrente, dsPaga)
                If dsPaga.Tables("TABPAGA").Rows.Count > 0 Then
                    bCloseDataPaga = True
                    lRk = dsPaga.Tables("TABPAGA").Rows.Count
                End If
                For nX = 0 To dsPaga.Tables("TABPAGA").Rows.Count - 1
                    With dsPaga.Tables("TABPAGA").Rows(nX)
                        lCount = lCount + 1
                        If (lCount Mod 50) = 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("PROGRCARI:" & oApp.Tr(Me, 128896427495126294, "Rilevazione tabella pagamenti in corso (|" & lCount & "| di |" & lRk & "|)..."), ""))
                        End If
                        ' *** Creo file ***
                        ' ***********************
                        strSql = "tabpag|I"
                        ' ***********************
                        ' *** Codice pagamento *** OK ***
                        strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("tb_codpaga")) & "".PadLeft(10), 10)
                        ' *** Descrizione pagamento *** OK ****
                        strSql = strSql & "|" & Microsoft.VisualBasic.Left(NTSCStr(.Item("tb_despaga")) & "".PadLeft(30), 30)
                        ' *** Spese incasso *** OK ****
                        strSql = strSql & "|" & "00000000,000"
                        ' ***********************
                        strSql = strSql & "|"
                        ' Each line has the code cut or padded to 10 characters, the description
                        ' to 30, a fixed zero collection-fee field and a trailing pipe.
                        lw1.WriteLine(strSql)
                    End With
                Next nX
            End If

            ' True is returned both after writing and when bExpPaga is False.
            Return True

        Catch ex As Exception
            ' Rethrows as NTSException or sends an error event. In the event case the function
            ' returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If

        Finally
            ' Disposed only when payment-term rows were loaded.
            If bCloseDataPaga Then
                dsPaga.Clear()
                dsPaga.Dispose()
            End If
        End Try

    End Function

End Class
'*******************************************************
'*******************************************************
'*******************************************************
