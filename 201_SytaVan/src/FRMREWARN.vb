Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDBConnection
Imports SytaVan.CLE__CLDP
Partial Public Class FRMREWARN
    Inherits FRM__CHIL
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty company falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        InitializeComponent()

        ' The window can never be resized smaller than its designed size, since the minimum is
        ' taken from the size just set by InitializeComponent.
        Me.MinimumSize = Me.Size


        Return True
    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try

            Me.oCleGsre = cleGsre

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub InitControls()
        'Inizio gestione BeginInizialize/EndInitialize
        InitControlsBeginEndInit(Me, False)

        Try
            Try
                ' If any image file is missing, the error is swallowed and the remaining images
                ' keep their designer versions; a missing first file means none of the three is
                ' replaced.
                Me.cmdConferma.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_conferma.gif")
                Me.cmdModifica.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_modificaclie.gif")
                Me.cmdRimanda.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_calendario.gif")


            Catch ex As Exception

            End Try

            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

        'Fine gestione BeginInizialize/EndInitialize
        InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub FRMREWARN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'in questo modulo non inserire nulla.
        'il tutto deve poter essere caricato da Init in maniera da essere eseguito 
        'anche in modalita batch
        Try

            ' The panel stays hidden until the message text and rules are applied, so the operator
            ' never sees the placeholder text.
            Me.pnAll.Visible = False
            Me.bTouchModeManual = True


            Call InitControls()

            ' Reads row 0 of dttClie, so InitEntity must have been called with at least one
            ' customer row before the form loads; otherwise the error goes to GestError and the
            ' placeholder text stays.
            Me.lbMsgAvviso.Text = oApp.Tr(Me, 129623853482960098, _
                   "L'anagrafica del cliente |" & NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) & " - " & NTSCStr(oCleGsre.dttClie.Rows(0).Item("an_descr1")) & "| non è stata più aggiornata dal |" & NTSCDate(oCleGsre.dttClie.Rows(0).Item("an_dtricdati")).ToShortDateString & "|")

            Call GctlSetRoules()

            Me.pnAll.Visible = True


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub cmdRimanda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRimanda.Click

        Try

            ' Postponing only closes the window; nothing is saved.
            Me.Close()


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdModifica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifica.Click
        Dim Command As String = ""
        Dim cdParam As New CLE__CLDP

        Try
            ' For customer 1001 the command is "APRI;C;1001".
            Command = "APRI;C;" & CLN__STD.NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto"))
            oMenu.RunChild("SytaVan", "FRMRECLIE", "", DittaCorrente, "", "BNRECLIE", cdParam, Command, True, True)
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            ' When the update fails the window stays open, so the operator can still postpone,
            ' edit or print.
            If Not oCleGsre.AggiornaDataDatiClie() Then Return
            Me.Close()


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        Dim LRetPE
        Dim I As Integer
        Dim ret As Integer = 0
        Dim strCrit As String 
        Try
 
            ' The criterion limits the report to this customer within the current company.
            strCrit = "{ANAGRA.an_conto} = " & NTSCInt(oCleGsre.dttClie.Rows(0).Item("an_conto")) & " AND {ANAGRA.codditt} = " & CStrSQL(DittaCorrente)
            ' Chiamo la funzione che mi dice come e quante volte lanciare il report 
            LRetPE = oMenu.ReportPEInit(DittaCorrente, Me, "BSREGSRE", "REPORTS1", ".", 0, 0, "BSREWARN.RPT", False, "Stampa documento", False)
            ' BSREGSRE è il Bo , REPORTS1 è il Codice modello , . è per selezionare tutte le data di inizio e fine
            If LRetPE Is Nothing Then Exit Sub
            ' Scorro tutte le chiamate da fare
            For I = 1 To UBound(LRetPE, 2)
                ' Chiamata che setta una formula: 0=ReportNumber (INTEGER)
                ' 1=Nome della formula (senza le graffe) (STRING)
                ' 2=Valore formula mettere cat per forzare, tra apici se è una stringa, senza apici se è una data 
                ' con funzione todate perchè è formato americano, numeri tondi senza punti o virgole, divisori delle migliaia, virgola decimale
                ' per i decimali, tipo 1500000,50
                ret = oMenu.PESetFormula(NTSCInt(LRetPE(0, I)), "OPERAT", "'" & oApp.User.Nome & "'")
                ret = oMenu.PESetFormula(NTSCInt(LRetPE(0, I)), "DESAZ", "'" & DittaCorrente & "'")
                ' Chiamata che imposta formula selezione report: 0=ReportNumber (INTEGER)
                '1=Formula di selezione senza {} (STRING giusto con {} se con OR o AND)
                '2 STRINGA Criterio per stampa finale schermo o stampante es. {ANAMAG.ANCODICE}>=100000 oppure >=100000 (AL resto ci pensa la funzione)
                ret = oMenu.PESetSelectionFormula(NTSCInt(LRetPE(0, I)), CrpeResolveFormula(Me, LRetPE(2, I), strCrit))
                ' Each report is started only after its formulas and selection have been set.
                ret = oMenu.ReportPEVai(NTSCInt(LRetPE(0, I)))
            Next

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
