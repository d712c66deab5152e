''' <summary>
''' Bridges the .NET host with a COM menu object that launches and manages the older COM programs
''' and their reports. InitMenuNet runs first. It stores oApp, initialises the child table and
''' obtains the menu object. That object is either the one passed in, or one taken from a freshly
''' created bsmenun server whose process id is found by comparing process lists before and after
''' creation. Most other members late-bind straight onto oMenuVb6, often after bringing the menu
''' window (hMenuCom) to the foreground. The nested ClnChildOpen keeps a fixed table of open child
''' programs keyed by server, class and instance number. RunChildCom, PassaAChild and the
''' AddChild/CloseChild/HideChild wrappers read and change that table.
''' </summary>
Public Class CLE__GESC

    ''' <summary>
    ''' Child table shared by every launch and switch method; its own oApp is bound only when
    ''' InitMenuNet calls Init, so its error messages need that call first.
    ''' </summary>
    Private clnChildOp As New ClnChildOpen
    ''' <summary>
    ''' COM server object created from the bsmenun ProgID; it stays Nothing when a menu object is
    ''' passed into InitMenuNet, and then CloseMenuCom does nothing.
    ''' </summary>
    Private oMenuNet As Object = Nothing
    ''' <summary>
    ''' Process id of the bsmenun instance started by this class; 0 means it could not be told apart
    ''' from processes already running, and CloseMenuCom then skips the kill.
    ''' </summary>
    Private nMenuNetPID As Integer = 0
    ''' <summary>
    ''' Late-bound target of nearly every forwarding call below; it is Nothing until InitMenuNet
    ''' succeeds, so those calls throw before then.
    ''' </summary>
    Private oMenuVb6 As Object = Nothing
    Public oApp As CLE__APP

    Public ReadOnly TestConnection As String = "OK"

    Public Declare Unicode Function SetForegroundWindow Lib "user32.dll" (ByVal handle As IntPtr) As Boolean
    Public Declare Unicode Function GetForegroundWindow Lib "user32.dll" () As IntPtr
    Public Declare Unicode Function ShowWindow Lib "user32.dll" (ByVal handle As IntPtr, ByVal nCmd As Integer) As Boolean
    Public Declare Unicode Function GetWindowText Lib "user32.dll" (ByVal handle As IntPtr, ByVal text As System.Text.StringBuilder, ByVal count As Integer) As Boolean

    '*****************************************
    ' DICHIARAZIONI PER OGGETTO MenuCom (x COM)
    Private hMenuCom As IntPtr = 0 'hWnd del menuCom 
    ''' <summary>
    ''' Assigned from outside this class; ShowChildDitt and the two-argument CloseChild read
    ''' bDaVb6SoloVb6, RunChildDaVB6, oApp and fine from it by late binding.
    ''' </summary>
    Public oMenu As Object = Nothing 'oggetto di menuCom
    '*****************************************

    Private bInRunChildCom As Boolean = False
    ''' <summary>
    ''' True only when InitMenuNet adopted a caller-supplied menu; IsVb6Modal then answers False
    ''' without asking the menu.
    ''' </summary>
    Public bBusnetVb6 As Boolean = False

    ''' <summary>
    ''' Does any COM setup only when the database type is "SQLServer", the user is not NetOnly and
    ''' the host is not a web app; otherwise only oApp and the child table are set, and oMenuVb6
    ''' stays Nothing. A non-Nothing oMenu6 takes the short path and returns early, leaving hMenuCom
    ''' at 0.
    ''' </summary>
    Public Sub InitMenuNet(ByVal sParam As String, ByRef APP As CLE__APP, ByRef oMenu6 As Object)
        Try
            Dim numPid As Integer = 0

            ' Pipe-delimited snapshot of bsmenun process ids taken before creation, e.g.
            ' "|1204|3310|"; the pipes on both sides let the later IndexOf match whole ids, so id
            ' 120 is not found inside "|1204|".
            Dim strSospetti As String = "|"
            ' Reset on every call so a previous adoption does not leak into a later bsmenun path.
            bBusnetVb6 = False
            Me.oApp = APP
            ' Init must come before anything that can show an error, since it binds the table's
            ' oApp and clears every slot's server and class to "".
            clnChildOp.Init(oApp)

            If CType(oApp.DbAp, CLA__DBAS).Tipo = "SQLServer" Then
                If Not oApp.User.NetOnly And Not CLN__STD.IsWebApp Then

                    If Not oMenu6 Is Nothing Then
                        Me.oMenuVb6 = oMenu6
                        ' The "*NET*" prefix is added to the caller's parameter; if Initialize or
                        ' SetMenuNet fails, the current process is killed at once, with no message
                        ' and no Finally or cleanup running.
                        If Not Me.oMenuVb6.Initialize("*NET*" & sParam) Then
                            Diagnostics.Process.GetCurrentProcess().Kill()
                        End If
                        Me.oMenuVb6.START()
                        ' SetMenuNet hands this instance to the menu so it can call back into this
                        ' class.
                        If Not Me.oMenuVb6.SetMenuNet(Me) Then
                            Diagnostics.Process.GetCurrentProcess().Kill()
                        End If
                        bBusnetVb6 = True
                        Exit Sub
                    End If

                    Try
                        Dim pr As Diagnostics.Process
                        ' Snapshot taken before CreateObject so that the process started by the
                        ' creation can be picked out afterwards.
                        For Each pr In Diagnostics.Process.GetProcessesByName("bsmenun")
                            strSospetti &= pr.Id.ToString & "|"
                        Next
                        oMenuNet = CreateObject("bsmenun.clsmenun")

                        ' The first bsmenun id missing from the snapshot is taken as the new
                        ' server; if no new process appears, nMenuNetPID stays 0.
                        For Each pr In Diagnostics.Process.GetProcessesByName("bsmenun")
                            If strSospetti.IndexOf("|" & pr.Id.ToString & "|") = -1 Then
                                nMenuNetPID = pr.Id
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        ' On creation failure the user gets a registration hint and the method
                        ' returns with oMenuVb6 still Nothing, so later forwarding calls throw and
                        ' are reported by their own handlers.
                        oApp.MsgBoxErr(oApp.Tr(Me, 128362989338084000, "Attenzione: Errore in fase di creazione bsmenun.exe " & vbCrLf & "Se è la prima volta che viene dato questo messaggio provare ad eseguire il comando da 'Esegui di windows': |" & vbCrLf & _
                        oApp.CmbDir & "\bsmenun.exe /regserver'" & vbCrLf & _
                        "|dopo aver assegnato all'utente i privilegi di amministratore." & vbCrLf & _
                        "Errore: |(" & ex.Message & ")|." & vbCrLf & _
                        "Non potranno essere avviati i programmi in VB6."))
                        Exit Sub
                    End Try


                    ' Failed initialisation closes the created menu and then kills every process
                    ' named bsmenun, including ones this instance did not start.
                    If Not oMenuNet.InitMenuVB6("*NET*" & sParam) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 127791222137812500, "Attenzione: chiudere tutte le istanze di bus.net in esecuzione, " & _
                                           "quindi premere OK. Successivamente riavviare Bus.Net"))

                        CloseMenuCom()
                        CancellaVecchioMenuCom()
                    Else
                        ' From here on all forwarding uses the menu object obtained from the
                        ' server, not the server object itself.
                        Me.oMenuVb6 = oMenuNet.GetMenu
                        If Not oMenuVb6.SetMenuNet(Me) Then
                            CloseMenuCom()
                        End If
                        ' Without a known id the first bsmenun process by name is used; an empty
                        ' result throws IndexOutOfRangeException, which the outer Catch reports
                        ' before calling CloseMenuCom.
                        If nMenuNetPID = 0 Then
                            hMenuCom = Diagnostics.Process.GetProcessesByName("bsmenun")(0).MainWindowHandle
                        Else
                            hMenuCom = Diagnostics.Process.GetProcessById(nMenuNetPID, ".").MainWindowHandle
                        End If
                        ' The process main window is raised first; hMenuCom is then replaced by
                        ' the handle the menu reports through NetGetMenuHwnd and raised again.
                        ' That second handle is the one every later SetForegroundWindow uses.
                        SetForegroundWindow(hMenuCom)
                        numPid = oMenuVb6.NetGetMenuHwnd
                        hMenuCom = numPid
                        SetForegroundWindow(hMenuCom)

                    End If
                End If
            End If
        Catch ex As Exception
            ' Any other failure, including late-bound calls on the server, shows the full
            ' exception text and then tries to close the menu.
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222137968750, "Errore in fase di INIT menu: |" & ex.ToString & "|"))
            CloseMenuCom()
        End Try
    End Sub


    ''' <summary>
    ''' Kills every running process named bsmenun, not only the one tracked in nMenuNetPID.
    ''' </summary>
    Public Sub CancellaVecchioMenuCom()
        Dim i As Integer = 0
        Dim prArr As Process() = Diagnostics.Process.GetProcessesByName("bsmenun")
        For i = 0 To prArr.Length - 1
            prArr(i).Kill()
        Next
    End Sub

    ''' <summary>
    ''' Asks the server to close its menu, then kills the tracked process when its id is known; all
    ''' exceptions are swallowed, so a process that is already gone is silently ignored.
    ''' </summary>
    Public Sub CloseMenuCom()
        Try
            If Not oMenuNet Is Nothing Then
                oMenuNet.CloseMenu()
                If nMenuNetPID <> 0 Then
                    Diagnostics.Process.GetProcessById(nMenuNetPID, ".").Kill()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' False when the menu was adopted or does not exist; otherwise the menu's NetTestChildModal
    ''' answer. Any exception counts as True, so callers treat an unreachable menu as modal and
    ''' refuse to open new windows.
    ''' </summary>
    Public Function IsVb6Modal() As Boolean
        Try
            If bBusnetVb6 Then
                Return False
            End If
            If oMenuVb6 Is Nothing Then
                'Se non esiste il menu vb6 non ci possono essere form modali
                Return False
            End If
            Return oMenuVb6.NetTestChildModal()
        Catch ex As Exception
            'ci sono le condizioni perchè non è possibile aprire
            ' la form modale
            Return True
        End Try
    End Function

    Public Function IsVb6Created() As Boolean
        If oMenuVb6 Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Handles only servers whose name starts with "BS", compared case-insensitively; any other
    ''' server returns False with no action. It checks the database type, NetOnly and the modal
    ''' state, then reserves a table slot and launches through the menu. It returns True only when a
    ''' new launch succeeds.
    ''' </summary>
    Public Function RunChildCom(ByVal strServer As String, ByVal strClasse As String, _
     Optional ByRef ComParam As String = "", Optional ByVal bModal As Boolean = True) As Boolean

        Dim nInstance As Integer = 0
        Dim bOpenCorrect As Boolean = False
        Try
            ' Sets the default result so that every early exit and the Catch path return False.
            RunChildCom = False
            If UCase(Left(strServer, 2)) = "BS" Then
                Dim lOci As Integer
                If Not CType(oApp.DbAp, CLA__DBAS).Tipo = "SQLServer" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 127791222138125000, "Attenzione: con database diverso da SQL Server non è possibile lanciare programmi realizzati con tecnologia COM"))
                    Return False
                End If

                If oApp.User.NetOnly Then
                    RunChildCom = False
                    oApp.MsgBoxErr(oApp.Tr(Me, 129025182441093516, "Attenzione: l'apertura di un programma di tipo CLASSIC START non è consentita in quanto l'operatore può utilizzare solo programmi in tecnologia NET."))
                    Exit Function
                End If

                Try
                    ' IsVb6Modal already catches its own errors; the inner Try covers anything it
                    ' lets through and shows the same refusal message.
                    If IsVb6Modal() Then
                        RunChildCom = False
                        oApp.MsgBoxErr(oApp.Tr(Me, 128969538586485014, "Attenzione: l'apertura di una nuova finestra in questo contesto non è consentita." & vbCrLf & _
                               "La funzionalità richiesta è disponibile solo avviando il programma su cui si è posizionati direttamente da menu."))
                        Exit Function
                    End If
                Catch ex As Exception
                    RunChildCom = False
                    oApp.MsgBoxErr(oApp.Tr(Me, 127795420409218750, "Attenzione: l'apertura di una nuova finestra in questo contesto non è consentita." & vbCrLf & _
                            "La funzionalità richiesta è disponibile solo avviando il programma su cui si è posizionati direttamente da menu."))
                    Exit Function
                End Try


                ' lOci receives the instance number chosen by AddChild through ByRef (1 for a
                ' first launch) and is used to free that slot if the launch fails.
                lOci = 0
                ' bAddRecent is passed as Not bModal, which matches what the AddChild wrapper
                ' would force for modal calls. Result 0 means a new slot was reserved, 1 means the
                ' program is already open and the user chose to see it, and -1 means the table is
                ' full or the user declined.
                nInstance = clnChildOp.AddChild(strServer, strClasse, False, lOci, bModal, Not bModal)
                If nInstance = 0 Then
                    ' The menu window is raised only when its handle is known, with three
                    ' SetForegroundWindow calls in a row.
                    If hMenuCom <> 0 Then
                        SetForegroundWindow(hMenuCom)
                        SetForegroundWindow(hMenuCom)
                        SetForegroundWindow(hMenuCom)
                    End If
                    If Not bModal Then
                        ' For non-modal launches the flag tells a ShowChildDitt call made while
                        ' NetEseguiChildNew is running to go straight to ShowChildDittNew; the
                        ' Finally clears it on every exit.
                        bInRunChildCom = True
                    End If
                    ' Hyphens become underscores, the same form AddChild stores in the table.
                    bOpenCorrect = oMenuVb6.NetEseguiChildNew(strServer.Replace("-", "_"), strClasse.Replace("-", "_"), _
                                                              ComParam, bModal)
                    bInRunChildCom = False
                    If bOpenCorrect Then
                        ' The string "*" marks the slot as a COM child; GetObjChild turns such
                        ' slots into "*n" strings that PassaAChild recognises. The instance here
                        ' is fixed at 1.
                        clnChildOp.SetObjChild(strServer, strClasse, "*", 1)
                        RunChildCom = True
                    Else
                        ' A failed launch frees the slot reserved a few lines earlier, so the open
                        ' count goes back down.
                        clnChildOp.CloseChild(strServer, strClasse, lOci)
                        RunChildCom = False
                    End If
                ElseIf nInstance = 1 Then
                    'Il programma f in esecuzione
                    PassaAChild(strServer, strClasse, 1)
                Else
                    'solo oggettoV6: M o F in elaborazione
                End If
            Else
            End If
            Exit Function
        Catch ex As Exception
            ' An unexpected error is shown and the function returns False, its default.
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222138281250, "Errore in fase di avvio di un programma:" & vbCrLf & "|" & ex.ToString & "|"))
        Finally
            bInRunChildCom = False
        End Try
    End Function

    ''' <summary>
    ''' Returns the menu's NetCambioAzienda result; it returns "" for a non-SQLServer database or
    ''' when the call throws.
    ''' </summary>
    Public Function CambioAzienda() As String
        Try
            If Not CType(oApp.DbAp, CLA__DBAS).Tipo = "SQLServer" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222138437500, "Attenzione: con database diverso da SQL Server non è possibile lanciare programmi realizzati con tecnologia COM"))
                Return ""
            End If
            If Me.hMenuCom <> 0 Then
                SetForegroundWindow(hMenuCom)
            End If
            Return oMenuVb6.NetCambioAzienda
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222138593750, "Errore in fase di CambioAzienda:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Same pattern as CambioAzienda, forwarding to NetCambioDitta.
    ''' </summary>
    Public Function CambioDitta() As String
        Try
            If Not CType(oApp.DbAp, CLA__DBAS).Tipo = "SQLServer" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222138750000, "Attenzione: con database diverso da SQL Server non è possibile lanciare programmi realizzati con tecnologia COM"))
                Return ""
            End If
            If Me.hMenuCom <> 0 Then
                SetForegroundWindow(hMenuCom)
            End If
            Return oMenuVb6.NetCambioDitta
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222138906250, "Errore in fase di CambioDitta:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The report members from here to ReportImposta only forward to the menu. They make no
    ''' database or Nothing checks and have no error handling, so any failure, including oMenuVb6
    ''' being Nothing, propagates to the caller.
    ''' </summary>
    Public Function ReportPEInitExDitt( _
                                        ByVal strCodditt As String, _
                                        ByVal hOwner As Integer, _
                                        ByVal strKey1 As String, _
                                        ByVal strKey2 As String, _
                                        ByVal strTipoDoc As String, _
                                        ByVal nRptType As Integer, _
                                        ByVal nDestin As Integer, _
                                        ByVal strNomeRpt As String, _
                                        ByVal bOpenSubReport As Boolean, _
                                        ByVal strCaptionWin As String, _
                                        ByVal fLocale As Integer, _
                                        Optional ByVal vCambioTb As Integer = -1) As Object
        ' All arguments, including the optional vCambioTb (-1 when omitted), are passed unchanged
        ' to NetReportPEInitExDitt.
        Return oMenuVb6.NetReportPEInitExDitt(strCodditt, hOwner, strKey1, strKey2, _
                                              strTipoDoc, nRptType, nDestin, strNomeRpt, _
                                              bOpenSubReport, strCaptionWin, fLocale, vCambioTb)
    End Function

    Public Function PESetSelectionFormula(ByVal printJob As Integer, ByVal formulaString As String) As Integer
        Return oMenuVb6.NetPESetSelectionFormula(printJob, formulaString)
    End Function

    Public Function PESetGroupSelectionFormula(ByVal printJob As Integer, ByVal formulaString As String) As Integer
        Return oMenuVb6.NetPESetGroupSelectionFormula(printJob, formulaString)
    End Function

    Public Function PESetFormula(ByVal printJob As Integer, ByVal formulaName As String, ByVal formulaString As String) As Integer
        Return oMenuVb6.NetPESetFormula(printJob, formulaName, formulaString)
    End Function

    Public Function PESetNthSortField(ByVal printJob As Integer, ByVal SortNumber As Integer, ByVal SortFieldName As String, ByVal Direction As Integer) As Integer
        Return oMenuVb6.NetPESetNthSortField(printJob, SortNumber, SortFieldName, Direction)
    End Function

    Public Function ReportPEVai(ByVal nPjob As Integer) As Integer
        Return oMenuVb6.NetReportPEVai(nPjob)
    End Function

    ''' <summary>
    ''' Write-only; the value is not kept here, only set on the menu object.
    ''' </summary>
    Public WriteOnly Property ReportUseLastPrinter() As Boolean
        Set(ByVal lValue As Boolean)
            oMenuVb6.NetReportUseLastPrinter = lValue
        End Set
    End Property

    Public WriteOnly Property ReportSetprinter() As Boolean
        Set(ByVal lValue As Boolean)
            oMenuVb6.NetReportSetprinter = lValue
        End Set
    End Property

    ''' <summary>
    ''' Each read makes a new call to the menu; nothing is cached.
    ''' </summary>
    Public ReadOnly Property ReportPEGetNPages() As Integer
        Get
            Return oMenuVb6.NetReportPEGetNPages()
        End Get
    End Property

    Public Function ReportPDF(ByVal nPjob As Integer, ByVal strReportName As String) As Integer
        Return oMenuVb6.NetReportPDF(nPjob, strReportName)
    End Function

    Public Sub ReportImposta()
        oMenuVb6.NetReportImposta()
    End Sub

    ''' <summary>
    ''' Same guard and window raise as CambioAzienda, then asks the menu to show its properties
    ''' window.
    ''' </summary>
    Public Sub Visualizzaproprietà()
        Try
            If Not CType(oApp.DbAp, CLA__DBAS).Tipo = "SQLServer" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222139062500, "Attenzione: con database diverso da SQL Server non è possibile lanciare programmi realizzati con tecnologia COM"))
                Exit Sub
            End If

            If Me.hMenuCom <> 0 Then
                SetForegroundWindow(hMenuCom)
            End If
            oMenuVb6.NetEseguiProp()
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222139218750, "Errore in fase di visualizzazione proprietà di Bus.Net:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try
    End Sub

    ''' <summary>
    ''' Number of occupied slots, kept by AddChild, CloseChild and HideChild.
    ''' </summary>
    Public ReadOnly Property GetNChildOpen() As Integer
        Get
            Return clnChildOp.nChildOpen
        End Get
    End Property

    ''' <summary>
    ''' Fixed capacity of the child table, read from the nested class constant.
    ''' </summary>
    Public ReadOnly Property GetMaxChild() As Integer
        Get
            Return ClnChildOpen.MAXCHILD
        End Get
    End Property

    ''' <summary>
    ''' Reads the text of an optional edit control and runs the menu's table zoom on it. The chosen
    ''' code is written back unless the menu returns "*-*", and after a real choice focus moves on
    ''' with a Tab keystroke. Any error, including strT shorter than three characters, shows a
    ''' message and returns "".
    ''' </summary>
    Public Function DoHltb(ByVal edCtl As Object, _
                           ByVal strT As String, _
                           ByVal nOrdin As Integer, _
                           Optional ByVal fLocal As Integer = 0, _
                           Optional ByVal strCoddittCodpcon As String = "") As String
        Dim strCodtab As String
        Dim ilTesto As Boolean

        Try
            strCodtab = ""
            Dim strTestoRes As String = ""
            ilTesto = False
            If Not edCtl Is Nothing Then
                ilTesto = True
                strTestoRes = edCtl.Text
            End If

            ' Only text whose leading numeric value is above zero is rewritten from local to
            ' invariant form. For "1.234,5", Val reads 1.234, so the dots are removed and the
            ' comma becomes a dot, giving "1234.5". Text like "0" or "abc" is left as typed.
            If Val(strTestoRes) > 0 Then
                strTestoRes = strTestoRes.Replace(".", "")
                strTestoRes = strTestoRes.Replace(",", ".")
            End If


            ' A leading "TAB" in any case is stripped, so "TABXX" becomes "XX"; Substring(0, 3)
            ' throws for a shorter strT, which lands in the Catch.
            If strT.Substring(0, 3).ToUpper = "TAB" Then
                strT = strT.Substring(3)
            End If
            strCodtab = oMenuVb6.EseguiZoomHltb(strTestoRes, strT, nOrdin, fLocal, strCoddittCodpcon)
            If ilTesto Then
                ' "*-*" means nothing was chosen: the control keeps its text and still gets focus,
                ' but no Tab is sent.
                If strCodtab <> "*-*" Then
                    edCtl.Text = strCodtab
                End If
                ' Focus is given only to a visible control; Focus and Visible are late-bound, so
                ' edCtl must expose them.
                If edCtl.Visible = True Then
                    edCtl.focus()
                    If strCodtab <> "*-*" Then
                        NTSSendKeys.SendWait(0, "{Tab}")
                    End If
                End If
            End If
            Return strCodtab
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222139375000, "Errore in fase di DoHltb:" & vbCrLf & "|" & ex.ToString & "|"))
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Same flow as DoHltb for the article zoom. The only input change is that empty text is sent
    ''' as "*-*", so the sentinel is used both going into and coming back from EseguiZoomHlar.
    ''' </summary>
    Public Function DoHlar(ByVal edCtl As Object, _
                           ByVal nMagaz As Integer, _
                           ByVal nListino As Integer, _
                           Optional ByVal lConto As Integer = 0, _
                           Optional ByVal strTipoArticolo As String = "", _
                           Optional ByVal strArticoloInput As String = "") As String
        Dim strCodart As String
        Dim ilTesto As Boolean
        Try
            strCodart = ""
            ilTesto = False
            Dim strArtInput As String = ""
            If Not edCtl Is Nothing Then
                ilTesto = True
                strArtInput = edCtl.Text
            End If

            If strArtInput = "" Then
                strArtInput = "*-*"
            End If
            strCodart = oMenuVb6.EseguiZoomHlar(strArtInput, nMagaz, nListino, lConto, strTipoArticolo, strArticoloInput)
            If ilTesto Then
                If strCodart <> "*-*" Then
                    edCtl.Text = strCodart
                End If
                If edCtl.Visible = True Then
                    edCtl.focus()
                    If strCodart <> "*-*" Then
                        NTSSendKeys.SendWait(0, "{Tab}")
                    End If
                End If
            End If
            Return strCodart
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 128969540926009916, "Errore in fase di DoHlar:" & vbCrLf & "|" & ex.ToString & "|"))
            Return ""
        End Try

    End Function


    ''' <summary>
    ''' Brings an open child to the front. A string result starting with "*" marks a COM child, and
    ''' the number after the star is its position in the COM list. Any other result is treated as a
    ''' form, which is restored or maximised and then focused. Nothing (no such child) does nothing.
    ''' </summary>
    Public Sub PassaAChild(ByVal strServer As String, ByVal strClasse As String, ByVal nInstance As Integer)
        Dim oChild As Object = New Object

        oChild = clnChildOp.GetObjChild(strServer, strClasse, nInstance)
        If Not IsNothing(oChild) Then
            If oChild.ToString.Substring(0, 1) = "*" Then
                Try
                    If hMenuCom <> 0 Then
                        SetForegroundWindow(hMenuCom)
                    End If
                    ' The list position is zero-based and the menu gets it plus one; for example
                    ' "*1", the second COM child opened, is passed as 2.
                    oMenuVb6.NetPassaA2(CInt(oChild.ToString.Substring(1)) + 1, strServer, strClasse) 'Prima o poi darà obsoleta questa
                Catch ex As Exception
                    ' The error is recognised only by its code appearing in the exception text.
                    ' The first code shows the modal-window message; the second says the child is
                    ' not open and frees instance 1 of it from the table. Anything else gets the
                    ' generic message.
                    If ex.ToString.IndexOf("0x800A0192") > -1 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128370122005522000, "Non è possibile passare al programma selezionato in quanto un altro programma ha una finestra modale aperta. Chiudere prima la finestra modale."))
                    ElseIf ex.ToString.IndexOf("0x800A0005") > -1 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128370121647814000, "Il child non è aperto"))
                        CloseChild(strServer, strClasse, 1)
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128298312911068000, "Errore in fase di PassaAChild:" & vbCrLf & "|" & ex.ToString & "|"))
                    End If
                End Try
            Else
                ' On touch screens the form is always maximised, whatever its current state.
                If oApp.bTouchScreen = True Then
                    oChild.WindowState = FormWindowState.Maximized
                Else
                    Dim Passa As Boolean = True
                    ' A minimised form is left alone when one of the top five stack frames is
                    ' FRMMENU_Activated; Exit Sub then also skips Focus, so menu activation does
                    ' not restore minimised children.
                    If oChild.WindowState = FormWindowState.Minimized Then
                        Dim oS As New Diagnostics.StackTrace
                        Dim nMax As Integer = oS.FrameCount
                        If nMax > 5 Then nMax = 5
                        Dim i As Integer
                        For i = 0 To nMax - 1
                            If oS.GetFrame(i).GetMethod.ToString.Contains("FRMMENU_Activated(") Then
                                Passa = False
                                Exit Sub
                            End If
                        Next
                    End If
                    If Passa Then
                        oChild.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Restored or maximised forms get focus.
                oChild.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' True for any non-Nothing entry, including "*n" strings for COM children. A slot reserved by
    ''' AddChild but not yet given an object by SetObjChild reports False.
    ''' </summary>
    Public Function ChildIsOpen(ByVal strServer As String, ByVal strClasse As String, ByVal nInstance As Integer) As Boolean
        Dim oChild As Object = Nothing
        oChild = clnChildOp.GetObjChild(strServer, strClasse, nInstance)
        If Not oChild Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The list is replaced with a new one and filled with "SERVER.CLASS.INSTANCE" strings in slot
    ''' order.
    ''' </summary>
    Public Function GetChildsOpen(ByRef arChild As ArrayList) As Boolean
        Return clnChildOp.GetChildsOpen(arChild)
    End Function

    ''' <summary>
    ''' Takes the first entry of GetChildsOpen, which is the lowest-numbered occupied slot, splits
    ''' it on "." and looks that child up; for "BSX.FRM.2" it returns instance 2 of BSX/FRM. It
    ''' returns Nothing when the table is empty.
    ''' </summary>
    Public Function GetLastChildOpen() As Object
        Dim arChild As ArrayList = Nothing
        clnChildOp.GetChildsOpen(arChild)
        If arChild.Count = 0 Then
            Return Nothing
        Else
            Dim arStr() As String = CLN__STD.NTSCStr(arChild(0)).Split(".")
            Return clnChildOp.GetObjChild(arStr(0), arStr(1), CInt(arStr(2)))
        End If
    End Function

    Public Function AddChild(ByVal Server As String, _
                              ByVal Classe As String, _
                              ByVal IsChildNet As Boolean, _
                              ByRef nInstance As Integer, _
                              ByVal bModal As Boolean, _
                              ByVal bAddRecent As Boolean) As Integer
        ' Modal opens never offer the "open a new instance" prompt in ClnChildOpen.AddChild,
        ' because the prompt needs bAddRecent.
        If bModal Then
            bAddRecent = False
        End If
        Return clnChildOp.AddChild(Server, Classe, IsChildNet, nInstance, bModal, bAddRecent)
    End Function

    Public Sub SetObjChild(ByVal Server As String, _
                              ByVal Classe As String, _
                              ByRef oChild As Object, _
                              ByVal nInstalce As Integer)
        clnChildOp.SetObjChild(Server, Classe, oChild, nInstalce)
    End Sub

    ''' <summary>
    ''' Opens a program for a company through one of four routes. If a RunChildCom launch is in
    ''' progress, the call goes straight to the menu. If oMenu exists and bDaVb6SoloVb6 is set, it
    ''' also goes straight to the menu. Otherwise oMenu.RunChildDaVB6 is tried, with the menu as
    ''' fallback. With no oMenu, the call goes straight to the menu. An exception shows a message
    ''' and returns False.
    ''' </summary>
    Public Function ShowChildDitt(ByVal strCodditt As String, _
                                     ByVal objMe As Object, _
                                     ByVal strServer As String, _
                                     ByVal strClasse As String, _
                                     ByVal strNomeProgr As String, _
                                     ByVal nModal As Integer, _
                                     Optional ByRef strParam As String = "", _
                                     Optional ByRef vReturn As Object = Nothing) As Boolean
        Dim ilRitVb6 As Boolean = False
        Dim vilTb As Boolean = False
        Try
            ' vilTb is True when vReturn is Nothing or a String. Only then is vReturn passed as a
            ' variable so the menu can write a result back; otherwise the parentheses pass a copy
            ' and the caller's object is not replaced.
            If Not vReturn Is Nothing Then
                If vReturn.GetType.ToString = "System.String" Then vilTb = True
            Else
                vilTb = True
            End If
            If bInRunChildCom Then
                bInRunChildCom = False
                If vilTb Then
                    ' nModal and strParam are always parenthesised, so changes the menu makes to
                    ' strParam do not reach the caller even though the parameter is ByRef.
                    ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), vReturn)
                Else
                    ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), (vReturn))
                End If
                Return ilRitVb6
            End If

            If Not oMenu Is Nothing Then
                ' On this route the menu's result is discarded and True is returned.
                If oMenu.bDaVb6SoloVb6 Then
                    If vilTb Then
                        ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), vReturn)
                    Else
                        ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), (vReturn))
                    End If
                    Return True
                End If
                ' When oMenu cannot run the program itself, the menu's ShowChildDittNew result is
                ' returned; when it can, a modal request (nModal other than 0) raises the menu
                ' window before returning True.
                If Not oMenu.RunChildDaVB6(strServer, strClasse, strNomeProgr, strCodditt, strParam, nModal) Then
                    If vilTb Then
                        ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), vReturn)
                    Else
                        ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), (vReturn))
                    End If
                    Return ilRitVb6
                Else
                    If nModal <> 0 Then
                        If hMenuCom <> 0 Then
                            SetForegroundWindow(hMenuCom)
                        End If
                    End If
                    Return True
                End If

            End If
            If vilTb Then
                ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), vReturn)
            Else
                ilRitVb6 = oMenuVb6.ShowChildDittNew(strCodditt, strServer, strClasse, strNomeProgr, (nModal), (strParam), (vReturn))
            End If
            Return ilRitVb6

        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222139531250, "Errore in fase di ShowChildDitt:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try

    End Function

    ''' <summary>
    ''' Frees instance 1 of the child. When oMenu's application has AvvioRestrict set and this
    ''' server matches AvvioProgramma, ignoring case and hyphen-versus-underscore, it calls
    ''' oMenu.fine(True). This overload needs oMenu to be set, since it is read after the table
    ''' update.
    ''' </summary>
    Public Function CloseChild(ByVal strServer As String, _
                                  ByVal strClasse As String) As Boolean
        clnChildOp.CloseChild(strServer, strClasse, 1)
        If oMenu.oApp.AvvioRestrict Then
            If strServer.ToUpper.Replace("-", "_") = oMenu.oapp.AvvioProgramma.ToString.ToUpper.Replace("-", "_") Then
                oMenu.fine(True)
            End If
        End If
    End Function

    ''' <summary>
    ''' Touches only the table; the menu is not notified.
    ''' </summary>
    Public Function CloseChild(ByVal strServer As String, _
                               ByVal strClasse As String, _
                               ByVal nIstance As Integer) As Boolean
        clnChildOp.CloseChild(strServer, strClasse, nIstance)
    End Function

    ''' <summary>
    ''' Frees the table slot like CloseChild but keeps the object reference in the emptied slot;
    ''' GetObjChild cannot reach it again because the slot's server is "".
    ''' </summary>
    Public Function HideChild(ByVal strServer As String, _
                                  ByVal strClasse As String, _
                                  ByVal nIstance As Integer) As Boolean
        clnChildOp.HideChild(strServer, strClasse, nIstance)
    End Function

    ''' <summary>
    ''' For a NetOnly user it shows a message and returns True without calling the menu. Otherwise
    ''' it raises the menu window and returns NetRunIeImex's result; an exception shows a message
    ''' and returns False.
    ''' </summary>
    Public Function RunIeImex(ByVal strDitta As String, _
                       ByVal lProfilo As Integer, _
                       ByVal strTabellaIN As String, _
                       ByVal strTabellaOU As String, _
                       ByVal strPath As String, _
                       ByVal strWHERE As String, _
                       Optional ByVal lTimeOut As Integer = -2) As Boolean
        Try
            If Not oApp.User.NetOnly Then

                If hMenuCom <> 0 Then
                    SetForegroundWindow(hMenuCom)
                End If

                Return oMenuVb6.NetRunIeImex(strDitta, lProfilo, strTabellaIN, strTabellaOU, strPath, strWHERE, lTimeOut)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128969539286481872, "Non è possibile chiamare l'Import/Export con utente 'xxx' e pwd 'xxx'"))
                Return True
            End If
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 128969539322443292, "Errore in fase di avvio RunIeImex:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try
    End Function

    ''' <summary>
    ''' Same gating as RunIeImex. All arrays are passed by reference through to NetRunAlertProcedEx,
    ''' so the menu can replace any of them for the caller.
    ''' </summary>
    Public Function RunAlertProced(ByRef strDitta() As String, _
                                ByVal lProcedura As Integer, _
                                ByRef strMsg() As String, _
                                ByRef strCodLead() As String, _
                                ByRef strParam1() As String, _
                                ByRef strParam2() As String, _
                                ByRef strParam3() As String, _
                                ByRef strParam4() As String, _
                                ByRef strParam5() As String, _
                                ByRef strParam6() As String, _
                                ByRef strParam7() As String, _
                                ByRef strParam8() As String, _
                                ByRef strParam9() As String, _
                                ByRef strParam10() As String, _
                                ByRef strParam11() As String, _
                                ByRef strParam12() As String, _
                                ByRef strParam13() As String, _
                                ByRef strParam14() As String, _
                                ByRef strParam15() As String, _
                                ByRef strParam16() As String, _
                                ByRef strParam17() As String, _
                                ByRef strParam18() As String, _
                                ByRef strParam19() As String, _
                                ByRef strParam20() As String, _
                                ByRef strConto() As String, _
                                ByVal strCodditt As String) As Boolean
        Try
            If Not oApp.User.NetOnly Then

                If hMenuCom <> 0 Then
                    SetForegroundWindow(hMenuCom)
                End If

                Return oMenuVb6.NetRunAlertProcedEx(strDitta, lProcedura, strMsg, strCodLead, _
                                                    strParam1, strParam2, strParam3, strParam4, strParam5, _
                                                    strParam6, strParam7, strParam8, strParam9, strParam10, _
                                                    strParam11, strParam12, strParam13, strParam14, strParam15, _
                                                    strParam16, strParam17, strParam18, strParam19, strParam20, _
                                                    strConto, strCodditt)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128738323203401000, "Non è possibile chiamare l'Import/Export con utente 'xxx' e pwd 'xxx'"))
                Return True
            End If
        Catch ex As Exception
            oApp.MsgBoxErr(oApp.Tr(Me, 128738323226177000, "Errore in fase di avvio RunAlertProced:" & vbCrLf & "|" & ex.ToString & "|"))
        End Try
    End Function


    ''' <summary>
    ''' nItem is a raw slot index. Slots 1 to MAXCHILD are the ones AddChild fills, and an index
    ''' above MAXCHILD throws.
    ''' </summary>
    Public Function GetChild(ByVal nItem As Integer, _
                         ByRef strServerOut As String, _
                         ByRef strClasseOut As String, _
                         ByRef nIstanceOut As Integer, _
                         ByRef oChildOut As Object) As Boolean
        Return clnChildOp.GetChild(nItem, strServerOut, strClasseOut, nIstanceOut, oChildOut)
    End Function

    ''' <summary>
    ''' Tells the menu to close the COM child but leaves the table untouched; when the menu does not
    ''' exist it does nothing.
    ''' </summary>
    Public Sub CloseChildCom(ByVal strServer As String, ByVal strClasse As String)
        If Not oMenuVb6 Is Nothing Then
            oMenuVb6.NetCloseChild(strServer, strClasse)
        End If
    End Sub

    ''' <summary>
    ''' Fixed table of open children held in parallel arrays indexed 1 to MAXCHILD; slot 0 is never
    ''' filled. A slot is free when its server and class are both "". Stored names are upper case
    ''' with underscores for hyphens. arChildComOpen keeps "SERVER.CLASS" for BS servers in opening
    ''' order, and that order gives the numbers behind "*n".
    ''' </summary>
    Public Class ClnChildOpen
        ''' <summary>
        ''' Capacity checked by AddChild against nChildOp.
        ''' </summary>
        Public Const MAXCHILD As Integer = 100
        ''' <summary>
        ''' VB array bounds are upper bounds, so each array has MAXCHILD + 1 elements.
        ''' </summary>
        Private strServer(MAXCHILD) As String
        Private strClasse(MAXCHILD) As String
        Private bIsNet(MAXCHILD) As Boolean
        Private objChild(MAXCHILD) As Object
        Private nObjInstance(MAXCHILD) As Integer
        ''' <summary>
        ''' Duplicates are allowed; Remove takes out the first equal entry, which shifts the "*n"
        ''' positions of later COM children.
        ''' </summary>
        Private arChildComOpen As New ArrayList
        ''' <summary>
        ''' Count of occupied slots; the free-slot search in AddChild relies on it matching the
        ''' number of slots actually in use.
        ''' </summary>
        Private nChildOp As Integer
        Private oApp As CLE__APP

        ''' <summary>
        ''' Server and class must be "" rather than Nothing because AddChild and CloseChild call
        ''' ToUpper on every slot. Init does not clear objChild, nObjInstance or arChildComOpen.
        ''' </summary>
        Public Sub Init(ByRef Applic As CLE__APP)
            Dim nXchild As Integer
            nChildOp = 0
            oApp = Applic
            For nXchild = 1 To MAXCHILD
                strServer(nXchild) = ""
                strClasse(nXchild) = ""
                bIsNet(nXchild) = False
            Next nXchild
        End Sub

        ''' <summary>
        ''' Returns 0 after reserving a slot, with nInstance set to the new instance number. Returns
        ''' 1 when the user chooses to see an existing child; nInstance is then the instance to
        ''' show, or 1 on the COM path. Returns -1 when the table is full or the user declines a COM
        ''' reopen.
        ''' </summary>
        Public Function AddChild(ByVal Server As String, _
                                  ByVal Classe As String, _
                                  ByVal IsChildNet As Boolean, _
                                  ByRef nInstance As Integer, _
                                  ByVal bModal As Boolean, _
                                  ByVal bAddRecent As Boolean) As Integer

            Dim nItem As Integer = 0
            Dim nCope As Integer = 0
            Dim nFirstChildEmpty As Integer = 0
            Dim nFirstInstanceEmpty As Integer = -1
            ' Default instance for a program not yet in the table.
            nInstance = 1

            If nChildOp = MAXCHILD Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791949171250000, "Non è possibile aprire più di |" & MAXCHILD & "| programmi contemporaneamente!"))
                Return -1
            End If

            If nChildOp > 0 Then
                ' Only the first matching slot with a set object decides; a matching slot whose
                ' object is still Nothing is skipped and the scan goes on.
                For nItem = 1 To MAXCHILD             'se già aperto non lo ripeto due volte
                    If strServer(nItem).ToUpper = Server.ToUpper.Replace("-", "_") And _
                                strClasse(nItem).ToUpper = Classe.ToUpper.Replace("-", "_") Then
                        If Not objChild(nItem) Is Nothing Then
                            ' A "*" object means a COM child already running. Either answer sets
                            ' nItem to -1, and Exit For leaves it there, so no new slot is
                            ' reserved.
                            If objChild(nItem).ToString = "*" Then
                                'Run Child già eseguito 
                                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128969542498142672, "Il programma selezionato risulta essere già aperto. Visualizzarlo?")) = DialogResult.Yes Then
                                    AddChild = 1
                                Else
                                    AddChild = -1
                                End If
                                nItem = -1
                            Else
                                ' For a .NET child, every matching slot is scanned. nInstance ends
                                ' as the highest instance number found, nCope counts matches whose
                                ' object is set and TopLevel, and nFirstInstanceEmpty keeps the
                                ' first such instance. For instances 1 and 2 both top-level this
                                ' gives nInstance 3 after the increment, nCope 2 and
                                ' nFirstInstanceEmpty 1.
                                nInstance = 0
                                nCope = 0
                                For nFirstChildEmpty = 1 To MAXCHILD 'cerca instance libero
                                    If strServer(nFirstChildEmpty).ToUpper = Server.ToUpper.Replace("-", "_") And _
                                                        strClasse(nFirstChildEmpty).ToUpper = Classe.ToUpper.Replace("-", "_") Then
                                        If nInstance < nObjInstance(nFirstChildEmpty) Then
                                            nInstance = nObjInstance(nFirstChildEmpty)
                                        End If
                                        ' OrElse stops before reading TopLevel on Nothing;
                                        ' TopLevel is late-bound, so a set object must expose it.
                                        If objChild(nFirstChildEmpty) Is Nothing OrElse objChild(nFirstChildEmpty).TopLevel = False Then
                                            '******************************************************************************************
                                            'Siamo in fase di apertura del top level
                                            'In questa condizione non viene mai conteggiato
                                            '******************************************************************************************
                                        Else
                                            nCope += 1
                                            If nFirstInstanceEmpty = -1 Then
                                                nFirstInstanceEmpty = nObjInstance(nFirstChildEmpty)
                                            End If
                                        End If
                                    End If
                                Next nFirstChildEmpty

                                nInstance += 1
                                ' The prompt appears only for non-modal opens with bAddRecent, at
                                ' least one counted instance and CLN__STD.IsBis False. Yes returns
                                ' 1 with the first counted instance; No, or no prompt, goes on to
                                ' reserve the next instance number.
                                If bAddRecent And Not bModal And nCope > 0 Then
                                    If Not CLN__STD.IsBis Then
                                        'Run Top level di figure già eseguito 
                                        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128969542366859072, "Il programma selezionato risulta essere già aperto. Visualizzarlo (SI) o aprire una nuova istanza (NO)?")) = DialogResult.Yes Then
                                            AddChild = 1
                                            nItem = -1
                                            nInstance = nFirstInstanceEmpty
                                        End If
                                    Else
                                    End If
                                End If
                            End If
                            Exit For
                        End If
                    End If
                Next nItem
            End If

            ' Runs for any nItem other than -1, including MAXCHILD + 1 left by a scan that
            ' completed without Exit For.
            If nItem > -1 Then
                nChildOp += 1
                nItem = 1
                ' The search takes the first free slot and has no upper bound of its own; the
                ' capacity check above keeps it inside the array while nChildOp is accurate.
                Do While Not strServer(nItem) = "" Or Not strClasse(nItem) = ""
                    nItem += 1
                Loop
                strServer(nItem) = Server.ToUpper.Replace("-", "_")
                strClasse(nItem) = Classe.ToUpper.Replace("-", "_")
                nObjInstance(nItem) = nInstance
                bIsNet(nItem) = IsChildNet
                ' The object stays Nothing until SetObjChild fills it, and until then ChildIsOpen
                ' reports False.
                objChild(nItem) = Nothing
                AddChild = 0
                ' Substring(0, 2) throws for a server name shorter than two characters.
                If Server.ToUpper.Substring(0, 2) = "BS" Then
                    arChildComOpen.Add(Server.ToUpper.Replace("-", "_") & "." & Classe.ToUpper.Replace("-", "_"))
                End If
            End If
        End Function

        ''' <summary>
        ''' Fills only the first slot matching server, class and exact instance; with no match
        ''' nothing changes.
        ''' </summary>
        Public Sub SetObjChild(ByVal Server As String, _
                                  ByVal Classe As String, _
                                  ByRef oChild As Object, _
                                  ByVal nInstance As Integer)
            Dim nItem As Integer
            For nItem = 1 To MAXCHILD
                If strServer(nItem) = Server.ToUpper.Replace("-", "_") And strClasse(nItem) = Classe.ToUpper.Replace("-", "_") And nObjInstance(nItem) = nInstance Then
                    objChild(nItem) = oChild
                    Exit For
                End If
            Next nItem
        End Sub

        Public Sub CloseChild(ByVal Server As String, _
                                  ByVal Classe As String, _
                                  ByVal nIstance As Integer)
            Dim nXchild As Integer
            ' A trailing "_T", "_X" or "_F" in any case is dropped before matching, so "ABC_F"
            ' frees the slot stored as "ABC"; a class shorter than two characters throws.
            If Classe.Substring(Classe.Length - 2).ToUpper = "_T" Or _
                Classe.Substring(Classe.Length - 2).ToUpper = "_X" Or _
                Classe.Substring(Classe.Length - 2).ToUpper = "_F" Then
                Classe = Classe.Substring(0, Classe.Length - 2)
            End If
            ' For a BS server the scan continues after a match, so every slot with the same name
            ' and instance is freed, each removing one list entry. Other servers stop at the first
            ' match.
            If nChildOp > 0 Then
                For nXchild = 1 To MAXCHILD
                    If strServer(nXchild).ToUpper = Server.ToUpper.Replace("-", "_") And _
                              strClasse(nXchild).ToUpper = Classe.ToUpper.Replace("-", "_") And _
                              nObjInstance(nXchild) = nIstance Then
                        nChildOp -= 1
                        strServer(nXchild) = ""
                        strClasse(nXchild) = ""
                        nObjInstance(nXchild) = 0
                        bIsNet(nXchild) = False
                        objChild(nXchild) = Nothing
                        If Server.ToUpper.Substring(0, 2) = "BS" Then
                            arChildComOpen.Remove(Server.ToUpper.Replace("-", "_") & "." & Classe.ToUpper.Replace("-", "_"))
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If
        End Sub

        Public Sub HideChild(ByVal Server As String, _
                                  ByVal Classe As String, _
                                  ByVal nIstance As Integer)
            Dim nXchild As Integer
            ' Same suffix rule and matching as CloseChild.
            If Classe.Substring(Classe.Length - 2).ToUpper = "_T" Or _
                Classe.Substring(Classe.Length - 2).ToUpper = "_X" Or _
                Classe.Substring(Classe.Length - 2).ToUpper = "_F" Then
                Classe = Classe.Substring(0, Classe.Length - 2)
            End If
            If nChildOp > 0 Then
                For nXchild = 1 To MAXCHILD
                    If strServer(nXchild).ToUpper = Server.ToUpper.Replace("-", "_") And _
                              strClasse(nXchild).ToUpper = Classe.ToUpper.Replace("-", "_") And _
                              nObjInstance(nXchild) = nIstance Then
                        ' The slot becomes free and the count drops, but objChild is kept.
                        nChildOp -= 1
                        strServer(nXchild) = ""
                        strClasse(nXchild) = ""
                        nObjInstance(nXchild) = 0
                        bIsNet(nXchild) = False

                        If Server.ToUpper.Substring(0, 2) = "BS" Then
                            arChildComOpen.Remove(Server.ToUpper.Replace("-", "_") & "." & Classe.ToUpper.Replace("-", "_"))
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Input names are only upper-cased here, without the hyphen-to-underscore step, before
        ''' comparing with stored values.
        ''' </summary>
        Public Function GetObjChild(ByVal Server As String, _
                                      ByVal Classe As String, _
                                      ByVal nInstance As Integer) As Object
            Dim nCom As Integer
            Dim nItem As Integer
            Dim oChild As Object = Nothing
            For nItem = 1 To MAXCHILD
                If strServer(nItem) = Server.ToUpper And _
                    strClasse(nItem) = Classe.ToUpper And _
                    nObjInstance(nItem) = nInstance Then
                    oChild = objChild(nItem)
                    ' A COM slot returns "*" plus the zero-based position of its name in
                    ' arChildComOpen, e.g. "*0" for the first one opened. If the name is not in
                    ' the list, the scan moves on to later slots.
                    If oChild IsNot Nothing AndAlso oChild.ToString = "*" Then
                        For nCom = 0 To arChildComOpen.Count - 1
                            If arChildComOpen(nCom).ToString = Server.ToUpper.Replace("-", "_") & "." & Classe.ToUpper.Replace("-", "_") Then
                                Return "*" & nCom
                            End If
                        Next
                    Else
                        ' .NET slots return their object, or Nothing when not yet set.
                        Return oChild
                    End If
                End If
            Next nItem
            Return Nothing
        End Function

        Public ReadOnly Property nChildOpen() As Integer
            Get
                Return nChildOp
            End Get
        End Property

        Public Function GetChild(ByVal nItem As Integer, _
                                 ByRef strServerOut As String, _
                                 ByRef strClasseOut As String, _
                                 ByRef nIstanceOut As Integer, _
                                 ByRef oChildOut As Object) As Boolean
            strServerOut = ""
            strClasseOut = ""
            nIstanceOut = 0
            oChildOut = Nothing
            ' A slot counts as empty when its server, converted by CLN__STD.NTSCStr and trimmed,
            ' is ""; all outputs are then reset and False is returned.
            If CLN__STD.NTSCStr(strServer(nItem)).Trim <> "" Then
                strServerOut = strServer(nItem)
                strClasseOut = strClasse(nItem)
                nIstanceOut = nObjInstance(nItem)
                oChildOut = objChild(nItem)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Always returns True, even when no child is open; only the list contents tell whether
        ''' anything was found.
        ''' </summary>
        Public Function GetChildsOpen(ByRef arChild As ArrayList) As Boolean
            arChild = New ArrayList
            Dim nItem As Integer
            For nItem = 1 To MAXCHILD
                ' The Nothing check comes first so Trim is not called on a slot that was never
                ' set.
                If Not strServer(nItem) Is Nothing AndAlso Not strServer(nItem).Trim = "" Then
                    arChild.Add(strServer(nItem) & "." & strClasse(nItem) & "." & nObjInstance(nItem))
                End If
            Next
            Return True
        End Function
    End Class
End Class
