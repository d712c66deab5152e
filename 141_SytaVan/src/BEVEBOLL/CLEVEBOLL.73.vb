' Decides, when an existing document is opened, whether it may be edited, by running a chain of
' checks on the header row dttET.Rows(0). Each check reads settings or related archives through
' oCldBoll and oCldDocu, and then either warns, asks for a password, or marks the document
' read-only through bDocNonModificabile. The user interface is reached only through
' ThrowRemoteEvent: a message, a popup, or an "INPUTPWD" request whose answer comes back in
' RetValue. The checks run in a fixed order, and several later ones are skipped once an earlier
' one has already made the document read-only. The Boolean result separates "go on, possibly
' read-only" (True) from "stop opening" (False).
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Web
Imports SytaVan.CLN__STD
Imports SytaVan.CLDLOG
Imports SytaVan.CLDERRORLOG
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLE__CLDCONFIG
Imports SytaVan.CLDPOSTIT
Imports System.Data
Imports System.Data.Common


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region "Testata"

#Region "MyOverrides"

    ''' <summary>
    ''' Returns True when opening may continue, which includes the case where the document is now
    ''' read-only because bDocNonModificabile is set. Returns False only when the user cancels a
    ''' prompt with "|.|", when CheckCrm, GetTabduri or GetStatusFtEl returns False, or when an
    ''' exception is caught. For a new document, or when the header table is empty, it returns True
    ''' with no checks. Callers must look at bDocNonModificabile and the related flags
    ''' (bNonModificabileperPicking, bNonModificabileperNesting, bInEvasioneDaFattFigurativa) as
    ''' well as the return value.
    ''' </summary>
    Public Overridable Function TestaBlocchi(ByVal bNew As Boolean) As Boolean
        '*******************************
        'Restituisce True se il documento
        'si può gestire
        '*******************************

        TestaBlocchi = True

        ' Counts the lines starting with "1" in the final picking file; more than one such line
        ' makes the document read-only.
        Dim nCount As Integer = 0
        Dim strPwd As String
        Dim strPwdFatt As String
        Dim strPwdSdi As String
        Dim strPwdSdiDDT As String
        Dim strTMP As String = ""
        ' Holds several values in turn: first the electronic-invoice status code and its readable
        ' text, later each line read from the picking file.
        Dim strStato As String = ""
        Dim args() As String = Nothing

        Dim oEventArgs As NTSEventArgs = Nothing

        Dim dtb As New DataTable
        ' Filled by EscompFromDate for the registration date; only a non-zero value triggers the
        ' lookup of the last-printed markers.
        Dim nFlgEscon As Integer = 0
        ' Defaults to "S". With that default, the plain markers tb_dtullg/tb_rgullg are chosen
        ' unless ANADITAC is actually read and says otherwise.
        Dim strFlgIoBolla As String = "S"
        ' Starts True, meaning the registration is not yet printed. It becomes False once the
        ' registration is found at or before the last printed marker, or in TABDURI.
        Dim bGestEscon As Boolean = True

        Try

            ' Both flags are reset before any early exit, so even a new or empty document leaves
            ' them in a known state. bNuovoDocDaPrec can later be cleared by the terminal picking
            ' check.
            bNuovoDocDaPrec = True
            bRipristinaDocumento = False
            ' A new document has nothing stored yet to protect, so no check applies.
            If bNew Then
                Exit Function
            End If

            ' Every later check reads dttET.Rows(0), so without a header row there is nothing to
            ' test, and the method returns the default True.
            If dttET.Rows.Count = 0 Then
                Exit Function
            End If

            ' bRipristinaDocumento was just set to False and is passed to CheckCrm. When CheckCrm
            ' returns False, opening stops.
            If CheckCrm(bRipristinaDocumento) = False Then
                TestaBlocchi = False
                Exit Function
            End If

            ' All four unlock passwords are read per company and per document type (et_tipork),
            ' then upper-cased. Each typed password is upper-cased as well before comparison, so
            ' case is ignored. Each prompt below checks against its own password: accounting,
            ' invoiced, electronic invoice, or invoice linked to the DDT.
            strPwd = Me.oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "PwdDocContab",
                                                   "nts", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), "nts").ToUpper()
            strPwdFatt = Me.oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "PwdDocFatt",
                                                   "nts", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), "nts").ToUpper()
            strPwdSdi = Me.oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "PwdDocSdi",
                                                   "nts", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), "nts").ToUpper()
            strPwdSdiDDT = Me.oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "PwdDocSDIDDT",
                                                   "nts", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), "nts").ToUpper()

            ' When called with bCallFromFdin, every check is skipped unless the setting
            ' DDTTestaBlocchiAncheDaFdin evaluates to a non-zero number. Val turns a non-numeric
            ' value into 0, which also skips the checks.
            If bCallFromFdin Then
                If Val(Me.oCldBoll.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "DDTTestaBlocchiAncheDaFdin",
                                               "0", CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), "0")) = 0 Then
                    TestaBlocchi = True
                    Exit Function
                End If
            End If

            ' From here on, each .Item refers to the header row of the document being opened.
            With dttET.Rows(0)
                ' Any value other than "N" in et_flcont is treated as an accounted document, so
                ' the accounting protections below apply.
                If .Item("et_flcont").ToString() <> "N" Then

                    ' The test on whether the registration was printed runs only when BORDINI is
                    ' False. When it is True, bGestEscon stays True and only the "already
                    ' accounted" warning or prompt further down applies.
                    If BORDINI = False Then

                        ' A type "C" document under bFattCorrNoInc is made read-only with a
                        ' message, and the method returns True at once. All later checks,
                        ' electronic invoicing included, are skipped for it.
                        If bFattCorrNoInc AndAlso CLN__STD.NTSCStr(.Item("et_tipork")) = "C" Then
                            'Deve essere modificabile solo se non è contabilizzata/ripartizzata nei movimenti di Magazzino
                            oEventArgs = New NTSEventArgs("", oApp.Tr(Me, 132048885435183849,
                                                                      "Il corrispettivo è già stato contabilizzato e non potrà essere modificato."))
                            MyBase.ThrowRemoteEvent(oEventArgs)
                            bDocNonModificabile = True
                            TestaBlocchi = True
                            Exit Function
                        End If

                        ' Gets nFlgEscon for the registration date. The result picks one of two
                        ' ways to find the last printed registration.
                        Me.oCldDocu.EscompFromDate(strDittaCorrente, CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")), nFlgEscon, Nothing)

                        ' Reads the company flag ac_flgiobol from ANADITAC and the markers from
                        ' TABANAZ. Each lookup takes row 0 of the shared table dtb.
                        If nFlgEscon <> 0 Then
                            Me.oCldDocu.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dtb, "", "", "")
                            strFlgIoBolla = dtb.Rows(0).Item("ac_flgiobol").ToString()

                            ' dtb is reused for several lookups. Its rows are cleared so the
                            ' TABANAZ read does not mix with the ANADITAC row.
                            dtb.Clear()
                            Me.oCldDocu.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtb, "", "", "")

                            With dtb.Rows(0)
                                ' The "p" markers (tb_dtullgp, tb_rgullgp) are used only when
                                ' ac_flgiobol is not "S" and nFlgEscon differs from tb_escomp. In
                                ' every other case the plain markers tb_dtullg/tb_rgullg are used.
                                If strFlgIoBolla <> "S" And Not nFlgEscon = CLN__STD.NTSCInt(dtb.Rows(0).Item("tb_escomp")) Then
                                    ' A registration counts as printed when its date is before the
                                    ' marker date, or on the same date with a number not above the
                                    ' marker number. Example: marker number 20 on the same day,
                                    ' et_numregef 15 gives 15 <= 20, so it is printed and
                                    ' bGestEscon becomes False. A number of 21 on that day is not
                                    ' printed.
                                    If CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")) < CLN__STD.NTSCDate(dtb.Rows(0).Item("tb_dtullgp")) Or
                                     (CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")) = CLN__STD.NTSCDate(dtb.Rows(0).Item("tb_dtullgp")) And
                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numregef")) <= CLN__STD.NTSCInt(dtb.Rows(0).Item("tb_rgullgp"))) Then
                                        bGestEscon = False
                                    End If
                                Else
                                    If CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")) < CLN__STD.NTSCDate(dtb.Rows(0).Item("tb_dtullg")) Or
                                     (CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")) = CLN__STD.NTSCDate(dtb.Rows(0).Item("tb_dtullg")) And
                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numregef")) <= CLN__STD.NTSCInt(dtb.Rows(0).Item("tb_rgullg"))) Then
                                        bGestEscon = False
                                    End If
                                End If
                            End With
                            dtb.Clear()
                        End If

                        ' Runs only when the markers did not already show the registration as
                        ' printed. If the TABDURI lookup fails, opening stops; if it returns any
                        ' row, the registration is treated as printed.
                        If bGestEscon Then
                            If oCldBoll.GetTabduri(strDittaCorrente, CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datregef")).ToShortDateString,
                                                    CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numregef")), dtb) = False Then
                                TestaBlocchi = False
                                Exit Function
                            End If

                            ' Finding any row is enough; its contents are not read.
                            If dtb.Rows.Count > 0 Then
                                bGestEscon = False
                            End If
                        End If
                        ' dtb is emptied again so later code does not see these TABDURI rows.
                        dtb.Clear()

                        '3) Check Pwd Doc Contab
                        oApp.bVisAbortButton = True

                        ' The abort button flag was set just above for the prompts that follow;
                        ' the Finally block resets it on every exit path. A printed registration
                        ' leads either to a forced read-only exit, or to a password prompt when
                        ' bProteggiDocContab is set.
                        If bGestEscon = False Then
                            ' Without bProteggiDocContab there is no way to unlock. The document
                            ' becomes read-only, and the method returns True early, skipping all
                            ' remaining checks.
                            If bProteggiDocContab = False Then
                                oEventArgs = New NTSEventArgs("", oApp.Tr(Me, 130415926494411213,
                                                                  "Il documento è collegato ad una registrazione di contabilità già stampata su Libro Giornale e/o registri IVA. Il documento non potrà essere salvato o cancellato."))
                                MyBase.ThrowRemoteEvent(oEventArgs)
                                bDocNonModificabile = True
                                TestaBlocchi = True
                                Exit Function
                            Else
' This label is the retry point: a non-blank wrong password jumps back here, and the same message
' and prompt are shown again.
Redo_A:

                                strTMP = oApp.Tr(Me, 130485975647490754, "Attenzione!" + vbCrLf + "Il documento è collegato ad una registrazione di contabilità già stampata su Libro Giornale e/o registri IVA")
                                strTMP = strTMP + oApp.Tr(Me, 130485984148454380, vbCrLf & "Inserire la Password per sbloccare l'apertura:")
                                oEventArgs = New NTSEventArgs("INPUTPWD", strTMP)
                                MyBase.ThrowRemoteEvent(oEventArgs)

                                ' There are three outcomes. A non-blank answer other than "|.|" is
                                ' checked against strPwd and retried until it matches. "|.|"
                                ' cancels, and the method returns False. A blank answer makes the
                                ' document read-only and returns True at once.
                                If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                    If oEventArgs.RetValue.ToUpper() <> strPwd Then
                                        GoTo Redo_A
                                    End If
                                ElseIf oEventArgs.RetValue = "|.|" Then
                                    oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                  oApp.Tr(Me, 132556952367815830, "Operazione annullata."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    TestaBlocchi = False
                                    Exit Function
                                Else
                                    oEventArgs = New NTSEventArgs("",
                                                                  oApp.Tr(Me, 130485984222779850, "Non è stata digitata (o non è valida) la password per lo sblocco documenti. Il documento non potrà essere salvato o cancellato."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    bDocNonModificabile = True
                                    TestaBlocchi = True
                                    Exit Function
                                End If


                            End If
                        End If

                    End If

                    ' Reached both when the registration is not printed, and when BORDINI is True
                    ' (where bGestEscon keeps its True default). After a correct Redo_A password,
                    ' bGestEscon is False, so this step is skipped.
                    If bGestEscon = True Then
                        If bProteggiDocContab = False Then
                            ' Without bProteggiDocContab this is only a notice. The message is
                            ' built in parts: the accounting registration is added when
                            ' et_numregef is non-zero, and the payment registration when
                            ' et_numrgin is positive.
                            strTMP = oApp.Tr(Me, 129738611422509473,
                                             "Attenzione!" + vbCrLf + "Il documento aperto è già contabilizzato")
                            If CLN__STD.NTSCInt(.Item("et_numregef")) <> 0 Then
                                strTMP = strTMP +
                                         oApp.Tr(Me, 131412284607978516,
                                                 " con la registrazione n° |" & .Item("et_numregef").ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datregef")).ToShortDateString() & "|")
                            End If
                            ' The joining word is " e " when an accounting registration was
                            ' already named and " per " otherwise. The warning that a paid amount
                            ' will not be carried over is added only when bContabIncassoDDT is set
                            ' and et_flfatt is "S".
                            If CLN__STD.NTSCInt(.Item("et_numrgin")) > 0 Then
                                strTMP = strTMP +
                                         oApp.Tr(Me, 129738611448887439,
                                                 vbCrLf & CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(.Item("et_numregef")) <> 0, " e ", " per ")) & "relativo incasso/pagamento" + vbCrLf +
                                                 "con la registrazione n° |" & .Item("et_numrgin").ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datregin")).ToShortDateString() & "|." +
                                                 IIf(bContabIncassoDDT And CLN__STD.NTSCStr(.Item("et_flfatt")) = "S", vbCrLf & "Visto che il documento risulta essere già fatturato, al salvataggio l'eventuale modifica dell'importo pagato NON VERRA' RIVERSATA negli archivi della contabilità ", "").ToString())
                            End If

                            ' A popup with no return value is read, so this path never blocks the
                            ' document.
                            oEventArgs = New NTSEventArgs("MSG_INFO_POPUP", strTMP)

                            MyBase.ThrowRemoteEvent(oEventArgs)
                        Else
' Retry point for the accounting password. The whole message is rebuilt and shown again after each
' wrong entry.
Redo_B:

                            strTMP = oApp.Tr(Me, 129738611478683505,
                                             "Attenzione! Il documento aperto è già contabilizzato")
                            If CLN__STD.NTSCInt(.Item("et_numregef")) <> 0 Then
                                strTMP = strTMP + oApp.Tr(Me, 131412286289867313,
                                                          " con la registrazione n° |" & .Item("et_numregef").ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datregef")).ToShortDateString() & "|")
                            End If
                            If CLN__STD.NTSCInt(.Item("et_numrgin")) > 0 Then
                                strTMP = strTMP +
                                         oApp.Tr(Me, 129738611509085063,
                                                 CLN__STD.NTSCStr(IIf(CLN__STD.NTSCInt(.Item("et_numregef")) <> 0, " e ", " per ")) & "relativo incasso/pagamento" + vbCrLf +
                                                "con la registrazione n° |" & .Item("et_numrgin").ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datregin")).ToShortDateString() & "|")
                            End If


                            strTMP = strTMP + oApp.Tr(Me, 129738611535033325,
                                             vbCrLf & "Inserire la Password per sbloccare l'apertura:")

                            oEventArgs = New NTSEventArgs("INPUTPWD", strTMP)

                            MyBase.ThrowRemoteEvent(oEventArgs)

                            ' Same three outcomes as the Redo_A prompt, except that a blank answer
                            ' does not exit. The document becomes read-only and the later checks
                            ' still run, so further messages may follow.
                            If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                If oEventArgs.RetValue.ToUpper() <> strPwd Then
                                    GoTo Redo_B
                                End If
                            ElseIf oEventArgs.RetValue = "|.|" Then
                                oEventArgs = New NTSEventArgs("MSG_INFO",
                                                              oApp.Tr(Me, 132556952306522277, "Operazione annullata."))
                                MyBase.ThrowRemoteEvent(oEventArgs)
                                TestaBlocchi = False
                                Exit Function
                            Else
                                oEventArgs = New NTSEventArgs("",
                                                              oApp.Tr(Me, 129738611578931495,
                                                                      "Non è stata digitata (o non è valida) la password per lo sblocco documenti contabilizzati. Il documento non potrà essere salvato o cancellato."))
                                MyBase.ThrowRemoteEvent(oEventArgs)
                                bDocNonModificabile = True
                            End If
                        End If


                    End If
                End If


                'FATTURA ELETTRONICA
                'Check Pwd su DOCUMENTI CARICATI IN FATT. ELETTRONICA
                Me.ChiamaFecons()
                ' The electronic-invoice check is skipped only when nGeneraFE is -2.
                If nGeneraFE <> -2 Then
                    ' Only the types A, E, N and S are looked up. Note that String.Contains also
                    ' returns True for an empty et_tipork.
                    If "AENS".Contains(CLN__STD.NTSCStr(.Item("et_tipork"))) Then
                        ' Reads the electronic-invoice status of this document by type, year,
                        ' series and number into strStato. A failed lookup stops opening with
                        ' False.
                        If oCldBoll.GetStatusFtEl(strDittaCorrente, CLN__STD.NTSCStr(.Item("et_tipork")),
                        CLN__STD.NTSCInt(.Item("et_anno")), CLN__STD.NTSCStr(.Item("et_serie")),
                        CLN__STD.NTSCInt(.Item("et_numdoc")),
                        strStato) = False Then
                            TestaBlocchi = False
                            Exit Function
                        End If

                        ' The statuses "", "N", "G" and "S" do not trigger anything here. Any
                        ' other code means the invoice has moved on in the exchange, and the
                        ' document is protected.
                        If strStato <> "" And strStato <> "N" And strStato <> "G" And strStato <> "S" Then
                            ' Known codes are replaced by readable text for the messages. An
                            ' unknown code is left as it is and shown upper-cased.
                            Select Case strStato
                                Case "I"
                                    strStato = "File inviato"
                                Case "Z"
                                    strStato = "In elaborazione presso Hub"
                                Case "M"
                                    strStato = "Mancata consegna"
                                Case "C"
                                    strStato = "Consegnata"
                                Case "A"
                                    strStato = "Accettata"
                                Case "D"
                                    strStato = "Accettata per decorrenza max termini"
                                Case "R"
                                    strStato = "Rifiutata dal cliente"
                                Case "U"
                                    strStato = "In attesa di controlli manuali"
                            End Select

                            ' Skipped when an earlier check already made the document read-only,
                            ' so the user is not asked for a second password.
                            If Not bDocNonModificabile Then
                                ' nProteggiDocSDI chooses the reaction. 0 only warns. 1 blocks
                                ' with a message. Any other value asks for strPwdSdi.
                                If nProteggiDocSDI <> 0 Then
                                    If nProteggiDocSDI = 1 Then
                                        bDocNonModificabile = True
                                        oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                      oApp.Tr(Me, 131915211826749078,
                                                                              "FATTURA ELETTRONICA: " + vbCrLf +
                                                                              "Il documento è presente nell'archivio delle fatture elettroniche con status" + vbCrLf +
                                                                              "|" & strStato.ToUpper() & "|." + vbCrLf +
                                                                              "Il documento non potrà essere salvato o cancellato."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                    Else
                                        ' In silent opening no prompt is shown, so under the
                                        ' password setting the document simply stays editable.
                                        If bInApriDocSilent = False Then
Redo_PwdSDI:
                                            strTMP = oApp.Tr(Me, 131915213277131968,
                                                             "FATTURA ELETTRONICA: " + vbCrLf +
                                                             "Il documento è presente nell'archivio delle fatture elettroniche con status" + vbCrLf +
                                                             "|" & strStato.ToUpper() & "|." + vbCrLf +
                                                             "Inserire la Password per sbloccare l'apertura:")

                                            oEventArgs = New NTSEventArgs("INPUTPWD", strTMP)

                                            MyBase.ThrowRemoteEvent(oEventArgs)

                                            ' A wrong non-blank password loops back to
                                            ' Redo_PwdSDI. "|.|" cancels with False. A blank
                                            ' answer makes the document read-only but lets the
                                            ' later checks run.
                                            If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                                If oEventArgs.RetValue.ToUpper() <> strPwdSdi Then
                                                    GoTo Redo_PwdSDI
                                                End If
                                            ElseIf oEventArgs.RetValue = "|.|" Then
                                                oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                              oApp.Tr(Me, 132556957799204333, "Operazione annullata."))
                                                MyBase.ThrowRemoteEvent(oEventArgs)
                                                TestaBlocchi = False
                                                Exit Function
                                            Else
                                                oEventArgs = New NTSEventArgs("",
                                                                              oApp.Tr(Me, 131915213620806887,
                                                                                      "Non è stata digitata (o non è valida) la password per lo sblocco documenti. Il documento non potrà essere salvato o cancellato."))
                                                MyBase.ThrowRemoteEvent(oEventArgs)
                                                bDocNonModificabile = True
                                            End If
                                        End If
                                    End If

                                Else
                                    ' With protection off, only a reminder not to change articles,
                                    ' quantities, amounts, discounts or VAT codes is shown, and
                                    ' only when the opening is not silent.
                                    If bInApriDocSilent = False Then
                                        oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                      oApp.Tr(Me, 129738611578931496,
                                                                              "FATTURA ELETTRONICA: " + vbCrLf +
                                                                              "Il documento è presente nell'archivio delle fatture elettroniche con status" + vbCrLf +
                                                                              "|" & strStato.ToUpper() & "|" + vbCrLf +
                                                                              "Prestare quindi molta attenzione a NON modificare articoli, quantità, importi, sconti o codici IVA."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                    End If
                                End If
                            End If

                        End If
                    End If
                End If


                ' The invoiced-document checks are skipped when
                ' bNonVisualizzareMessaggioDocumentoGiaFatturato is set. They also need et_flfatt
                ' to be not "N", a non-zero et_numfat, and a document not yet read-only.
                If bNonVisualizzareMessaggioDocumentoGiaFatturato = False Then
                    If .Item("et_flfatt").ToString() <> "N" AndAlso CLN__STD.NTSCInt(.Item("et_numfat")) <> 0 AndAlso Not bDocNonModificabile Then
                        ' Only type "B" with nProteggiDocSDIDDT non-zero looks up the linked
                        ' invoice. Its key comes from the et_*fat fields, not from the document's
                        ' own key.
                        If nProteggiDocSDIDDT <> 0 AndAlso CLN__STD.NTSCStr(.Item("et_tipork")) = "B" Then

                            'Check Pwd su DOCUMENTI CARICATI IN FATT. ELETTRONICA
                            strStato = ""
                            ' strStato was cleared first, so the earlier status of the document
                            ' itself cannot leak into this lookup. A failed lookup stops opening
                            ' with False.
                            If oCldBoll.GetStatusFtEl(strDittaCorrente, CLN__STD.NTSCStr(.Item("et_tiporkfat")),
                            CLN__STD.NTSCInt(.Item("et_annfat")), CLN__STD.NTSCStr(.Item("et_alffat")),
                            CLN__STD.NTSCInt(.Item("et_numfat")),
                            strStato) = False Then
                                TestaBlocchi = False
                                Exit Function
                            End If

                            ' The same four codes are ignored as in the check of the document
                            ' itself. The other codes are turned into readable text for the
                            ' messages.
                            If strStato <> "" AndAlso strStato <> "N" AndAlso strStato <> "G" AndAlso strStato <> "S" Then
                                Select Case strStato
                                    Case "N"
                                        strStato = "Da generare file"
                                    Case "G"
                                        strStato = "Generato file"
                                    Case "Z"
                                        strStato = "In elaborazione presso Hub"
                                    Case "I"
                                        strStato = "File inviato"
                                    Case "S"
                                        strStato = "Scartato da SdI"
                                    Case "M"
                                        strStato = "Mancata consegna"
                                    Case "C"
                                        strStato = "Consegnata"
                                    Case "A"
                                        strStato = "Accettata"
                                    Case "D"
                                        strStato = "Accettata per decorrenza max termini"
                                    Case "R"
                                        strStato = "Rifiutata dal cliente"
                                    Case "U"
                                        strStato = "In attesa di controlli manuali"
                                End Select

                                If Not bDocNonModificabile Then
                                    ' A value of 1 blocks at once, and the message names the
                                    ' linked invoice number, series, year and status. Any other
                                    ' non-zero value asks for strPwdSdiDDT.
                                    If nProteggiDocSDIDDT = 1 Then
                                        bDocNonModificabile = True
                                        oEventArgs = New NTSEventArgs("",
                                                                      oApp.Tr(Me, 132283013307494381,
                                                                              "Il documento è collegato alla fattura elettronica N/serie: ") & CLN__STD.NTSCInt(.Item("et_numfat")) & "/" & CLN__STD.NTSCStr(.Item("et_alffat")) & " anno: " & CLN__STD.NTSCInt(.Item("et_annfat")) & " con status: " & strStato.ToUpper() & " il documento quindi non potrà essere cancellato o modificato. ")
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                    Else
                                        ' Only when the opening is not silent: wrong passwords
                                        ' loop back, "|.|" returns False, and a blank answer makes
                                        ' the document read-only.
                                        If bInApriDocSilent = False Then
Redo_PwdSDIDDT:
                                            oEventArgs = New NTSEventArgs("INPUTPWD", oApp.Tr(Me, 132283013340598226, "Il documento è collegato alla fattura elettronica N/serie: " & CLN__STD.NTSCInt(.Item("et_numfat")) & "/" & CLN__STD.NTSCStr(.Item("et_alffat")) & " anno: " & CLN__STD.NTSCInt(.Item("et_annfat")) & " con status: " & strStato.ToUpper() & " Inserire la Password per sbloccare l'apertura:"))
                                            MyBase.ThrowRemoteEvent(oEventArgs)

                                            If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                                If oEventArgs.RetValue.ToUpper() <> strPwdSdiDDT Then
                                                    GoTo Redo_PwdSDIDDT
                                                End If
                                            ElseIf oEventArgs.RetValue = "|.|" Then
                                                oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                              oApp.Tr(Me, 132556955317803695, "Operazione annullata."))
                                                MyBase.ThrowRemoteEvent(oEventArgs)
                                                TestaBlocchi = False
                                                Exit Function
                                            Else
                                                oEventArgs = New NTSEventArgs("",
                                                                              oApp.Tr(Me, 132282456604785513,
                                                                                      "Non è stata digitata (o non è valida) la password per lo sblocco documenti. Il documento non potrà essere salvato o cancellato."))
                                                MyBase.ThrowRemoteEvent(oEventArgs)
                                                bDocNonModificabile = True
                                            End If
                                        End If

                                    End If
                                Else
                                    If bInApriDocSilent = False Then
                                        oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                      oApp.Tr(Me, 132282457888785481,
                                                                              "Il documento è collegato con una fattura presente nell' archivio delle fatture elettroniche, con status" + vbCrLf +
                                                                              "|" & strStato.ToUpper() & "|" + vbCrLf +
                                                                              "Prestare quindi molta attenzione a NON modificare articoli, quantità, importi, sconti o codici IVA."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                    End If
                                End If
                            End If
                        End If

                        ' This step runs even when the linked-invoice check above just made the
                        ' document read-only. A linked invoice of type "A" always forces read-only
                        ' with no password.
                        If CLN__STD.NTSCStr(.Item("et_tiporkfat")) = "A" Then
                            oEventArgs = New NTSEventArgs("",
                                                          oApp.Tr(Me, 130628698730567597,
                                                                  "Attenzione!" + vbCrLf +
                                                                  "Il documento aperto è collegato alla Fattura Figurativa n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." + vbCrLf +
                                                                  "Pertanto non sarà possibile apportare modifiche al documento."))
                            MyBase.ThrowRemoteEvent(oEventArgs)
                            bDocNonModificabile = True

                        ElseIf CLN__STD.NTSCStr(.Item("et_tipork")) = "C" AndAlso bFattCorrNoInc Then
                            ' A type "C" document under bFattCorrNoInc that is already linked to a
                            ' deferred invoice is also forced read-only.
                            oEventArgs = New NTSEventArgs("",
                                                          oApp.Tr(Me, 132048968663726439,
                                                                  "Attenzione!" + vbCrLf +
                                                                              "Il corrispettivo aperto è già collegato alla Fattura differita n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." + vbCrLf +
                                                                              "Pertanto non sarà possibile apportare modifiche al documento."))
                            MyBase.ThrowRemoteEvent(oEventArgs)
                            bDocNonModificabile = True

                        Else
                            ' Without bProteggiDocFatt this only warns. The longer text, which
                            ' explains the rework needed before accounting or commission
                            ' extraction, is used when bFlagRielabFattDiffSuVariazioneDDT is set.
                            If Not bProteggiDocFatt Then
                                If Not bFlagRielabFattDiffSuVariazioneDDT Then
                                    ' The invoice reference is shown as number alone when
                                    ' et_alffat is blank, else as number/series. Example:
                                    ' et_numfat 15 with et_alffat "B " gives "15/B", because the
                                    ' series is trimmed.
                                    oEventArgs = New NTSEventArgs("",
                                                                  oApp.Tr(Me, 129738616781709399, "Attenzione!" + vbCrLf +
                                                                              "Il documento aperto è già collegato alla Fattura differita n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." + vbCrLf +
                                                                              "Ricordarsi di rielaborarla per mantenerla allineata al D.D.T."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                Else
                                    oEventArgs = New NTSEventArgs("",
                                                                  oApp.Tr(Me, 130159275161715521, "Attenzione!" + vbCrLf +
                                                                              "Il documento aperto è già collegato alla Fattura differita n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." + vbCrLf +
                                                                              "Se si modifica un dato rilevante ai fini della fattura, è obbligatorio rielaborare la Fattura Differita, prima di procedere alla contabilizzazione/estrazione provvigioni." + vbCrLf +
                                                                              "Se la Fattura Differita è stata contabilizzata rimuovere, prima, il saldo scadenze quindi la registrazione contabile della fattura." + vbCrLf +
                                                                              "Ricordarsi di rielaborarla per mantenerla allineata al D.D.T."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                End If
                            Else
' The retry target sits before the warning, so each wrong password shows the warning and then the
' prompt again, as two separate events.
Redo_PwdFatt:
                                If Not bFlagRielabFattDiffSuVariazioneDDT Then
                                    strTMP = oApp.Tr(Me, 129738617841308975, "Attenzione!" + vbCrLf +
                                                            "Il documento aperto è già collegato alla Fattura differita n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." +
                                                            vbCrLf + "(Ricordarsi di rielaborarla per mantenerla allineata al D.D.T.)")
                                Else
                                    strTMP = oApp.Tr(Me, 130159277346359955, "Attenzione!" + vbCrLf +
                                                            "Il documento aperto è già collegato alla Fattura differita n° |" & IIf(.Item("et_alffat").ToString().Trim() = "", .Item("et_numfat").ToString(), .Item("et_numfat").ToString() & "/" & .Item("et_alffat").ToString().Trim()).ToString() & "| del |" & CLN__STD.NTSCDate(.Item("et_datfat")).ToShortDateString() & "|." +
                                                            vbCrLf + "Se si modifica un dato rilevante ai fini della fattura, è obbligatorio rielaborare la Fattura Differita, prima di procedere alla contabilizzazione/estrazione provvigioni." + vbCrLf +
                                                            "Se la Fattura Differita è stata contabilizzata rimuovere, prima, il saldo scadenze quindi la registrazione contabile della fattura." + vbCrLf +
                                                            "(Ricordarsi di rielaborarla per mantenerla allineata al D.D.T.)")
                                End If

                                oEventArgs = New NTSEventArgs("", strTMP)

                                MyBase.ThrowRemoteEvent(oEventArgs)

                                oEventArgs = New NTSEventArgs("INPUTPWD", oApp.Tr(Me, 130187184591659714, "Inserire la Password per sbloccare l'apertura:"))
                                MyBase.ThrowRemoteEvent(oEventArgs)

                                ' Checked against strPwdFatt. "|.|" cancels with False. A blank
                                ' answer makes the document read-only and execution goes on.
                                If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                    If oEventArgs.RetValue.ToUpper() <> strPwdFatt Then
                                        GoTo Redo_PwdFatt
                                    End If
                                ElseIf oEventArgs.RetValue = "|.|" Then
                                    oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                  oApp.Tr(Me, 132556992285056925, "Operazione annullata."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    TestaBlocchi = False
                                    Exit Function
                                Else
                                    oEventArgs = New NTSEventArgs("",
                                                                  oApp.Tr(Me, 129738619155191871,
                                                                          "Non è stata digitata (o non è valida) la password per lo sblocco documenti fatturati. Il documento non potrà essere salvato o cancellato."))
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    bDocNonModificabile = True
                                End If
                            End If
                        End If
                    End If
                End If


                ' A type "F" document that IsRFsalvabile rejects can only be restored. It is made
                ' read-only unless a previous check already did so.
                If .Item("et_tipork").ToString() = "F" And Not IsRFsalvabile() And Not bDocNonModificabile Then
                    oEventArgs = New NTSEventArgs("",
                                                  oApp.Tr(Me, 129738614969452311,
                                                          "Attenzione!" + vbCrLf +
                                                          "La Ricevuta fiscale non può essere aggiornata in quanto è stata parzialmente o totalmente riemessa." + vbCrLf +
                                                          "E' possibile solo ripristinare."))
                    MyBase.ThrowRemoteEvent(oEventArgs)
                    bDocNonModificabile = True
                End If

                ' The intrastat notice is informational only. It needs module bit 262144, a type
                ' other than "W" or ")", et_intra not "N", and CheckDatiIntra confirming an
                ' earlier extraction.
                If BORDINI = False Then
                    If bDocNonModificabile = False Then
                        If .Item("et_tipork").ToString() <> "W" AndAlso
                           .Item("et_tipork").ToString() <> ")" Then
                            If (MyBase.ModuliDittaDitt(strDittaCorrente) And 262144) <> 0 Then
                                If CLN__STD.NTSCStr(.Item("et_intra")) <> "N" Then
                                    If oCldBoll.CheckDatiIntra(strDittaCorrente, .Item("et_tipork").ToString(), CLN__STD.NTSCInt(.Item("et_anno")),
                                                   .Item("et_serie").ToString(), CLN__STD.NTSCInt(.Item("et_numdoc"))) = True Then
                                        oEventArgs = New NTSEventArgs("MSG_INFO_POPUP",
                                                                      oApp.Tr(Me, 130415257900235232,
                                                                              "Il documento risulta già essere stato estratto nei movimenti intrastat." + vbCrLf +
                                                                              "In caso di modifica/cancellazione sarà necessario riesegure l'estrazione dei dati con l'apposito programma."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                        'Non si considera questo come fatto bloccante.
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' For types "W" and ")", bConsModifNoteAnteChiusuraMag skips only the
                ' date-versus-dtUlap block below. The picking, nesting and shipment checks after
                ' Avanti still run.
                If .Item("et_tipork").ToString() = "W" OrElse .Item("et_tipork").ToString() = ")" Then
                    If bConsModifNoteAnteChiusuraMag = True Then
                        GoTo Avanti
                    End If
                End If
                ' When xx_flmovsalini is "S", the same date check is skipped.
                If CLN__STD.NTSCStr(.Item("xx_flmovsalini")) = "S" Then GoTo Avanti

                ' A document dated on or before dtUlap, the last update of the warehouse totals,
                ' is made read-only. Equality counts as well, hence the <=.
                If CLN__STD.NTSCStr(.Item("et_tipork")) <> "W" AndAlso
                    CLN__STD.NTSCStr(.Item("et_tipork")) <> ")" AndAlso
                    CLN__STD.NTSCDate(.Item("et_datdoc")) <= dtUlap AndAlso
                     Not bDocNonModificabile Then

                    oEventArgs = New NTSEventArgs("",
                                                  oApp.Tr(Me, 129738620158949957,
                                                                  "Attenzione!" + vbCrLf +
                                                                  "La data del documento è precedente o uguale alla data ultimo aggiornamento progressivi di magazzino; non è consentito apportare modifiche a questo documento."))
                    MyBase.ThrowRemoteEvent(oEventArgs)
                    bDocNonModificabile = True

                End If
' The picking-related checks are skipped when the caller is one of the four listed programs.
Avanti:
                'In caso provengo da nota di prelievo "numerico" collegata ad altri files
                'per 1) evitare che l'utente apra e modifichi i successivi files
                '    2) ritornare in automatico al ftiper o terminale (se documento bd) 
                If strProgChiamante <> "BEPKPICK" And strProgChiamante <> "BERMPICK" And strProgChiamante <> "BERMRICM" And
        strProgChiamante <> "BERMMOVI" Then
                    ' Only type "W" with a non-zero et_idpick is checked against picking files,
                    ' and only when GetAscServDir returns a non-empty path.
                    If .Item("et_tipork").ToString() = "W" AndAlso CLN__STD.NTSCInt(.Item("et_idpick")) <> 0 Then
                        'Aperto dal software gestionale: in questo caso, il programma legge il file di ripicking
                        'e se trova più di un PIK allora il documento posizionato non sarà modificabile ne cancellabile
                        If oCleComm.GetAscServDir() <> "" Then 'C'è il C.S.

                            ' The file pattern is built from et_idpick padded to nine digits.
                            ' Example: id 42 gives "PIK000000042*.PIK" in the picking folder.
                            args = Directory.GetFiles(oCleComm.GetPikDir(), "PIK" & CLN__STD.NTSCInt(.Item("et_idpick")).ToString("000000000") & "*.PIK")
                            If args.Length > 0 Then
                                ' Only an exact match with the final name, such as
                                ' "PIK000000042.PIK", compared without case, leads to reading the
                                ' file. Any other first match means a terminal has taken the
                                ' picking, and the document becomes read-only.
                                If args(0).ToUpper() = (oCleComm.GetPikDir().TrimEnd("\"c) & "\" & "PIK" & CLN__STD.NTSCInt(.Item("et_idpick")).ToString("000000000") & ".PIK").ToUpper() Then
                                    'Apro il file di picking 'definitivo'

                                    Using oMyStream As New StreamReader(args(0))
                                        ' The Using block closes the reader even if a read fails.
                                        Do While oMyStream.EndOfStream = False
                                            strStato = oMyStream.ReadLine()
                                            If strStato.StartsWith("1", StringComparison.Ordinal) Then nCount = nCount + 1
                                        Loop

                                    End Using
                                    ' Two or more lines starting with "1" mean the picking file
                                    ' holds several notes, so this document cannot be edited on
                                    ' its own.
                                    If nCount > 1 Then
                                        oEventArgs = New NTSEventArgs("",
                                                                      oApp.Tr(Me, 129738624729038312, "Attenzione!" + vbCrLf +
                                                                          "Il documento selezionato risulta essere collegato ad un file di picking contenente diverse note di prelievo. Il documento non sarà modificabile/cancellabile."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                        bDocNonModificabile = True
                                        bNonModificabileperPicking = True
                                    End If
                                Else
                                    'Il programma non legge il file 'definitivo', credo sia perchè il documento
                                    'verrà preso in carico in ogni caso
                                    oEventArgs = New NTSEventArgs("",
                                                                  oApp.Tr(Me, 129738625010992922, "Attenzione!" + vbCrLf +
                                                                      "Per il documento selezionato è stato generato un picking ed il file risulta essere stato preso in carico da un terminale. Non sarà possibile salvare o cancellare il documento."))
                                    ' The other matching file means a terminal has taken the
                                    ' picking. Both flags are set, so callers can tell that the
                                    ' block comes from picking.
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                    bDocNonModificabile = True
                                    bNonModificabileperPicking = True
                                End If
                            End If
                        End If
                    End If

                    ' With bit 4 of ModuliSupDittaDitt set, a positive ControlloStatoPicking also
                    ' clears bNuovoDocDaPrec, in addition to making the document read-only.
                    If (MyBase.ModuliSupDittaDitt(strDittaCorrente) And 4) <> 0 Then
                        'Preso in carico da un terminale
                        If ControlloStatoPicking(CLN__STD.NTSCInt(.Item("et_idpick"))) = True Then
                            bDocNonModificabile = True
                            bNonModificabileperPicking = True
                            bNuovoDocDaPrec = False
                        End If
                    End If
                    ' This method only ever sets bInEvasioneDaFattFigurativa to True. It is set
                    ' when the document is an evasion through a figurative invoice and
                    ' VerificaInEvasioneFattFigurativa confirms it, keyed by codditt, type, year,
                    ' series and number.
                    If Me.IsFatturaFigurativa(CLN__STD.NTSCStr(.Item("et_tipork")),
                                              CLN__STD.NTSCInt(.Item("et_anno")),
                                              CLN__STD.NTSCStr(.Item("et_serie"))) Then
                        If oCldBoll.VerificaInEvasioneFattFigurativa(CLN__STD.NTSCStr(.Item("codditt")),
                                                               CLN__STD.NTSCStr(.Item("et_tipork")),
                                                               CLN__STD.NTSCInt(.Item("et_anno")),
                                                               CLN__STD.NTSCStr(.Item("et_serie")),
                                                               CLN__STD.NTSCInt(.Item("et_numdoc"))) Then
                            bInEvasioneDaFattFigurativa = True
                        End If
                    End If
                End If

                ' Only when bModNES is set can a document found by IsDocDaNesting be made
                ' read-only, and bNonModificabileperNesting records the reason.
                If bModNES = True Then
                    If Me.oCldBoll.IsDocDaNesting(CLN__STD.NTSCStr(.Item("codditt")),
                                                               CLN__STD.NTSCStr(.Item("et_tipork")),
                                                               CLN__STD.NTSCInt(.Item("et_anno")),
                                                               CLN__STD.NTSCStr(.Item("et_serie")),
                                                               CLN__STD.NTSCInt(.Item("et_numdoc"))) Then
                        bDocNonModificabile = True
                        bNonModificabileperNesting = True
                    End If
                End If

                ' The shipment check runs unless bDaBNKSCONS_NonMostrareMessaggi is set. It needs
                ' bit 16 of ModuliSup2DittaDitt and a non-zero et_codviag, and strTMP takes the
                ' shipment status code.
                If bDaBNKSCONS_NonMostrareMessaggi = False Then
                    If (MyBase.ModuliSup2DittaDitt(strDittaCorrente) And 16) <> 0 AndAlso
                        CLN__STD.NTSCLng(.Item("et_codviag")) <> 0 Then
                        'Se il doc è associato ad una spedizione: verifichiamo lo stato della spedizione
                        strTMP = Me.oCldDocu.OttieniStatusSpedizione(strDittaCorrente,
                                                                     CLN__STD.NTSCLng(.Item("et_codviag")))
                        ' nSpediz_ControllaSpedChiusa chooses what to do. Status "Z" acts for
                        ' every non-zero value, while status "S" acts only for -1 and 1. Example:
                        ' value 2 with status "S" does nothing, and value -2 with status "Z" only
                        ' shows the message.
                        If nSpediz_ControllaSpedChiusa <> 0 Then
                            If (strTMP = "S" AndAlso (nSpediz_ControllaSpedChiusa = -1 OrElse nSpediz_ControllaSpedChiusa = 1)) OrElse strTMP = "Z" Then
                                strTMP = oApp.Tr(Me, 133669744670432588,
                                                 "Attenzione!" + vbCrLf +
                                                 "Il documento è collegato ad una spedizione in status '" & If(strTMP = "S", "Spedita", "Consegnata") & "'." + vbCrLf +
                                                 "Non sarà quindi possibile cancellare il documento.")
                                ' Values -1 and -2 only show the message. Other values ask for
                                ' strSpediz_PwdControllaSpedChiusa, compared without case.
                                If nSpediz_ControllaSpedChiusa = -1 OrElse nSpediz_ControllaSpedChiusa = -2 Then
                                    oEventArgs = New NTSEventArgs("", strTMP)
                                    MyBase.ThrowRemoteEvent(oEventArgs)
                                Else
                                    strTMP = strTMP + oApp.Tr(Me, 133669744652943047, vbCrLf & "Inserire la Password per sbloccare l'apertura e il salvataggio:")
' The retry point comes after the password line has been added to strTMP, so repeated prompts do
' not add it again.
Redo_SPEDIZ_PWD:
                                    oEventArgs = New NTSEventArgs("INPUTPWD", strTMP)
                                    MyBase.ThrowRemoteEvent(oEventArgs)

                                    ' A wrong password loops back, and "|.|" returns False. A
                                    ' blank answer makes the document read-only and returns True
                                    ' at once, skipping the rest.
                                    If oEventArgs.RetValue.Trim() <> "" AndAlso oEventArgs.RetValue <> "|.|" Then
                                        If oEventArgs.RetValue.ToUpper() <> strSpediz_PwdControllaSpedChiusa.ToUpper() Then
                                            GoTo Redo_SPEDIZ_PWD
                                        End If
                                    ElseIf oEventArgs.RetValue = "|.|" Then
                                        oEventArgs = New NTSEventArgs("MSG_INFO",
                                                                      oApp.Tr(Me, 133669744633239961, "Operazione annullata."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                        TestaBlocchi = False
                                        Exit Function
                                    Else
                                        oEventArgs = New NTSEventArgs("",
                                                                      oApp.Tr(Me, 133669761745947826,
                                                                              "Non è stata digitata (o non è valida) la password per lo sblocco documenti. Il documento non potrà essere salvato."))
                                        MyBase.ThrowRemoteEvent(oEventArgs)
                                        bDocNonModificabile = True
                                        TestaBlocchi = True
                                        Exit Function
                                    End If
                                End If
                            End If
                        End If

                        ' Reached with strTMP still holding the raw status only when the setting
                        ' is 0. For other values the block above has already replaced strTMP with
                        ' a message, so this warning only fires when the setting is 0.
                        If nSpediz_ControllaSpedChiusa = 0 AndAlso (strTMP = "S" OrElse strTMP = "Z") Then
                            oEventArgs = New NTSEventArgs("",
                                                          oApp.Tr(Me, 133669750009127737,
                                                               "Attenzione! Il documento è collegato ad una spedizione in status '" & If(strTMP = "S", "Spedita", "Consegnata") & "': la cancellazione NON sarà possibile!"))
                            MyBase.ThrowRemoteEvent(oEventArgs)
                        End If

                    End If
                End If


            End With

            ' All checks are done. Whether the document can be changed is now given by
            ' bDocNonModificabile and the related flags, not by this value.
            Return True

        Catch ex As Exception
            ' Any exception is passed to GestErr and turned into False, which stops the opening.
            GestErr(ex, Me, "")
            Return False
        Finally
            ' Runs on every exit, including the early Exit Function paths, so the abort button
            ' flag set before the prompts is always cleared.
            oApp.bVisAbortButton = False
        End Try

    End Function

#End Region

#End Region

End Class
