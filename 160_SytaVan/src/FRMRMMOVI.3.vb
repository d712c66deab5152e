' Sets up this child form's controls and entity before use. Declares the controls of the grAbba
' grid and the movement and tool panels, and exposes read-only module values from their _P backing
' fields. Init must run before anything else on the form: it stores the menu, app and call
' parameters, and picks the company. It then chooses a vertical or horizontal layout and enlarges
' grid fonts on smartphones. Finally it loads the BNRMMOVI entity, attaches its remote-event
' handler and initializes it.
Partial Public Class FRMRMMOVI
  Inherits FRM__CHIL

    Public WithEvents cmdStock As SytaVan.NTSButton
    Public WithEvents pnAbba As SytaVan.NTSPanel
    Public WithEvents cmdIndAbbassa As SytaVan.NTSButton
    Public WithEvents lbAbba As SytaVan.NTSLabel
    Public WithEvents grAbba As SytaVan.NTSGrid
    Public WithEvents grvAbba As SytaVan.NTSGridView
    Public WithEvents mm_codart As SytaVan.NTSGridColumn
    Public WithEvents mm_lotto As SytaVan.NTSGridColumn
    Public WithEvents mm_fase As SytaVan.NTSGridColumn
    Public WithEvents xx_ubica As SytaVan.NTSGridColumn
    Public WithEvents xx_quantabba As SytaVan.NTSGridColumn
    Public WithEvents xx_descrabba As SytaVan.NTSGridColumn
    Public WithEvents cmdSuMovi As SytaVan.NTSButton
    Public WithEvents cmdGiuMovi As SytaVan.NTSButton
    Public WithEvents cmdIndmovi As SytaVan.NTSButton
    Public WithEvents cmdSxMovi As SytaVan.NTSButton
    Public WithEvents cmdDxMovi As SytaVan.NTSButton
    Public WithEvents pnMovi As SytaVan.NTSPanel
    Public WithEvents cmdCancTutto As SytaVan.NTSButton
    Public WithEvents cmdSpezza As SytaVan.NTSButton
    Public WithEvents cmdIndstrum As SytaVan.NTSButton
    Public WithEvents cmdCancRiga As SytaVan.NTSButton
    Public WithEvents pnStrum As SytaVan.NTSPanel
    Public WithEvents NtsLabel1 As SytaVan.NTSLabel
    Public WithEvents NtsLabel2 As SytaVan.NTSLabel

    ''' <summary>
    ''' Each of these properties only returns its _P backing field, so callers can read the module
    ''' values but cannot change them through the property.
    ''' </summary>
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

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                          Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' The default for Ditta is "", so a caller that omits it gets oApp.Ditta as the current
        ' company.
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        ' The multiplier must be set before the layout is built and before the font scaling below,
        ' which reads it.
        If CLN__STD.IsBis AndAlso oApp.SO_IS_SMARTPHONE Then CLN__STD.dMoltiplicatoreInterfaccia = 2.5


        strVersoSchermo = oMenu.GetSettingBus("OPZIONI", ".", ".", "LogisticaVersoSchermo", " ", ".", " ")

        ' "V" and "O" choose the layout directly. Any other stored value, including the blank
        ' default passed to GetSettingBus, decides by device type. It then rewrites
        ' strVersoSchermo, so later code only ever sees "V" or "O".
        Select Case strVersoSchermo
            Case "V"
                InitializeComponent()
            Case "O"
                InitializeComponentOrizzontale()
            Case Else
                If oApp.SO_IS_SMARTPHONE Then
                    InitializeComponentOrizzontale()
                    strVersoSchermo = "O"
                Else
                    InitializeComponent()
                    strVersoSchermo = "V"
                End If

        End Select


        ' This is the same condition as the multiplier step, so the factor here is 2.5 and a 10pt
        ' row font becomes 25pt. It must follow the layout step because the grids only exist after
        ' InitializeComponent or InitializeComponentOrizzontale.
        If CLN__STD.IsBis AndAlso oApp.SO_IS_SMARTPHONE Then

            bTouchModeManual = True

            AdeguaFontSmartphone(Me)

            ' imposto font griglie

            With grvApri.Appearance
                ' Font size cannot be changed on an existing Drawing.Font, so a new font is built
                ' with the same family and style.
                .Row.Font = New Drawing.Font(.Row.Font.FontFamily, .Row.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Drawing.Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With

            With grvMovi.Appearance
                .Row.Font = New Drawing.Font(.Row.Font.FontFamily, .Row.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Drawing.Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With

            With grvInfo.Appearance
                .Row.Font = New Drawing.Font(.Row.Font.FontFamily, .Row.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Drawing.Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With

            With grvAbba.Appearance
                .Row.Font = New Drawing.Font(.Row.Font.FontFamily, .Row.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .Row.Font.Style)
                .HeaderPanel.Font = New Drawing.Font(.HeaderPanel.Font.FontFamily, .HeaderPanel.Font.Size * Convert.ToSingle(CLN__STD.dMoltiplicatoreInterfaccia), .HeaderPanel.Font.Style)
            End With

        End If


        Dim strErrore As String = ""

        Dim objTest As Object = Nothing
        ' The entity is created dynamically into objTest. If that fails, strErrore is shown and
        ' Init returns False before oCleMovi is assigned.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRMMOVI", "BERMMOVI", objTest, strErrore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
            Return False
        End If

        oCleMovi = objTest

        bRemoting = Menu.Remoting("BNRMMOVI", strRemoteServer, strRemotePort)

        ' The handler is attached before oCleMovi.Init, so any RemoteEvent raised during
        ' initialization already reaches GestisciEventiEntity.
        AddHandler oCleMovi.RemoteEvent, AddressOf GestisciEventiEntity

        'CONNESSIONE AL DATABASE DATI PER CARICAMENTO DELLE TABELLE
        If Not oCleMovi.Init(oApp, NTSScript, oMenu.oCleComm, "TESTPAC", bRemoting, strRemoteServer, strRemotePort) Then Return False

        ' True is returned only after the entity was created and its Init succeeded.
        Return True

    End Function

End Class
