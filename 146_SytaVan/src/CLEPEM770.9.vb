' Runs checks on the certification rows of the current company for one elaboration id and returns
' True only if none of them fails, reporting each failure through the log. Two data-layer queries
' act as gates: if either one finds rows, those rows are listed between START and STOP entries and
' the function returns False at once. Otherwise, when nRighAnno is 2015 or later, every row from a
' third query goes through a series of independent cross-field rules. Each rule that fires sets
' the ByRef bBloccante flag and logs its own message, so a single row can produce several
' messages. The final result is the negation of that flag, and exceptions are routed through
' GestError to be either rethrown or raised as a remote event.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports BE__APP = SytaVan.CLE__APP

Partial Public Class CLEPEM770
	Inherits CLE__BASN

    ''' <summary>
    ''' Gives two outputs: the Boolean result, True only when every check passed, and bBloccante,
    ''' which the first gate and each loop rule can set. It also reads the instance members
    ''' strDittaCorrente, nRighAnno and oCldM770, so these must be ready before the call; lIdelab is
    ''' passed unchanged to each of the three queries.
    ''' </summary>
    Public Overridable Function TestPreGenerazioneFileTelematico( _
                                          ByVal lIdelab As Integer _
                                       ,  ByRef bBloccante As Boolean _
                                       ) As Boolean
        Dim NumRecord As Decimal = 0
        Dim msgErr As String = ""
        ' One DataTable is handed to all three data-layer queries in turn and is released in the
        ' Finally block whichever way the method exits.
        Dim DtRighe As New DataTable
        Try
            ' Both flags are reset before any query runs, so the outcome of a previous call does
            ' not carry over. After this point, code in this method only ever sets bBloccante to
            ' True and never back to False.
            bBloccante = False
            bFileAperto = False
            ' First gate: if the query reports rows whose 'Altri non soggetti' amount is set while
            ' the code is zero, each such row is listed and the method returns False with
            ' bBloccante True. None of the later checks run in that case.
            If oCldM770.AltriNonSoggConCodiceZero(strDittaCorrente, lIdelab, DtRighe) Then
                bBloccante = True
                Me.nTipoElaborazione = 2
                ' The START and STOP entries bracket the row list. Each line in between carries
                ' the progressive number cu_dprogr and the account cu_dconto of one offending row.
                LogWrite("START", False)
                LogWrite(oApp.Tr(Me, 130683117282104812, "Presenza di righe con importo 'Altri non soggetti' impostato e 'Codice' pari a zero"), True)
                ' The early exit depends on the query's Boolean result, not on the row count. If
                ' the query returned True with an empty table, the loop does nothing, but START
                ' and STOP are still written and False is still returned.
                For nRi As Integer = 0 To DtRighe.Rows.Count - 1
                    Dim rsRR As DataRow = DtRighe.Rows(nRi)
                    LogWrite(oApp.Tr(Me, 130683117870328173, "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Numero conto: '|" + NTSCStr(rsRR("cu_dconto")) + "|'"), True)
                    rsRR = Nothing
                Next nRi
                ' The table is cleared and disposed here and then again in Finally, because the
                ' Return below still passes through the Finally block.
                DtRighe.Clear() : DtRighe.Dispose()
                LogWrite("STOP", False)
                Return False
            End If
            ' Second gate: natural persons missing surname, name, sex, birth date or birth town.
            ' This branch leaves bBloccante at False, but it still returns False and skips the
            ' per-row rules.
            If oCldM770.PersoneFisicheConDatiNulli(strDittaCorrente, lIdelab, DtRighe) Then
                Me.nTipoElaborazione = 2
                LogWrite("START", False)
                LogWrite(oApp.Tr(Me, 130683003500913624, "Presenza di Persone Fisiche con dati mancanti"), True)
                LogWrite(oApp.Tr(Me, 130683004709087337, _
                                                  "(Cognome e/o Nome e/o Sesso e/o Data di nascita e/o Città di nascita)"), True)
                For nRi As Integer = 0 To DtRighe.Rows.Count - 1
                    Dim rsRR As DataRow = DtRighe.Rows(nRi)
                    LogWrite(oApp.Tr(Me, 130683005422214240, "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Numero conto: '|" + NTSCStr(rsRR("cu_dconto")) + "|'"), True)
                    rsRR = Nothing
                Next nRi
                DtRighe.Clear() : DtRighe.Dispose()
                LogWrite("STOP", False)
                Return False
            End If
            ' The detailed rules apply only from nRighAnno 2015 onward. For an earlier year, once
            ' both gates have passed, the method returns True without inspecting any row.
            If nRighAnno >= 2015 Then
                ' If this query returns False, the loop is skipped. The result then rests on
                ' bBloccante, which is still False at this point, so True is returned.
                If oCldM770.RitornaCURIGHEPerControlli2016(strDittaCorrente, lIdelab, DtRighe) Then
                    ' Every row is checked against every rule below, independently of the others.
                    ' No rule stops the loop, so all rows are scanned, and each message is
                    ' preceded by a call to ApriFileDiLog.
                    For nRi As Integer = 0 To DtRighe.Rows.Count - 1
                        Dim rsRR As DataRow = DtRighe.Rows(nRi)

                        ' The two bankruptcy amounts are allowed only when cu_bcodcarrappr is 3 or
                        ' 4. For any other code, a nonzero value in either field blocks. Example:
                        ' code 1 with cu_hsommefallimento 500 blocks, while code 3 with the same
                        ' amount passes this rule.
                        If NTSCInt(rsRR("cu_bcodcarrappr")) <> 3 And _
                                NTSCInt(rsRR("cu_bcodcarrappr")) <> 4 Then
                            If NTSCDec(rsRR("cu_hsommefallimento")) <> 0 Or _
                                    NTSCDec(rsRR("cu_hsommecuratore")) <> 0 Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130981966272877239, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Le: " + vbNewLine + _
                                                  " . 'Somme corrisposte prima della data del fallimento'" + vbNewLine + _
                                                  " . 'Somme corrisposte dal curatore/commissario'" + vbNewLine + _
                                                  "possono essere indicate solo se il:" + vbNewLine + _
                                                  " . 'Codice carica del rappresentante'" + vbNewLine + _
                                                  "è di tipo:" + vbNewLine + _
                                                  " . 03 - Curatore fallimentare" + vbNewLine + _
                                                  " . 04 - Commissario liquidatore (liquidazione coatta amministrativa ovvero amministrazione straordinaria)")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' The pre-bankruptcy sum must equal the taxable amount minus the curator
                        ' sum exactly, with no tolerance. Example: cu_himpon 1000 and
                        ' cu_hsommecuratore 400 give 600, so 600 passes and 599 blocks. A zero
                        ' pre-bankruptcy sum skips the rule.
                        If NTSCDec(rsRR("cu_hsommefallimento")) <> 0 And _
                                NTSCDec(rsRR("cu_hsommefallimento")) <> _
                                    (NTSCDec(rsRR("cu_himpon")) - NTSCDec(rsRR("cu_hsommecuratore"))) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982008753999074, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Le: " + vbNewLine + _
                                              " . 'Somme corrisposte prima della data del fallimento'" + vbNewLine + _
                                              "devono essere uguali a:" + vbNewLine + _
                                              " . 'Imponibile' (Dati fiscali)" + vbNewLine + _
                                              "meno le:" + vbNewLine + _
                                              " . 'Somme corrisposte dal curatore/commissario'")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' This mirrors the previous rule for the curator sum, so two inconsistent
                        ' amounts log two messages. Example: cu_himpon 1000, fallimento 700 and
                        ' curatore 400 compare 700 against 600 and 400 against 300, and both rules
                        ' fire.
                        If NTSCDec(rsRR("cu_hsommecuratore")) <> 0 And _
                                NTSCDec(rsRR("cu_hsommecuratore")) <> _
                                    (NTSCDec(rsRR("cu_himpon")) - NTSCDec(rsRR("cu_hsommefallimento"))) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982010558840531, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Le: " + vbNewLine + _
                                              " . 'Somme corrisposte dal curatore/commissario'" + vbNewLine + _
                                              "devono essere uguali a:" + vbNewLine + _
                                              " . 'Imponibile' (Dati fiscali)" + vbNewLine + _
                                              "meno le:" + vbNewLine + _
                                              " . 'Somme corrisposte prima della data del fallimento'")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' When the tax code of the other-payers section is blank after trimming,
                        ' the row blocks only if at least one of the ten amounts in that section
                        ' is nonzero. A blank code with all ten amounts at zero passes.
                        If NTSCStr(rsRR("cu_hcfaltrisogg")).Trim() = "" Then
                            If NTSCDec(rsRR("cu_himponibaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritaccaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritimpaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritsospaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregaccaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregimpaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregsospaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomaccaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomimpaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomsospaltri")) <> 0 Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982014610728933, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il 'Codice Fiscale'" + vbNewLine + _
                                                  "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                                  "è obbligatorio se indicato almeno un importo nella stessa sezione.")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' Each other-payers amount is capped by the matching amount in the main
                        ' fiscal data plus 1 unit of tolerance. Example: cu_himpon 1000 allows up
                        ' to 1001, so 1000.80 passes and 1001.01 blocks. Because of the nonzero
                        ' guard, a zero value always passes.
                        If NTSCDec(rsRR("cu_himponibaltrisogg")) <> 0 And _
                                NTSCDec(rsRR("cu_himponibaltrisogg")) > _
                                    (NTSCDec(rsRR("cu_himpon")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982017551755004, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Imponibile" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore all'Imponibile (più uno)" + vbNewLine + _
                                              "indicato in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' The same capped comparison applies to withholding on account, with the
                        ' limit set to cu_hritacc + 1. For example, 250 allows up to 251.
                        If NTSCDec(rsRR("cu_hritaccaltrisogg")) <> 0 And _
                                NTSCDec(rsRR("cu_hritaccaltrisogg")) > _
                                    (NTSCDec(rsRR("cu_hritacc")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982021051868094, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Ritenute a titolo di acconto" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore alle Ritenute a titolo di acconto (più uno)" + vbNewLine + _
                                              "indicate in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' The same pattern applies again, this time compared against cu_hritimp +
                        ' 1.
                        If NTSCDec(rsRR("cu_hritimpaltrisogg")) <> 0 And _
                             NTSCDec(rsRR("cu_hritimpaltrisogg")) > _
                                 (NTSCDec(rsRR("cu_hritimp")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982022134566709, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Ritenute a titolo d'imposta" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore alle Ritenute a titolo d'imposta (più uno)" + vbNewLine + _
                                              "indicate in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' Suspended withholding is capped by the sum of the row's own two
                        ' other-payers withholdings plus 1, not by a main-section field. Example:
                        ' 300 on account and 200 final allow up to 501.
                        If NTSCDec(rsRR("cu_hritsospaltrisogg")) <> 0 And _
                             NTSCDec(rsRR("cu_hritsospaltrisogg")) > _
                                 (NTSCDec(rsRR("cu_hritaccaltrisogg")) + _
                                    NTSCDec(rsRR("cu_hritimpaltrisogg")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982023570941115, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Ritenute sospese" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore alla somma (più uno) delle" + vbNewLine + _
                                              " Ritenute a titolo di acconto" + vbNewLine + _
                                              " Ritenute a titolo d'imposta" + vbNewLine + _
                                              "indicate nella stessa sezione.")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' The regional surcharge on account has no +1 tolerance, so any excess
                        ' over cu_haddregacc blocks. For example, 80 against 79.99 blocks, while
                        ' equal values pass.
                        If NTSCDec(rsRR("cu_haddregaccaltri")) <> 0 And _
                                NTSCDec(rsRR("cu_haddregaccaltri")) > _
                                    NTSCDec(rsRR("cu_haddregacc")) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982027768612366, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Addizionale regionale a titolo d'acconto" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore all'Addizionale regionale a titolo di acconto" + vbNewLine + _
                                              "indicata in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' The same strict comparison, with no tolerance, is made against
                        ' cu_haddregimp.
                        If NTSCDec(rsRR("cu_haddregimpaltri")) <> 0 And _
                                NTSCDec(rsRR("cu_haddregimpaltri")) > _
                                    NTSCDec(rsRR("cu_haddregimp")) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982029011225980, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Addizionale regionale a titolo d'imposta" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore all'Addizionale regionale a titolo d'imposta" + vbNewLine + _
                                              "indicata in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' A nested If takes the place of the And used elsewhere, with the same
                        ' effect: a zero value skips the rule, and otherwise the cap is
                        ' cu_haddregsosp + 1.
                        If NTSCDec(rsRR("cu_haddregsospaltri")) <> 0 Then
                            If NTSCDec(rsRR("cu_haddregsospaltri")) > _
                                    (NTSCDec(rsRR("cu_haddregsosp")) + 1) Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982032366907847, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                                  " . Addizionale regionale sospesa" + vbNewLine + _
                                                  "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                                  "NON deve essere superiore all'Addizionale regionale sospesa (più uno)" + vbNewLine + _
                                                  "indicata in sezione:" + vbNewLine + _
                                                  " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                                  "(DATI FISCALI)")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' The municipal surcharge rules use the +1 tolerance again. For example,
                        ' cu_haddcomacc 40 allows up to 41.
                        If NTSCDec(rsRR("cu_haddcomaccaltri")) <> 0 And _
                                NTSCDec(rsRR("cu_haddcomaccaltri")) > _
                                    (NTSCDec(rsRR("cu_haddcomacc")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982034853771633, _
                                             "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                             " . Addizionale comunale a titolo d'acconto" + vbNewLine + _
                                             "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                             "NON deve essere superiore all'Addizionale comunale a titolo di acconto (più uno)" + vbNewLine + _
                                             "indicata in sezione:" + vbNewLine + _
                                             " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                             "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' Here the cap is cu_haddcomimp + 1, under the same nonzero guard.
                        If NTSCDec(rsRR("cu_haddcomimpaltri")) <> 0 And _
                                NTSCDec(rsRR("cu_haddcomimpaltri")) > _
                                    (NTSCDec(rsRR("cu_haddcomimp")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982035481209156, _
                                             "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                             " . Addizionale comunale a titolo d'imposta" + vbNewLine + _
                                             "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                             "NON deve essere superiore all'Addizionale comunale a titolo d'imposta (più uno)" + vbNewLine + _
                                             "indicata in sezione:" + vbNewLine + _
                                             " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                             "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' The comparison alone decides, with the cap at cu_haddcomsosp + 1. For
                        ' example, with a suspended amount of 14 the limit is 15, so 15 passes and
                        ' 15.50 blocks.
                        If NTSCDec(rsRR("cu_haddcomsospaltri")) > _
                                    (NTSCDec(rsRR("cu_haddcomsosp")) + 1) Then
                            bBloccante = True
                            msgErr = oApp.Tr(Me, 130982037193489654, _
                                              "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il valore (se indicato) in:" + vbNewLine + _
                                              " . Addizionale comunale sospesa" + vbNewLine + _
                                              "in sezione REDDITI EROGATI DA ALTRI SOGGETTI" + vbNewLine + _
                                              "NON deve essere superiore all'Addizionale comunale sospesa (più uno)" + vbNewLine + _
                                              "indicata in sezione:" + vbNewLine + _
                                              " . COMUNICAZIONE DATI CERTIFICAZIONI LAVORO AUTONOMO, PROVVIGIONI E REDDITI DIVERSI'" + vbNewLine + _
                                              "(DATI FISCALI)")
                            ApriFileDiLog()
                            LogWrite(msgErr, True)
                        End If

                        ' A tax code in the self-employment section triggers two separate checks.
                        ' The code must not coexist with any other-payers data, and it must be
                        ' backed by at least one fiscal or social-security value; each check has
                        ' its own message.
                        If NTSCStr(rsRR("cu_hcfpartauton")).Trim() <> "" Then
                            ' The other-payers tax code counts as well, so a filled code blocks
                            ' even when all ten amounts are zero.
                            If NTSCStr(rsRR("cu_hcfaltrisogg")).Trim() <> "" Or _
                            NTSCDec(rsRR("cu_himponibaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritaccaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritimpaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_hritsospaltrisogg")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregaccaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregimpaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddregsospaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomaccaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomimpaltri")) <> 0 Or _
                            NTSCDec(rsRR("cu_haddcomsospaltri")) <> 0 Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982043906076273, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il:" + vbNewLine + _
                                                  " . 'Codice Fiscale sezione lavoro autonomo e redditi diversi'" + vbNewLine + _
                                                  "NON può essere inserito se presenti valori/CF in sezione:" + vbNewLine + _
                                                  "REDDITI EROGATI DA ALTRI SOGGETTI.")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                            ' Blocks only when every listed field is empty: numeric fields zero,
                            ' text fields blank after trimming, and cu_haltricontrib exactly "N",
                            ' compared without trimming. A single nonzero field, or any other
                            ' value in cu_haltricontrib, makes the condition False and the rule
                            ' passes.
                            If NTSCInt(rsRR("cu_hanno")) = 0 And _
                                NTSCInt(rsRR("cu_hanticip")) = 0 And _
                                NTSCDec(rsRR("cu_htotlordo")) = 0 And _
                                NTSCDec(rsRR("cu_hnonsogg")) = 0 And _
                                NTSCInt(rsRR("cu_hcodice")) = 0 And _
                                NTSCDec(rsRR("cu_haltrinonsogg")) = 0 And _
                                NTSCDec(rsRR("cu_himpon")) = 0 And _
                                NTSCDec(rsRR("cu_hritacc")) = 0 And _
                                NTSCDec(rsRR("cu_hritimp")) = 0 And _
                                NTSCDec(rsRR("cu_hritsosp")) = 0 And _
                                NTSCDec(rsRR("cu_haddregacc")) = 0 And _
                                NTSCDec(rsRR("cu_haddregimp")) = 0 And _
                                NTSCDec(rsRR("cu_haddregsosp")) = 0 And _
                                NTSCDec(rsRR("cu_haddcomacc")) = 0 And _
                                NTSCDec(rsRR("cu_haddcomimp")) = 0 And _
                                NTSCDec(rsRR("cu_haddcomsosp")) = 0 And _
                                NTSCDec(rsRR("cu_himponprec")) = 0 And _
                                NTSCDec(rsRR("cu_hritprec")) = 0 And _
                                NTSCDec(rsRR("cu_hsperimb")) = 0 And _
                                NTSCDec(rsRR("cu_hritrimb")) = 0 And _
                                NTSCStr(rsRR("cu_hcfentreprev")).Trim() = "" And _
                                NTSCStr(rsRR("cu_hentreprev")).Trim() = "" And _
                                NTSCStr(rsRR("cu_hcodiceazienda")).Trim() = "" And _
                                NTSCStr(rsRR("cu_hcategoria")).Trim() = "" And _
                                NTSCDec(rsRR("cu_hprritenutdit")) = 0 And _
                                NTSCDec(rsRR("cu_hprritenutper")) = 0 And _
                                NTSCStr(rsRR("cu_haltricontrib")) = "N" And _
                                NTSCDec(rsRR("cu_himpaltricontrib")) = 0 And _
                                NTSCDec(rsRR("cu_hcontribdovuti")) = 0 And _
                                NTSCDec(rsRR("cu_hcontribversati")) = 0 Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982067288660129, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il:" + vbNewLine + _
                                                  " . 'Codice Fiscale sezione lavoro autonomo e redditi diversi'" + vbNewLine + _
                                                  "può essere inserito solo se presenti valori in sezioni:" + vbNewLine + _
                                                  " . DATI FISCALI" + vbNewLine + _
                                                  " . DATI PREVIDENZIALI")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' A tax code for attachment by third parties needs at least one value in
                        ' either of the two payer parts. A part counts as empty only with a blank
                        ' payer code, zero sums, zero withholding and a flag of exactly "N".
                        If NTSCStr(rsRR("cu_hcfpartpressoterzi")).Trim() <> "" Then
                            If NTSCStr(rsRR("cu_hcfdebitoreprinc1")).Trim() = "" And _
                                NTSCDec(rsRR("cu_hsommeerogate1")) = 0 And _
                                NTSCDec(rsRR("cu_hritenuteoperate1")) = 0 And _
                                NTSCStr(rsRR("cu_hritnonoperate1")) = "N" And _
                                NTSCStr(rsRR("cu_hcfdebitoreprinc2")).Trim() = "" And _
                                NTSCDec(rsRR("cu_hsommeerogate2")) = 0 And _
                                NTSCDec(rsRR("cu_hritenuteoperate2")) = 0 And _
                                NTSCStr(rsRR("cu_hritnonoperate2")) = "N" Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982072332472210, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il:" + vbNewLine + _
                                                  " . 'Codice Fiscale sezione pignoramento presso terzi'" + vbNewLine + _
                                                  "può essere inserito solo se presenti valori in sezione:" + vbNewLine + _
                                                  " . SOMME LIQUIDATE A SEGUITO DI PIGNORAMENTO VERSO TERZI")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' The expropriation section follows the same pattern: a filled tax code
                        ' blocks when all eight sum and withholding fields are zero.
                        If NTSCStr(rsRR("cu_hcfpartesproprio")).Trim() <> "" Then
                            If NTSCDec(rsRR("cu_hsommecorrespr")) = 0 And _
                                NTSCDec(rsRR("cu_hritenoperespr")) = 0 And _
                                NTSCDec(rsRR("cu_hindensommecorr")) = 0 And _
                                NTSCDec(rsRR("cu_hindenritenutop")) = 0 And _
                                NTSCDec(rsRR("cu_hindenessomme")) = 0 And _
                                NTSCDec(rsRR("cu_hindenesritenute")) = 0 And _
                                NTSCDec(rsRR("cu_haltreindennsomme")) = 0 And _
                                NTSCDec(rsRR("cu_haltreindennritenute")) = 0 Then
                                ' This rule logs the message and sets bBloccante, so on its own it
                                ' stops generation.
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982076059589065, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Il:" + vbNewLine + _
                                                  " . 'Codice Fiscale sezione indennità di esproprio'" + vbNewLine + _
                                                  "può essere inserito solo se presenti valori in sezione:" + vbNewLine + _
                                                  " . SOMME CORRISPOSTE A TITOLO DI INDENNITA' DI ESPROPRIO")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' Withholding on the first attachment part may not exceed 20% of the sums
                        ' paid plus 1. Example: cu_hsommeerogate1 500 gives 500 * 0.2 + 1 = 101,
                        ' so 101 passes and 101.01 blocks.
                        If NTSCDec(rsRR("cu_hritenuteoperate1")) <> 0 Then
                            If NTSCDec(rsRR("cu_hritenuteoperate1")) > _
                                    (NTSCDec(rsRR("cu_hsommeerogate1")) * NTSCDec(0.2) + 1) Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982691196450403, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Le:" + vbNewLine + _
                                                  " . 'Ritenute operate' (prima parte)" + vbNewLine + _
                                                  "in sezione SOMME LIQUIDATE A SEGUITO DI PIGNORAMENTO VERSO TERZI" + vbNewLine + _
                                                  "non possono essere superiori del 20% delle 'Somme erogate' + 1" + vbNewLine + _
                                                  "nella stessa sezione.")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        ' The same 20% cap applies to the second part. Example: with
                        ' cu_hsommeerogate2 at 0 the limit is 1, so any withholding above 1
                        ' blocks.
                        If NTSCDec(rsRR("cu_hritenuteoperate2")) <> 0 Then
                            If NTSCDec(rsRR("cu_hritenuteoperate2")) > _
                                    (NTSCDec(rsRR("cu_hsommeerogate2")) * NTSCDec(0.2) + 1) Then
                                bBloccante = True
                                msgErr = oApp.Tr(Me, 130982693289867528, _
                                                  "Progressivo N°|" + NTSCStr(rsRR("cu_dprogr")) + "|, Le:" + vbNewLine + _
                                                  " . 'Ritenute operate' (seconda parte)" + vbNewLine + _
                                                  "in sezione SOMME LIQUIDATE A SEGUITO DI PIGNORAMENTO VERSO TERZI" + vbNewLine + _
                                                  "non possono essere superiori del 20% delle 'Somme erogate' + 1" + vbNewLine + _
                                                  "nella stessa sezione.")
                                ApriFileDiLog()
                                LogWrite(msgErr, True)
                            End If
                        End If

                        rsRR = Nothing
                    Next nRi
                End If
            End If

            ' At least one loop rule raised bBloccante here. Its messages are already logged, so
            ' only the False result remains to be given.
            If bBloccante Then
                Return False
            End If

            ' Reached when both gates pass and no loop rule fired. This includes the cases where
            ' nRighAnno is before 2015 and where the third query returns False.
            Return True

        Catch ex As Exception
            ' GestErrorCallThrow chooses how the error leaves the method: either an NTSException
            ' built from GestError is thrown to the caller, or the same text is raised through
            ' ThrowRemoteEvent. In the second route the Function ends without a Return, so it
            ' yields the Boolean default False, and bBloccante keeps whatever value it had
            ' reached.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            'Pulizia
            DtRighe.Clear()
            ' Runs on every exit, including the early Returns and both exception routes.
            DtRighe.Dispose()
        End Try

    End Function

End Class
