' Checks one movement row before it is saved, against the flags of the causale it names in
' pa2_codcaca, which ValCodiceDb reads from TABCACA for the current company. Each "S"/"N" flag
' decides whether a DARE value (pa2_ columns) or an AVERE value (xx2_ columns) of the same row
' must be non-zero or zero. The CG link accounts are checked against strChiamante and strDaraveCG,
' which are set elsewhere in the class. The first rule that fails raises a translated message
' event, usually followed by a SETFOCUS event, and the method returns False. Errors go through
' GestError, and the causale table is cleared on every exit.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP.TipoDB
Imports SytaVan.CLDUTI
Imports SytaVan.CLE__CLN
Imports SytaVan.CLN_SQL
Partial Public Class CLECXPRIA
	Inherits CLE__BASN

    ''' <summary>
    ''' Returns True only when every rule passes. The checks run in a fixed order and stop at the
    ''' first failure, so the user only ever sees the first problem found. Derived classes can
    ''' override the whole check.
    ''' </summary>
    Public Overridable Function TestPreSalva_CampiObbligatoriCausale(ByRef dtrT As DataRow) As Boolean

        ' Filled by ValCodiceDb with the causale record. The code is passed as the integer form of
        ' pa2_codcaca converted to a string.
        Dim dtsCausale As New DataTable
        Try
            ' If the causale lookup returns no rows, Rows(0) throws. The Catch below then handles
            ' it, and the method ends with False.
            With CType(dtrT, DataRow)

                'DATI PRINCIPALI
                oCldPria.ValCodiceDb(NTSCInt(.Item("pa2_codcaca")).ToString, strDittaCorrente, "TABCACA", "N", , dtsCausale)

                ' Definizione dei dati che dovranno essere letti nella tabella della causale
                With CType(dtsCausale.Rows(0), DataRow)

                    ' Each flag is in effect three-way: "S" demands a non-zero value, "N" demands
                    ' zero, and any other value skips both checks. Example: tb_dval = "S" with
                    ' pa2_importoda = 0 fails here, while tb_dval = "S" with 250 passes.
                    If NTSCStr(.Item("tb_dval")) = "S" And NTSCDec(dtrT.Item("pa2_importoda")) = 0 Then
                        ' The message event comes first, then the SETFOCUS event names the grid
                        ' column as "grpria.<field>" so the caller can move the cursor to the
                        ' wrong cell.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228839964921875, "La causale prevede che l'importo DARE sia un numero diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_importoda"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_dval")) = "N" And NTSCDec(dtrT.Item("pa2_importoda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228839977558593, "La causale prevede che l'importo DARE sia un numero uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_importoda"))
                        Return False
                    End If

                    ' The AVERE amount is read from xx2_importoda in the same row as the DARE
                    ' amount, not from a separate row.
                    If NTSCStr(.Item("tb_aval")) = "S" And NTSCDec(dtrT.Item("xx2_importoda")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228840009638672, "La causale prevede che l'importo AVERE sia un numero diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_importoda"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_aval")) = "N" And NTSCDec(dtrT.Item("xx2_importoda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228840024599609, "La causale prevede che l'importo AVERE sia un numero uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_importoda"))
                        Return False
                    End If


                    ' When both amounts are required, they must match exactly. For example, 100
                    ' against 100 passes, but 100 against 90 fails. No SETFOCUS is sent here
                    ' because neither cell alone is at fault.
                    If NTSCStr(.Item("tb_dval")) = "S" And NTSCStr(.Item("tb_aval")) = "S" Then
                        If NTSCDec(dtrT.Item("pa2_importoda")) <> NTSCDec(dtrT.Item("xx2_importoda")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129231460148857422, "Il valore DARE deve essere uguale al valore AVERE quando la causale prevede che colonne valore sono richieste sia in DARE che in AVERE")))
                            Return False
                        End If
                    End If
                    ' Quantities follow the same "S"/"N" pattern as the amounts, using
                    ' tb_dqta/pa2_quantda for DARE and tb_aqta/xx2_quantda for AVERE.
                    If NTSCStr(.Item("tb_dqta")) = "S" And NTSCDec(dtrT.Item("pa2_quantda")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228838887890625, "La causale prevede che la quantità DARE sia un valore diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_quantda"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_dqta")) = "N" And NTSCDec(dtrT.Item("pa2_quantda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228839252041015, "La causale prevede che la quantità DARE sia un valore uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_quantda"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_aqta")) = "S" And NTSCDec(dtrT.Item("xx2_quantda")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228839474443359, "La causale prevede che la quantità AVERE sia un valore diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_quantda"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_aqta")) = "N" And NTSCDec(dtrT.Item("xx2_quantda")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228839492519531, "La causale prevede che la quantità AVERE sia un valore uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_quantda"))
                        Return False
                    End If

                    'TEST CONTO CG
                    If strChiamante = "PRIN" Or strChiamante = "STPN" Then
                        ' Only in the PRIN or STPN case is a CG link account required. When
                        ' strDaraveCG is "A", the DARE account is required. Any other value of
                        ' strDaraveCG requires the AVERE account instead. The opposite side is not
                        ' checked.
                        If strDaraveCG = "A" Then
                            If NTSCDec(dtrT.Item("pa2_contocg")) = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277195416318359, "Il conto di collegamento CG DARE deve essere valore diverso da 0 quando il programma è stato chiamato dalla contabilità ed in CG l'importo è stato indicato in AVERE")))
                                ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_contocg"))
                                Return False
                            End If
                        Else
                            If NTSCDec(dtrT.Item("xx2_contocg")) = 0 Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277194853125000, "Il conto di collegamento CG AVERE deve essere valore diverso da 0 quando il programma è stato chiamato dalla contabilità ed in CG l'importo è stato indicato in DARE")))
                                ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_contocg"))
                                Return False
                            End If

                        End If
                    Else
                        ' For any other caller, both CG link accounts must be zero. DARE is tested
                        ' before AVERE.
                        If NTSCDec(dtrT.Item("pa2_contocg")) <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228841150820312, "Quando non chiamati dalla Contabilità generale il collegamento CG DARE deve essere uguale a 0")))
                            ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_contocg"))
                            Return False
                        End If
                        If NTSCDec(dtrT.Item("xx2_contocg")) <> 0 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129277196131025391, "Quando non chiamati dalla Contabilità generale il collegamento CG AVERE deve essere uguale a 0")))
                            ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_contocg"))
                            Return False
                        End If

                    End If

                    'TEST QUANTITA PRODOTTA
                    If NTSCStr(.Item("tb_dqtapr")) = "S" And NTSCDec(dtrT.Item("pa2_quantpr")) = 0 Then
                        ' Produced quantities (pa2_quantpr, xx2_quantpr) use the same rule, driven
                        ' by tb_dqtapr and tb_aqtapr.
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228836528076172, "La causale prevede che la quantità prodotta DARE sia un valore diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_quantpr"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_dqtapr")) = "N" And NTSCDec(dtrT.Item("pa2_quantpr")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228837223671875, "La causale prevede che la quantità prodotta DARE sia un valore uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.pa2_quantpr"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_aqtapr")) = "S" And NTSCDec(dtrT.Item("xx2_quantpr")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228836933593750, "La causale prevede che la quantità prodotta AVERE sia un valore diverso da 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_quantpr"))
                        Return False
                    End If

                    If NTSCStr(.Item("tb_aqtapr")) = "N" And NTSCDec(dtrT.Item("xx2_quantpr")) <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129228837447109375, "La causale prevede che la quantità prodotta AVERE sia un valore uguale a 0")))
                        ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "grpria.xx2_quantpr"))
                        Return False
                    End If

                End With
            End With
            ' Reached only if none of the checks above returned False.
            Return True
        Catch ex As Exception
            ' When GestErrorCallThrow is true, the error is rethrown as an NTSException to the
            ' caller. Otherwise it is reported as a message event, and the function ends without a
            ' Return, so it yields the Boolean default, False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        Finally
            ' Runs on success, on failure and on exception, emptying the rows that were loaded for
            ' the causale.
            dtsCausale.Clear()
        End Try
    End Function

End Class
