' Runs a fixed series of data checks on the records of the current company and elaboration
' (strDittaCorrente, lIdelab) before the telematic file is generated, and writes every problem
' found to a text log under the application directory. Each check passes one shared DataTable to
' an oCldSpes query. When the query reports a hit, the method writes a heading and then one block
' per returned row, with quadro, C/F account and, for most checks, the account. VAT numbers and
' fiscal codes are fetched as present values and validated here through oApp.CheckCfpi. The result
' starts True and becomes False on any failed check, but every check still runs, so one pass lists
' all problems. Errors go through GestError and are either rethrown or raised as a remote event.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.IO
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLE__APP
Imports SytaVan.CLDUTIENT
Imports SytaVan.CLDBTESTI
Imports SytaVan.CLDUTIVAR

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    '********************************************************************
    Public Overridable Function ScriviLogPreScritturaFile() As Boolean
        '********************************************************************
        ' Controllo dati da generare nel File telematico
        '********************************************************************
        ScriviLogPreScritturaFile = True

        ' Set for a row whose VAT number starts with "8" or "9". Such a number is reported as not
        ' correct even when CheckCfpi accepts it. It is reset before each row is tested.
        Dim blnCuneo As Boolean = False

        ' Stays True unless one of the two black-list state-code checks fails. When it is False,
        ' the list of accepted state-code ranges is appended near the end of the log.
        Dim blnCheckBlackList As Boolean = True
        ' Used only in the combined VAT/fiscal-code check, so that its heading is written once,
        ' before the first bad row, and not at all if every row passes.
        Dim blnTmp As Boolean = False
        ' In the combined check it keeps a row's identifying lines from being repeated. In the
        ' single-field checks it makes the heading appear only once, above the first bad row.
        Dim bln4 As Boolean = False
        ' A single table is reused by every check. Each oCldSpes query receives it to fill, and
        ' the rows it returns drive the log block of that check.
        Dim dtrTmp As DataTable
        Dim i As Integer = 0
        Dim intControllo As Integer = 0
        Dim swLOG As StreamWriter = Nothing
        Dim rowX As DataRow

        ' Created once here. The same instance is cleared after every check so the next query
        ' starts from an empty table.
        dtrTmp = New DataTable

        Try

            ' The log always goes to the ASC folder under oApp.Dir with a fixed name. Each run
            ' therefore replaces the previous run's report.
            strNomeFileLOG = oApp.Dir & "\ASC\BSEFSPES.log"

            ' Cancello eventuale file preesistente
            If File.Exists(strNomeFileLOG) Then
                ' The previous log is deleted so the file describes only this run.
                Kill(strNomeFileLOG)
            End If

            ' Opened with append set to False, so the writer starts an empty file even if the
            ' delete above did not happen.
            swLOG = New StreamWriter(strNomeFileLOG, False)

            swLOG.WriteLine("--------------------------------------------------------------------")
            swLOG.WriteLine("Controllo dati pre-generazione file telematico")
            swLOG.WriteLine("--------------------------------------------------------------------")
            swLOG.WriteLine("")

            ' Righe (non riepilogative) con Importi pari a zero
            If oCldSpes.RigheConSingoliImportiAZero(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Righe in dettaglio con importi negativi:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            ' Clearing between checks keeps rows of one check from being listed under the next
            ' check's heading.
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Quadri FE 01 e FE 02: non possono essere righe di dettaglio (FEDR,FECS,DERS,CLSR)
            ' con N.attive/ass diverso zero e somma imp attivo/ass zero

            ' Righe aggragate - Numero delle operazioni attive/passive diverse
            '     da zero e somma degli importi attivi/passivi pari a zero
            If oCldSpes.RigheConImportiAZeroAggregate_1(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Righe aggregate con numero delle operazioni attive/passive diverse da zero e somma degli importi attivi/passivi pari a zero (cancellare le righe di dettaglio delle fatture con importi pari a zero o inserire, in tali righe, un valore imponibile e/o Iva pari a '1'):")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            'Norma FE03 : Righe aggragate con numero delle operazioni attive/passive pari a zero
            If oCldSpes.RigheConImportiAZeroAggregate_2(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Righe aggregate con numero delle operazioni attive e passive pari a zero (cancellare le righe di dettaglio delle fatture con importi pari a zero o inserire, in tali righe, un valore imponibile e/o Iva pari a '1'):")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Righe analitiche - Somma degli importi, attivi/passivi, pari a zero
            If oCldSpes.RigheConImportiAZeroAnalitiche(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Righe analitiche con somma degli importi, attivi/passivi, pari a zero (cancellare le righe di dettaglio delle fatture con importi pari a zero o inserire, in tali righe, un valore imponibile e/o Iva pari a '1'):")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Codici IVA nulli - Solo per operazioni Esportazioni/Importazioni e Scambi intracomunitari
            If oCldSpes.RigheConIdivaNulloLOG(strDittaCorrente, lIdelab, "SE", dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Identificativo Iva non indicato:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Numero documento pari a zero
            If oCldSpes.RigheConNumdocAZero(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Numero Documento a zero:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Data documento e data registrazione nulle
            If oCldSpes.RigheConDateNulle(strDittaCorrente, lIdelab, True, True, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Data Documento e Data Registrazione non indicate:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Data registrazione nulla
            If oCldSpes.RigheConDateNulle(strDittaCorrente, lIdelab, False, True, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Data Registrazione non indicata:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Data registrazione nulla solo per riga riepilogativa
            If oCldSpes.RigheConDateNulle_QuadroFR(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Riga riepilogativa con Data documento e Data registrazione NON indicate o riga NON riepilogativa con Partita Iva valorizzata senza Data registrazione:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Codice Fiscale e Partita Iva nulla
            If oCldSpes.RitornaPI_CFNonPresenti(strDittaCorrente, lIdelab, 1, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Partita Iva e/o Codice Fiscale NON presenti:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Codice Fiscale nullo
            If oCldSpes.RitornaPI_CFNonPresenti(strDittaCorrente, lIdelab, 2, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Codice Fiscale NON presente:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Partita Iva nulla
            If oCldSpes.RitornaPI_CFNonPresenti(strDittaCorrente, lIdelab, 3, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti con Partita Iva NON presente:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Codice Fiscale e/o Partita Iva
            If oCldSpes.RitornaPI_CFPresenti(strDittaCorrente, lIdelab, 1, dtrTmp) Then
                blnTmp = False
                For i = 0 To dtrTmp.Rows.Count - 1
                    bln4 = False

                    rowX = dtrTmp.Rows.Item(i)

                    blnCuneo = False

                    ' Left on an empty string yields an empty string, so an empty VAT field never
                    ' sets blnCuneo.
                    If Left(NTSCStr(rowX.Item("sp_pariva")), 1) = "8" _
                        Or Left(NTSCStr(rowX.Item("sp_pariva")), 1) = "9" Then
                        blnCuneo = True
                    End If

                    ' In VB, And binds tighter than Or, so a row is flagged when both identifiers
                    ' fail, or when the VAT number starts with 8 or 9. Example: valid VAT
                    ' "12345678901" with a bad fiscal code is not flagged here, while a VAT
                    ' starting with "8" is always flagged.
                    If Not oApp.CheckCfpi(2, NTSCStr(rowX.Item("sp_pariva"))) And _
                        Not oApp.CheckCfpi(3, NTSCStr(rowX.Item("sp_codfis"))) Or _
                        blnCuneo Then

                        ScriviLogPreScritturaFile = False

                        ' The section heading is written at most once per run of this check, on
                        ' the first flagged row.
                        If Not blnTmp Then
                            swLOG.WriteLine("Conti con Partita Iva e/o Codice Fiscale NON corretti:")
                            blnTmp = True
                        End If

                        ' bln4 is reset at the top of every row, so each flagged row gets exactly
                        ' one Quadro/Conto block, followed by the field details below.
                        If Not bln4 Then
                            swLOG.WriteLine(" . Quadro: '" & NTSCStr(rowX.Item("sp_quadro")) & "'")
                            swLOG.WriteLine("   Conto C/F: '" & NTSCStr(rowX.Item("sp_idenCF")) & "'")
                            swLOG.WriteLine("   Conto: '" & NTSCStr(rowX.Item("sp_conto")) & "'")
                            bln4 = True
                        End If

                        ' Only the identifier that failed is printed. The VAT number is also
                        ' printed when it was flagged only for its 8/9 prefix.
                        If Not oApp.CheckCfpi(2, NTSCStr(rowX.Item("sp_pariva"))) Or blnCuneo Then
                            swLOG.WriteLine("   Partita Iva: '" & NTSCStr(rowX.Item("sp_pariva")) & "'")
                        End If
                        ' The fiscal code line is added only when that code itself fails
                        ' validation, even if the row was flagged for its VAT number.
                        If Not oApp.CheckCfpi(3, NTSCStr(rowX.Item("sp_codfis"))) Then
                            swLOG.WriteLine("   Codice Fiscale: '" & NTSCStr(rowX.Item("sp_codfis")) & "'")
                        End If

                    End If

                Next i
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Codice Fiscale
            If oCldSpes.RitornaPI_CFPresenti(strDittaCorrente, lIdelab, 2, dtrTmp) Then
                bln4 = False
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        ' Rows whose fiscal code passes produce no output. The method's result
                        ' changes only for failing rows.
                        If Not oApp.CheckCfpi(3, NTSCStr(.Item("sp_codfis"))) Then
                            ScriviLogPreScritturaFile = False
                            ' The heading goes out before the first failing row, and later rows
                            ' append their blocks under it.
                            If Not bln4 Then
                                swLOG.WriteLine("Conti con Codice Fiscale NON corretto:")
                            End If
                            swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                            swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                            swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                            swLOG.WriteLine("   Codice Fiscale: '" & NTSCStr(.Item("sp_codfis")) & "'")
                            bln4 = True
                        End If
                    End With
                Next i
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Partita Iva
            If oCldSpes.RitornaPI_CFPresenti(strDittaCorrente, lIdelab, 3, dtrTmp) Then
                bln4 = False
                For i = 0 To dtrTmp.Rows.Count - 1
                    rowX = dtrTmp.Rows.Item(i)

                    blnCuneo = False

                    If Left(NTSCStr(rowX.Item("sp_pariva")), 1) = "8" _
                        Or Left(NTSCStr(rowX.Item("sp_pariva")), 1) = "9" Then
                        blnCuneo = True
                    End If

                    ' Example: "9..." passes CheckCfpi but blnCuneo is True, so the row is logged
                    ' with its VAT number and the result becomes False.
                    If Not oApp.CheckCfpi(2, NTSCStr(rowX.Item("sp_pariva"))) Or blnCuneo Then
                        ScriviLogPreScritturaFile = False
                        If Not bln4 Then
                            swLOG.WriteLine("Conti con Partita Iva NON corretta:")
                        End If
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(rowX.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(rowX.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(rowX.Item("sp_conto")) & "'")
                        swLOG.WriteLine("   Partita Iva: '" & NTSCStr(rowX.Item("sp_pariva")) & "'")
                        bln4 = True
                    End If
                Next i
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona fisica
            If Not oCldSpes.PersonaFisicaGiuridicaSenzaDati(strDittaCorrente, lIdelab, True, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("")
                swLOG.WriteLine("Conti riferiti a Persone Fisiche che non posseggono Cognome e/o Nome e/o Data di nascita e/o Comune/stato estero:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona fisica estera
            If Not oCldSpes.PersonaFisicaSenzaDati(strDittaCorrente, lIdelab, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("")
                swLOG.WriteLine("Conti riferiti a Persone Fisiche che non posseggono Cognome e/o Nome e/o Data di nascita e/o Comune/stato estero e/o Città estera e/o Stato estero:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona giuridica estera
            If Not oCldSpes.PersonaFisicaGiuridicaSenzaDati(strDittaCorrente, lIdelab, False, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti riferiti a Persone Giuridiche che non posseggono Ragione Sociale e/o Indirizzo e/o Città estera:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona fisica senza codice stato
            If Not oCldSpes.PersonaFisicaGiuridicaSenzaCodiceStato(strDittaCorrente, lIdelab, True, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti riferiti a Persone Fisiche che non posseggono Codice Stato:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona giuridica senza codice stato
            If Not oCldSpes.PersonaFisicaGiuridicaSenzaCodiceStato(strDittaCorrente, lIdelab, False, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                swLOG.WriteLine("Conti riferiti a Persone giuridiche che non posseggono Codice Stato:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' Persona fisica con codice stato non presente
            If Not oCldSpes.PersonaFisicaGiuridicaConCodiceStatoNonValido(strDittaCorrente, lIdelab, True, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                blnCheckBlackList = False
                swLOG.WriteLine("Conti riferiti a Persone Fisiche Black List che posseggono un Codice Stato non valido:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()
            ' Persona giuridica con codice stato non presente
            If Not oCldSpes.PersonaFisicaGiuridicaConCodiceStatoNonValido(strDittaCorrente, lIdelab, False, dtrTmp) Then
                ScriviLogPreScritturaFile = False
                blnCheckBlackList = False
                swLOG.WriteLine("Conti riferiti a Persone Giuridiche Black List che posseggono un Codice Stato non valido:")
                For i = 0 To dtrTmp.Rows.Count - 1
                    With dtrTmp.Rows.Item(i)
                        swLOG.WriteLine(" . Quadro: '" & NTSCStr(.Item("sp_quadro")) & "'")
                        swLOG.WriteLine("   Conto C/F: '" & NTSCStr(.Item("sp_idenCF")) & "'")
                        swLOG.WriteLine("   Conto: '" & NTSCStr(.Item("sp_conto")) & "'")
                    End With
                Next i
                swLOG.WriteLine("")
            End If
            dtrTmp.Clear()
            dtrTmp.Dispose()

            ' The ranges are printed as fixed text, as guidance for the user; nothing here checks
            ' codes against them.
            If Not blnCheckBlackList Then
                swLOG.WriteLine("")
                swLOG.WriteLine("Valori ammessi per codice stato Black List:")
                swLOG.WriteLine(" --> da 2 a 13")
                swLOG.WriteLine(" --> da 15 a 29")
                swLOG.WriteLine(" --> da 31 a 42")
                swLOG.WriteLine(" --> da 44 a 59")
                swLOG.WriteLine(" --> da 61 a 78")
                swLOG.WriteLine(" --> da 80 a 95")
                swLOG.WriteLine(" --> da 97 a 98")
                swLOG.WriteLine(" --> da 100 a 110")
                swLOG.WriteLine(" --> da 112 a 139")
                swLOG.WriteLine(" --> da 141 a 164")
                swLOG.WriteLine(" --> da 166 a 169")
                swLOG.WriteLine(" --> da 175 a 178")
                swLOG.WriteLine(" --> 180")
                swLOG.WriteLine(" --> da 182 a 183")
                swLOG.WriteLine(" --> da 185 a 223")
                swLOG.WriteLine(" --> da 225 a 249")
                swLOG.WriteLine(" --> da 251 a 287")
                swLOG.WriteLine(" --> da 289")
                swLOG.WriteLine(" --> da 290 a 291")
                swLOG.WriteLine(" --> 799")
            End If

            ' Closing separator, written whether or not any check failed, so an empty report still
            ' has its frame.
            swLOG.WriteLine("")
            swLOG.WriteLine("--------------------------------------------------------------------")

            ' Flush before Close pushes the buffered text to disk while the writer is still
            ' usable.
            swLOG.Flush()

            swLOG.Close()

            ' True only if no check set the result to False; the log lists every problem
            ' regardless.
            Return ScriviLogPreScritturaFile

        Catch ex As Exception
            ' GestErrorCallThrow decides the error route. Either the error is rethrown as
            ' NTSException for the caller to handle, or it is raised as a remote event and the
            ' method returns False, so the caller treats the checks as failed.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        Finally
            ' Runs on both paths, so the shared table is released even when a query throws midway.
            dtrTmp.Clear()
            dtrTmp.Dispose()
            ' On success the writer is already closed; closing it again is harmless. On the error
            ' path this is what releases the log file handle.
            If Not swLOG Is Nothing Then
                swLOG.Close()
            End If
        End Try

    End Function

End Class
