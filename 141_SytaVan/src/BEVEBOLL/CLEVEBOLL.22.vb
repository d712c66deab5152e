' Checks, before a document is saved, how its rows close linked order rows and note rows "a saldo"
' (at balance), and either stops the save with a message or sets the balance flag on the row
' itself. The checks run in a fixed order. For types "W" and ")" it first checks partially evaded
' rows. Next it looks for order rows, then note rows, closed at balance more than once. It then
' compares each linked row's quantities, read through oCldBoll, with what this document evades. It
' reads the header row in dttET and the class state bNew, strProgChiamante and
' bIgnoraDisponibilita, and it can set bSalvaRicalcolaDisimpegno and edit dttIn in place.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLD__CLDP
Imports SytaVan.CLDVEBOLL
Imports SytaVan.CLDBNCONF
Imports SytaVan.CLDKL_USER


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''*************************************************************
    ''' <summary>
    ''' Chiamata prima del salvataggio del documento.
    ''' Funzione chiamata in BSVEBOLL dal programmatore
    ''' </summary>
    ''' <param name="dttIn">Data table in input</param>
    ''' <history>
    ''' 20/02/2014 Creata Connessa a bgel00841
    ''' </history>
    Public Overridable Function TestPreSalvaTestmag_CheckEvasioneSaldo(ByVal strTipork As String _
                                                                       , ByRef dttIn As DataTable _
                                                                       ) As Boolean

        ' The result starts False, so every Exit Function before the end returns False: after a
        ' message, after a failed grouping or after a failed data call. Only reaching the end of
        ' the Try sets True.
        TestPreSalvaTestmag_CheckEvasioneSaldo = False

        Dim oCleGroupBy As New CLEGROUPBY
        Dim dttTemp As New DataTable
        Dim dtrRowTemp() As DataRow = Nothing

        Dim i As Integer = 0
        ' dttQuaEva receives the data layer's figures for one linked row at a time and is reused
        ' on every loop pass; only its first row is read.
        Dim dttQuaEva As New DataTable
        ' decMagTot is handed to the data-layer calls and then added to the delta, but only when
        ' an existing document is being edited.
        Dim decMagTot As Decimal = 0
        Dim decDelta As Decimal = 0

        Try

            Dim detparserieTmp As String

            ' The first check applies only to types "W" and ")". "W" reads the ec_npr* columns and
            ' ")" reads the ec_inar* columns. It selects rows flagged 'C' whose non-zero quantity
            ' does not exceed the non-zero evaded quantity. For example, ec_quant 5 with an evaded
            ' quantity of 5 is selected, while 6 is not.
            If strTipork = "W" OrElse strTipork = ")" Then
                If strTipork = "W" Then
                    dtrRowTemp = dttIn.Select("ec_nprflevas = 'C' AND ec_quant <= ec_nprquaeva AND ec_quant <> 0 AND ec_nprquaeva <> 0")
                Else
                    dtrRowTemp = dttIn.Select("ec_inarflevas = 'C' AND ec_quant <= ec_inarquaeva AND ec_quant <> 0 AND ec_inarquaeva <> 0")
                End If

                ' Only the first offending row is named in the message, and the method stops
                ' there.
                If dtrRowTemp.Length > 0 Then
                    'Prende riga documento prodotto
                    detparserieTmp = oApp.Tr(Me, 129078537123439212, "dello SCARICO A PRODUZIONE collegata alla riga |" & dtrRowTemp(0)("ec_prriga").ToString & "| del CARICO DI PRODUZIONE ")
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668056453750000, "La riga |" & dtrRowTemp(0)("ec_riga").ToString & "| " _
                                                & "|" & IIf(strTipork = "U", detparserieTmp, "").ToString & "| non può essere evasa parzialmente (in conto), quando la quantità prenotata è inferiore o uguale alla quantità evasa.")))
                    Exit Function
                End If
            End If

            ' The grouping that follows keeps rows with ec_salcon='S' and an order number above
            ' zero, and groups them by order key plus ec_prriga. NumDuplicati then counts how many
            ' document rows close the same order row at balance. For example, two document rows
            ' both pointing at row 3 of order 10 with 'S' give a count of 2.
            dttTemp.Clear()

            'Controlli relativi ad OR
            If Not oCleGroupBy.NTSGroupBy(dttIn, dttTemp, "Min(ec_ortipo) AS Tipo, Min(ec_oranno), Min(ec_orserie) AS Serie, Max(ec_riga) as RIGAU, Min(ec_ornum) AS Num, Min(ec_orriga) AS Riga, Min(ec_salcon), Min(ec_prriga) as RigaT, Count(ec_ortipo) AS NumDuplicati, Count(ec_salcon) as NumSalcon", "ec_salcon='S' AND ec_ornum > 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga, ec_salcon, ec_prriga") Then
                ' A failed grouping returns False with no message raised here.
                Exit Function
            End If
            ' The filter leaves ec_salcon non-null in every grouped row, so NumSalcon equals
            ' NumDuplicati and the test amounts to "closed at balance more than once".
            dtrRowTemp = dttTemp.Select("NumDuplicati > 1 AND NumSalcon > 1")
            If dtrRowTemp.Length > 0 Then
                'Prende riga documento prodotto
                detparserieTmp = oApp.Tr(Me, 129082836083066407, " Collegata a riga |" & dtrRowTemp(0)("RIGAT").ToString & "| del carico a produzione")

                ' The message reports the order row, the order type text from DescrTiporkOr, the
                ' number of repeats and RIGAU, the highest document row number (Max of ec_riga) in
                ' the group.
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668064422812500, "La riga |" & dtrRowTemp(0)("RIGA").ToString & "| del |" & DescrTiporkOr(dtrRowTemp(0)("TIPO").ToString) & "| n° |" & dtrRowTemp(0)("num").ToString & "| è stata evasa a saldo |" & dtrRowTemp(0)("NumDuplicati").ToString & "| volte in questo Documento. E' possibile evadere solo una volta una riga d'ordine a saldo." & vbNewLine & "(Riga documento |" & dtrRowTemp(0)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                Exit Function
            End If

            'Controlli relativi a NP
            dttTemp.Clear()
            ' For note rows, the header's et_proforma chooses the column that identifies the note
            ' line. It is ec_npriga when the value is "N" and ec_nppfriga otherwise, and the
            ' chosen column serves both as the reported Riga and as part of the grouping key.
            If NTSCStr(dttET.Rows(0)("et_proforma")) = "N" Then
                If Not oCleGroupBy.NTSGroupBy(dttIn, dttTemp, "Min(ec_nptipo) AS Tipo, Min(ec_npanno), Min(ec_npserie) AS Serie, Max(ec_riga) as RIGAU, Min(ec_npnum) AS Num, Min(ec_npriga) AS Riga, Min(ec_npsalcon), Min(ec_prriga) as RigaT, Count(ec_nptipo) AS NumDuplicati, Count(ec_npsalcon) as NumSalcon", "ec_npsalcon='S' AND ec_npnum > 0", "ec_nptipo, ec_npanno, ec_npserie, ec_npnum, ec_npriga, ec_npsalcon, ec_prriga") Then
                    Exit Function
                End If
            Else
                If Not oCleGroupBy.NTSGroupBy(dttIn, dttTemp, "Min(ec_nptipo) AS Tipo, Min(ec_npanno), Min(ec_npserie) AS Serie, Max(ec_riga) as RIGAU, Min(ec_npnum) AS Num, Min(ec_nppfriga) AS Riga, Min(ec_npsalcon), Min(ec_prriga) as RigaT, Count(ec_nptipo) AS NumDuplicati, Count(ec_npsalcon) as NumSalcon", "ec_npsalcon='S' AND ec_npnum > 0", "ec_nptipo, ec_npanno, ec_npserie, ec_npnum, ec_nppfriga, ec_npsalcon, ec_prriga") Then
                    Exit Function
                End If
            End If
            ' The same rule applies to note rows: more than one document row flagged 'S' against
            ' the same note line stops the save.
            dtrRowTemp = dttTemp.Select("NumDuplicati > 1 AND NumSalcon > 1")
            If dtrRowTemp.Length > 0 Then
                'Prende riga documento prodotto
                detparserieTmp = oApp.Tr(Me, 129078529440549364, " Collegata a riga |" & dtrRowTemp(0)("RIGAT").ToString & "| del carico a produzione")

                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668064437812500, "La riga |" & dtrRowTemp(0)("RIGA").ToString & "| della NOTA DI PRELIEVO n° |" & dtrRowTemp(0)("num").ToString & "| è stata evasa a saldo |" & dtrRowTemp(0)("NumDuplicati").ToString & "| volte in questo Documento. E' possibile evadere solo una volta una riga d'ordine a saldo." & vbNewLine & "(Riga documento |" & dtrRowTemp(0)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                Exit Function
            End If

            'Controllo saldo riga PER TUTTTE LE RIGHE PIU NESSUN QUANTITATIVO EVASO
            'Se e coll. a ordine e non supera il quanitativo evaso A|S
            dttTemp.Clear()
            ' Every order-linked row is grouped per order row and ec_prriga, and its quantities
            ' are summed into QuaEva. Max(ec_salcon) ranks 'S' above 'C', so a group reads as "C"
            ' only when none of its rows carries 'S'. The ec_cl* values of the group are taken
            ' with Min and passed on to the data call.
            If Not oCleGroupBy.NTSGroupBy(dttIn, dttTemp, "Min(ec_ortipo) as Tipo, Min(ec_oranno) as Anno, Min(ec_orserie) as Serie, Max(ec_riga) as RIGAU, Min(ec_prriga) as RigaT, Min(ec_ornum) as Num, Min(ec_orriga) as Riga, Sum(ec_quant) as QuaEva, Max(ec_salcon) AS Salcon, Min(ec_cltipo) as ec_cltipo, Min(ec_clanno) as ec_clanno, MIN(ec_clserie) AS ec_clserie, MIN(ec_clnum) AS ec_clnum, MIN(ec_clriga) AS ec_clriga", "ec_ornum > 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga, ec_prriga") Then
                Exit Function
            End If
            For i = 0 To dttTemp.Rows.Count - 1

                ' The current document key goes to the data layer with number 0 for a new
                ' document, together with the order row key and the ec_cl* values.
                If Not oCldBoll.GetQuaevaORD(strDittaCorrente _
                                             , strTipork _
                                             , NTSCInt(dttET.Rows(0)("et_anno")) _
                                             , dttET.Rows(0)("et_serie").ToString _
                                             , NTSCInt(IIf(bNew, 0, dttET.Rows(0)("et_numdoc"))) _
                                             , dttTemp.Rows(i)("tipo").ToString _
                                             , NTSCInt(dttTemp.Rows(i)("anno")) _
                                             , dttTemp.Rows(i)("serie").ToString _
                                             , NTSCInt(dttTemp.Rows(i)("num")) _
                                             , NTSCInt(dttTemp.Rows(i)("riga")) _
                                             , decMagTot _
                                             , 0 _
                                             , 0 _
                                             , 0 _
                                             , dttQuaEva _
                                             , NTSCStr(dttTemp.Rows(i)("ec_cltipo")) _
                                             , NTSCInt(dttTemp.Rows(i)("ec_clanno")) _
                                             , NTSCStr(dttTemp.Rows(i)("ec_clserie")) _
                                             , NTSCInt(dttTemp.Rows(i)("ec_clnum")) _
                                             , NTSCInt(dttTemp.Rows(i)("ec_clriga")) _
                                             ) Then
                    Exit Function
                End If

                ' decDelta is QuaDiff from the data layer minus this document's QuaEva. For
                ' example, QuaDiff 8 and QuaEva 10 on a new document give -2, and the message
                ' prints a difference of 2. When an existing document is being edited, decMagTot
                ' is added: with decMagTot 3 the delta becomes 1, and the row is not flagged.
                If dttQuaEva.Rows.Count > 0 Then
                    decDelta = NTSCDec(dttQuaEva.Rows(0)("QuaDiff")) - NTSCDec(dttTemp.Rows(i)("QUAEVA"))

                    'somma solo se sono in modifica
                    If Not bNew Then
                        decDelta += decMagTot
                    End If

                    'Se e coll. a ordine e non supera il quanitativo evaso A|S
                    If decDelta <= 0 _
                                            And NTSCStr(dttTemp.Rows(i)("Salcon")) = "C" Then
                        ' The whole reaction is skipped when availability is ignored and the
                        ' caller is "BNORGNNP".
                        If Not (bIgnoraDisponibilita And strProgChiamante = "BNORGNNP") Then
                            'Prende riga documento prodotto
                            detparserieTmp = oApp.Tr(Me, 129078532274830665, " Collegata a riga |" & dttTemp.Rows(i)("RIGAT").ToString & "| del carico a produzione")
                            ' For "W" and ")" the message speaks of booking ("prenotare") rather
                            ' than evading. A "BNORGNNP" caller also skips a row whose delta is
                            ' exactly zero.
                            If strTipork = "W" OrElse strTipork = ")" Then
                                If strProgChiamante = "BNORGNNP" And decDelta = 0 Then
                                    Continue For
                                End If
                                ' The company setting EvadiRigaAutomNoMsg, read for the header's
                                ' et_tipork, decides the outcome. When it is false the user gets a
                                ' message and the save stops. When it is true the matching
                                ' document row is flagged 'S' with no message.
                                If Not CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EvadiRigaAutomNoMsg", "-1", NTSCStr(dttET.Rows(0)("et_tipork")), "-1")) Then
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668075507500000, "E' obbligatorio prenotare a saldo la riga |" & NTSCInt(dttTemp.Rows(i)("riga")).ToString & "| del |" & DescrTiporkOr(dttTemp.Rows(i)("TIPO").ToString) & "| n° |" & NTSCInt(dttTemp.Rows(i)("num")).ToString & "| in quanto la quantità evasa, meno la prenotata, è uguale o supera la quantità originariamente ordinata (differenza |" & (decDelta * -1).ToString(oApp.FormatQta) & "|)." & vbNewLine & "(Riga documento |" & dttTemp.Rows(i)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                                    Exit Function
                                Else
                                    ' The row to flag must match the header's type, year, series
                                    ' and number, and its ec_riga must equal RIGAU. Only the
                                    ' highest-numbered row of the group is flagged, and the loop
                                    ' stops at the first match. AcceptChanges then marks every row
                                    ' of dttIn as unchanged.
                                    For j As Integer = 0 To dttIn.Rows.Count - 1
                                        If NTSCStr(dttIn.Rows(j)("ec_tipork")) = strTipork _
                                            And NTSCInt(dttIn.Rows(j)("ec_anno")) = NTSCInt(dttET.Rows(0)("et_anno")) _
                                            And NTSCStr(dttIn.Rows(j)("ec_serie")) = NTSCStr(dttET.Rows(0)("et_serie")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_numdoc")) = NTSCInt(dttET.Rows(0)("et_numdoc")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_riga")) = NTSCInt(dttTemp.Rows(i)("RIGAU")) Then
                                            dttIn.Rows(j)("ec_salcon") = "S"
                                            dttIn.AcceptChanges()
                                            Exit For
                                        End If
                                    Next
                                End If
                            Else
                                ' For the other types the message speaks of evading. When the
                                ' setting allows automatic balance, this branch also sets
                                ' bSalvaRicalcolaDisimpegno and, for type "T", calls
                                ' SettaSaldoRigaScarichiELavorazioni on the flagged row.
                                If Not CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EvadiRigaAutomNoMsg", "-1", NTSCStr(dttET.Rows(0)("et_tipork")), "-1")) Then
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668080676406250, "E' obbligatorio evadere a saldo la riga |" & NTSCInt(dttTemp.Rows(i)("riga")).ToString & "| del |" & DescrTiporkOr(dttTemp.Rows(i)("TIPO").ToString) & "| n° |" & NTSCInt(dttTemp.Rows(i)("num")).ToString & "| in quanto la quantità evasa, è uguale o supera la quantità originariamente ordinata (differenza |" & (decDelta * -1).ToString(oApp.FormatQta) & "|)." & vbNewLine & "(Riga documento |" & dttTemp.Rows(i)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                                    Exit Function
                                Else
                                    For j As Integer = 0 To dttIn.Rows.Count - 1
                                        If NTSCStr(dttIn.Rows(j)("ec_tipork")) = strTipork _
                                            And NTSCInt(dttIn.Rows(j)("ec_anno")) = NTSCInt(dttET.Rows(0)("et_anno")) _
                                            And NTSCStr(dttIn.Rows(j)("ec_serie")) = NTSCStr(dttET.Rows(0)("et_serie")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_numdoc")) = NTSCInt(dttET.Rows(0)("et_numdoc")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_riga")) = NTSCInt(dttTemp.Rows(i)("RIGAU")) Then
                                            dttIn.Rows(j)("ec_salcon") = "S"
                                            ' bSalvaRicalcolaDisimpegno is class state, and once
                                            ' set to True here it stays True for the rest of this
                                            ' call.
                                            bSalvaRicalcolaDisimpegno = True
                                            'PER PRODUZIONE SETTA ANCHE DESTINAZIONE
                                            If strTipork = "T" Then
                                                SettaSaldoRigaScarichiELavorazioni(dttIn.Rows(j))
                                            End If
                                            dttIn.AcceptChanges()
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If

                    End If
                End If
            Next
            ' The quantity check on note rows runs only for types other than "W" and ")". The
            ' grouping and the delta rule are the same as for orders, but without the ec_cl*
            ' columns, and the quantities come from GetQuaevaNOTA.
            If strTipork <> "W" AndAlso strTipork <> ")" Then
                '******************************************************
                'Controlli relativi a NP
                dttTemp.Clear()
                If Not oCleGroupBy.NTSGroupBy(dttIn, dttTemp, "Min(ec_nptipo) as Tipo, Min(ec_npanno) as Anno, Min(ec_npserie) as Serie, Max(ec_riga) as RIGAU, Min(ec_prriga) as RigaT, Min(ec_npnum) as Num, Min(ec_npriga) as Riga, Sum(ec_quant) as QuaEva, Max(ec_npsalcon) AS Salcon ", "ec_npnum > 0", "ec_nptipo, ec_npanno, ec_npserie, ec_npnum, ec_npriga, ec_prriga") Then
                    Exit Function
                End If
                For i = 0 To dttTemp.Rows.Count - 1
                    'Prende riga documento prodotto
                    detparserieTmp = oApp.Tr(Me, 129078539242258982, " Collegata a riga |" & dttTemp.Rows(i)("RIGAT").ToString & "| del carico a produzione")


                    ' GetQuaevaNOTA receives the same document key as before, with number 0 when
                    ' the document is new, plus the note row key from the group.
                    If Not oCldBoll.GetQuaevaNOTA(strDittaCorrente _
                                              , strTipork _
                                              , NTSCInt(dttET.Rows(0)("et_anno")) _
                                              , dttET.Rows(0)("et_serie").ToString _
                                              , NTSCInt(IIf(bNew, 0, dttET.Rows(0)("et_numdoc"))) _
                                              , dttTemp.Rows(i)("tipo").ToString _
                                              , NTSCInt(dttTemp.Rows(i)("anno")) _
                                              , dttTemp.Rows(i)("serie").ToString _
                                              , NTSCInt(dttTemp.Rows(i)("num")) _
                                              , NTSCInt(dttTemp.Rows(i)("riga")) _
                                              , decMagTot _
                                              , 0 _
                                              , 0 _
                                              , 0 _
                                              , dttQuaEva _
                                              ) Then
                        Exit Function
                    End If

                    If dttQuaEva.Rows.Count > 0 Then
                        ' The delta is computed as for orders: QuaDiff minus the summed quantity,
                        ' plus decMagTot when editing. A group qualifies only when the delta is
                        ' zero or below and none of its rows carries 'S'.
                        decDelta = NTSCDec(dttQuaEva.Rows(0)("QuaDiff")) - NTSCDec(dttTemp.Rows(i)("QUAEVA"))

                        'somma solo se sono in modifica
                        If Not bNew Then
                            decDelta += decMagTot
                        End If

                        'Se e coll. a NOTA e non supera il quanitativo evaso A|S
                        If decDelta <= 0 _
                                                And NTSCStr(dttTemp.Rows(i)("Salcon")) = "C" Then
                            If Not CBool(oCldBoll.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "OPZIONI", ".", "EvadiRigaAutomNoMsg", "-1", NTSCStr(dttET.Rows(0)("et_tipork")), "-1")) Then
                                ' The note kind in the message follows the group's tipo: "W" gives
                                ' NOTA DI PRELIEVO and any other value gives NOTA DI ARRIVO.
                                If NTSCStr(dttTemp.Rows(i)("tipo")) = "W" Then
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128668088560000000, "E' obbligatorio evadere a saldo la riga |" & NTSCInt(dttTemp.Rows(i)("riga")).ToString & "| della NOTA DI PRELIEVO n° |" & NTSCInt(dttTemp.Rows(i)("num")).ToString & "| in quanto la quantità evasa è uguale o supera la quantità originariamente prenotata (differenza |" & (decDelta * -1).ToString(oApp.FormatQta) & "|)." & vbNewLine & "(Riga documento |" & dttTemp.Rows(i)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                                Else
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133159325918486802, "E' obbligatorio evadere a saldo la riga |" & NTSCInt(dttTemp.Rows(i)("riga")).ToString & "| della NOTA DI ARRIVO n° |" & NTSCInt(dttTemp.Rows(i)("num")).ToString & "| in quanto la quantità evasa è uguale o supera la quantità originariamente prenotata (differenza |" & (decDelta * -1).ToString(oApp.FormatQta) & "|)." & vbNewLine & "(Riga documento |" & dttTemp.Rows(i)("RIGAU").ToString & IIf(strTipork = "U", detparserieTmp, "").ToString & "|)")))
                                End If
                                Exit Function
                            Else
                                For j As Integer = 0 To dttIn.Rows.Count - 1
                                    If NTSCStr(dttIn.Rows(j)("ec_tipork")) = strTipork _
                                            And NTSCInt(dttIn.Rows(j)("ec_anno")) = NTSCInt(dttET.Rows(0)("et_anno")) _
                                            And NTSCStr(dttIn.Rows(j)("ec_serie")) = NTSCStr(dttET.Rows(0)("et_serie")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_numdoc")) = NTSCInt(dttET.Rows(0)("et_numdoc")) _
                                            And NTSCInt(dttIn.Rows(j)("ec_riga")) = NTSCInt(dttTemp.Rows(i)("RIGAU")) Then
                                        ' For note rows the automatic balance sets ec_npsalcon,
                                        ' not ec_salcon, on the row whose ec_riga equals the
                                        ' group's RIGAU.
                                        dttIn.Rows(j)("ec_npsalcon") = "S"
                                        bSalvaRicalcolaDisimpegno = True
                                        'PER PRODUZIONE SETTA ANCHE DESTINAZIONE
                                        If strTipork = "T" Then
                                            SettaSaldoRigaScarichiELavorazioni(dttIn.Rows(j))
                                        End If
                                        dttIn.AcceptChanges()
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next
            End If
            ' True is set only after all checks have passed and any automatic balance flags have
            ' been written into dttIn.
            TestPreSalvaTestmag_CheckEvasioneSaldo = True

        Catch ex As Exception
            ' Any exception goes to GestErr and the method returns False.
            GestErr(ex, Me, "")
            Exit Function

        Finally
            ' Finally runs on every exit, including the early Exit Function paths, so both work
            ' tables are emptied of rows whatever the outcome.
            dttQuaEva.Clear()
            dttTemp.Clear()
        End Try

    End Function

End Class
