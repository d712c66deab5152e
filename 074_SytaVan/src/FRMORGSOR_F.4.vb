' Declares the event-bound controls of a document-editing form, exposes six module values
' read-only, and prepares the form for use through Init. Init stores the menu, application and
' call parameters, picks the company code, builds the layout and fixes the starting height. It
' then creates the business entity from the BNORGSOR/BEORGSOR libraries and checks whether calls
' to it go through Remoting. Finally it subscribes to the entity's RemoteEvent before initialising
' the entity, so the form is usable only after Init returns True.
Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

    Public WithEvents cmdDatiTesta2 As SytaVan.NTSButton

#Region " Controlli "

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls with Handles clauses, and assigning
    ''' a new instance to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents cmdDatiTesta1 As SytaVan.NTSButton
    Public WithEvents pnDatiTesta1 As SytaVan.NTSPanel
    Public WithEvents pnDatiTesta2 As SytaVan.NTSPanel
    Public WithEvents pnPiedeSx As SytaVan.NTSPanel
    Public WithEvents cmdPiedeTrasporto As SytaVan.NTSButton
    Public WithEvents cmdPiedeTotali As SytaVan.NTSButton
    Public WithEvents pnPiedeTotali As SytaVan.NTSPanel
    Public WithEvents pnPiedeTrasporto As SytaVan.NTSPanel
    Public WithEvents lbEur1 As SytaVan.NTSLabel
    Public WithEvents lbValuta1 As SytaVan.NTSLabel
    Public WithEvents xxo_codalt As SytaVan.NTSGridColumn
    Public WithEvents fmOpzioni As SytaVan.NTSGroupBox
    Public WithEvents fmBanca As SytaVan.NTSGroupBox
    Public WithEvents lbXx_codbanc As SytaVan.NTSLabel
    Public WithEvents edEt_codbanc As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_codbanc As SytaVan.NTSLabel
    Public WithEvents edEt_banc2 As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_banc1 As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_cab As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_abi As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_cab As SytaVan.NTSLabel
    Public WithEvents lbEt_abi As SytaVan.NTSLabel
    Public WithEvents edEt_valuta As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_cambio As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_valuta As SytaVan.NTSLabel
    Public WithEvents lbEt_valuta As SytaVan.NTSLabel
    Public WithEvents lbXx_controp As SytaVan.NTSLabel
    Public WithEvents lbXx_codese As SytaVan.NTSLabel
    Public WithEvents lbEt_controp As SytaVan.NTSLabel
    Public WithEvents lbEt_codese As SytaVan.NTSLabel
    Public WithEvents edEt_controp As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_codese As SytaVan.NTSTextBoxNum
    Public WithEvents lbXx_vettor As SytaVan.NTSLabel
    Public WithEvents lbEt_vettor As SytaVan.NTSLabel
    Public WithEvents edEt_vettor As SytaVan.NTSTextBoxNum
    Public WithEvents tlbApriDocPrec As SytaVan.NTSBarButtonItem
    Public WithEvents tlbApriDocSucc As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancRigheSel As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRicalcPrzScnPro As SytaVan.NTSBarButtonItem
    Public WithEvents fmPa As SytaVan.NTSGroupBox
    Public WithEvents edEt_riferimpa As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_riferimpa As SytaVan.NTSLabel
    Public WithEvents edEt_cig As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_cup As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_cig As SytaVan.NTSLabel
    Public WithEvents lbEt_cup As SytaVan.NTSLabel
    Public WithEvents ec_flprzmod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc1mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc2mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc3mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc4mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc5mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flsc6mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flprov1mod As SytaVan.NTSGridColumn
    Public WithEvents ec_flprov2mod As SytaVan.NTSGridColumn
    Public WithEvents xxo_valoreiva As SytaVan.NTSGridColumn
    Public WithEvents xxo_percricarico As SytaVan.NTSGridColumn
    Public WithEvents xxo_percmargine As SytaVan.NTSGridColumn
    Public WithEvents xxo_marginevalore As SytaVan.NTSGridColumn

#End Region

#Region " Classi di modulo "

    ''' <summary>
    ''' Each of these properties passes its _P value through unchanged, and Overloads hides any
    ''' same-named base member with the same signature.
    ''' </summary>
    Overloads ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Overloads ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Overloads ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Overloads ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Overloads ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Overloads ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

#Region " Metodi standard "

    ''' <summary>
    ''' Returns True only when the entity is created and its own Init succeeds. Entity creation
    ''' failure and entity Init failure return False, and so does an exception, because the Catch
    ''' path ends without a Return and the Boolean default is False.
    ''' </summary>
    Overloads Function Init(ByRef Menu As CLE__MENU, _
                            ByRef Param As CLE__CLDP, _
                   Optional ByVal Ditta As String = "", _
                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' *** Inizializzazioni di modulo
        Try

            oMenu = Menu
            ' oApp must be set here because the company fallback and both error paths below read
            ' it.
            oApp = oMenu.App
            oCallParams = Param

            ' *** Se e' indicata la ditta, utilizza quella, altrimenti usa quella "corrente"
            If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

            InitializeComponent()

            ' *** Imposta la dimensione della maschera (altezza)
            Height = 513
            ' Copies the size after the height is set, so the form cannot be shrunk below its
            ' initial 513-pixel height.
            MinimumSize = Size

            ' *** Istanzia l'Entity e ne inizializza le librerie
            Dim strErr As String = ""
            Dim oTmp As Object = Nothing
            ' On failure, strErr carries the reason and oTmp stays Nothing, so the cast below is
            ' never reached.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGSOR", oTmp, strErr, False, "", "") Then
                ' The library error is put on its own line between pipe characters inside the
                ' translated message.
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
                Return False
            Else
                ' CType throws if the created object is not a CLEORGSOR, and the Catch below turns
                ' that into a False result.
                oCleGsor = CType(oTmp, CLEORGSOR)
            End If

            ' *** Verifica se una / piu' chiamate devono essere inoltrate via Remoting
            bRemoting = Menu.Remoting("BNORGSOR", strRemoteServer, strRemotePort)

            ' The handler is attached before the entity's Init, so RemoteEvent notifications
            ' raised during initialisation still reach GestisciEventiEntity.
            AddHandler oCleGsor.RemoteEvent, AddressOf GestisciEventiEntity
            ' The entity receives the Remoting flag, server and port resolved just above, so the
            ' Remoting lookup must come first.
            If Not oCleGsor.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False

            Return True

        Catch ex As Exception
            ' Logs the exception and lets the function fall through to its default False.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

End Class
