' Sets up a form that initialises a business entity and fills its lead, Cract and offer combo
' boxes with code/label choices. Init stores the menu and application and picks the working
' company. It then builds the controls and creates the entity through NTSIstanziaDll, asks the
' menu whether the entity runs remotely, hooks its RemoteEvent and calls the entity's own Init,
' returning True only if all of that succeeds. CaricaCombo binds thirteen small in-memory tables
' to combo boxes, each table headed by a "T" row meaning all. Init should run first, since
' CaricaCombo's error handling reads oApp, which Init assigns.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN_SO
Imports SytaVan.CLN__CNFG
Imports SytaVan.CLN__TOOL

Partial Public Class FRMCRHLFL

    Inherits FRM__CHIL


    ''' <summary>
    ''' Returns False when the entity cannot be created, when the entity's Init refuses, or when any
    ''' runtime error occurs. In that last case control reaches Init_End without the return value
    ''' being set, so the Boolean default False is returned.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, _
                         ByRef Param As CLE__PATB, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing _
                         ) As Boolean

        Dim strErrore As String
        Dim oEntity As Object
        Dim cTestoRetMsg As String
        Dim oErr As Object

        ' Any runtime error from here on jumps to Init_Error, which reports it in a message box
        ' titled "Init" and then exits.
        On Error GoTo Init_Error

        oMenu = Menu
        ' oApp must be set before the company default below and before the entity is created,
        ' since both read it.
        oApp = oMenu.App

        ' #########################################################
        ' ####                                                 ####
        ' ####  2016-02-18: aggiunto parametro alla init()     ####
        ' ####              per allineamento al chiamante      ####
        ' ####                                                 ####
        ' #########################################################

        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        ' Cleared before the controls are built.
        GctlTipoDoc = ""

        InitializeComponent()

        ' Taken after InitializeComponent, so the size set by the designer becomes the smallest
        ' size the user can shrink the form to.
        Me.MinimumSize = Me.Size

        ' Kept as a reference to the caller's parameter object, not as a copy of its values.
        oCallParams = Param

        cTestoRetMsg = ""
        ' cTestoRetMsg starts empty and is passed to the instantiation call; if creation fails,
        ' its text is shown between pipe characters after the fixed error heading.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCRHLFL", "BECRHLFL", oEntity, cTestoRetMsg, False, "", "") Then
            strErrore = "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & cTestoRetMsg & "|"
            ' The message goes through oApp.Tr with a numeric key, and the function returns False
            ' before the entity is used.
            oApp.MsgBoxErr(oApp.Tr(Me, 127791222114375000, strErrore))
            Return False
        Else
            oCleHlfl = oEntity


            ' The menu decides whether "BNCRHLFL" runs remotely and fills strRemoteServer and
            ' strRemotePort, which must be known before the entity's Init below receives them.
            bRemoting = Menu.Remoting("BNCRHLFL", strRemoteServer, strRemotePort)

            ' The handler is attached before oCleHlfl.Init is called, so any RemoteEvent raised
            ' from that point on reaches GestisciEventiEntity.
            AddHandler oCleHlfl.RemoteEvent, AddressOf GestisciEventiEntity

            ' A False from the entity's Init is passed straight to the caller without a message
            ' here.
            If Not oCleHlfl.Init(oApp, oScript, oMenu.oCleComm, "TESTOFF", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            End If

            Return True

        End If

Init_End:
        Exit Function

Init_Error:
        ' The form is handed to GestError through an Object variable as the context of the error.
        oErr = Me
        strErrore = GestError(Err.GetException(), oErr)
        MsgBox(strErrore, MsgBoxStyle.Critical, "Init")
        GoTo Init_End
    End Function

    ''' <summary>
    ''' Overridable so a derived form can supply other lists. It returns True only after every combo
    ''' is bound. If an exception occurs partway, the combos bound so far keep their lists and the
    ''' function returns False, because its value was never set.
    ''' </summary>
    Public Overridable Function CaricaCombo() As Boolean

        Dim strErrore As String

        Try

            Dim dtTipoLead As New DataTable
            dtTipoLead.Columns.Add("cod", GetType(String))
            dtTipoLead.Columns.Add("val", GetType(String))

            ' Every table here uses the same shape: a "cod" column with the one-letter code and a
            ' "val" column with the Italian label, with "T" (all) as the first row.
            dtTipoLead.Rows.Add(New Object() {"T", "Tutti"})
            dtTipoLead.Rows.Add(New Object() {"C", "Clienti/leads"})
            dtTipoLead.Rows.Add(New Object() {"D", "Destinazioni"})

            ' AcceptChanges marks the added rows as Unchanged, so the bound table holds no pending
            ' additions.
            dtTipoLead.AcceptChanges()
            cbLeadTipo.DataSource = dtTipoLead
            ' The user sees the "val" label, while SelectedValue yields the "cod" letter; for
            ' example, picking "Clienti/leads" gives "C".
            cbLeadTipo.DisplayMember = "val"
            cbLeadTipo.ValueMember = "cod"


            Dim dtStatusLead As New DataTable
            dtStatusLead.Columns.Add("cod", GetType(String))
            dtStatusLead.Columns.Add("val", GetType(String))

            dtStatusLead.Rows.Add(New Object() {"T", "Tutti"})
            dtStatusLead.Rows.Add(New Object() {"A", "Attivo"})
            dtStatusLead.Rows.Add(New Object() {"I", "Inattivo"})
            dtStatusLead.Rows.Add(New Object() {"P", "Potenziale"})

            dtStatusLead.AcceptChanges()
            cbLeadStatus.DataSource = dtStatusLead
            cbLeadStatus.DisplayMember = "val"
            cbLeadStatus.ValueMember = "cod"


            Dim dtContattato As New DataTable
            dtContattato.Columns.Add("cod", GetType(String))
            dtContattato.Columns.Add("val", GetType(String))

            dtContattato.Rows.Add(New Object() {"T", "Tutti"})
            dtContattato.Rows.Add(New Object() {"S", "Si"})
            dtContattato.Rows.Add(New Object() {"N", "No"})

            dtContattato.AcceptChanges()
            cbLeadContattati.DataSource = dtContattato
            cbLeadContattati.DisplayMember = "val"
            cbLeadContattati.ValueMember = "cod"


            Dim dtInteressato As New DataTable
            dtInteressato.Columns.Add("cod", GetType(String))
            dtInteressato.Columns.Add("val", GetType(String))

            dtInteressato.Rows.Add(New Object() {"T", "Tutti"})
            dtInteressato.Rows.Add(New Object() {"S", "Si"})
            dtInteressato.Rows.Add(New Object() {"N", "No"})

            dtInteressato.AcceptChanges()
            cbLeadInteressati.DataSource = dtInteressato
            cbLeadInteressati.DisplayMember = "val"
            cbLeadInteressati.ValueMember = "cod"


            Dim dtPrivacy As New DataTable
            dtPrivacy.Columns.Add("cod", GetType(String))
            dtPrivacy.Columns.Add("val", GetType(String))

            dtPrivacy.Rows.Add(New Object() {"T", "Tutti"})
            ' The "Non definita" choice uses a single space as its code, so its SelectedValue is "
            ' ". That value is different from "T" and would turn into an empty string if trimmed.
            dtPrivacy.Rows.Add(New Object() {" ", "Non definita"})
            dtPrivacy.Rows.Add(New Object() {"S", "Concessa"})
            dtPrivacy.Rows.Add(New Object() {"N", "Non concessa"})

            dtPrivacy.AcceptChanges()
            cbLeadPrivacy.DataSource = dtPrivacy
            cbLeadPrivacy.DisplayMember = "val"
            cbLeadPrivacy.ValueMember = "cod"


            Dim dtCractStauts As New DataTable
            dtCractStauts.Columns.Add("cod", GetType(String))
            dtCractStauts.Columns.Add("val", GetType(String))

            dtCractStauts.Rows.Add(New Object() {"T", "Tutti"})
            dtCractStauts.Rows.Add(New Object() {"D", "Da eseguire"})
            dtCractStauts.Rows.Add(New Object() {"E", "Eseguito/chiuso"})

            dtCractStauts.AcceptChanges()
            cbCractStatus.DataSource = dtCractStauts
            cbCractStatus.DisplayMember = "val"
            cbCractStatus.ValueMember = "cod"


            Dim dtCractPartecipa As New DataTable
            dtCractPartecipa.Columns.Add("cod", GetType(String))
            dtCractPartecipa.Columns.Add("val", GetType(String))

            ' The label is "Tutte" here, but the code stays "T" as in the other tables; "S" and
            ' "N" choose activities the user takes part in or does not.
            dtCractPartecipa.Rows.Add(New Object() {"T", "Tutte"})
            dtCractPartecipa.Rows.Add(New Object() {"S", "Solo quelle in cui partecipo"})
            dtCractPartecipa.Rows.Add(New Object() {"N", "Solo quelle in cui non partecipo"})

            dtCractPartecipa.AcceptChanges()
            cbCractPartecipa.DataSource = dtCractPartecipa
            cbCractPartecipa.DisplayMember = "val"
            cbCractPartecipa.ValueMember = "cod"


            Dim dtEvaso As New DataTable
            dtEvaso.Columns.Add("cod", GetType(String))
            dtEvaso.Columns.Add("val", GetType(String))

            ' The remaining offer combos all share the same three choices: "T" for all, "S" for
            ' yes and "N" for no.
            dtEvaso.Rows.Add(New Object() {"T", "Tutti"})
            dtEvaso.Rows.Add(New Object() {"S", "Si"})
            dtEvaso.Rows.Add(New Object() {"N", "No"})

            dtEvaso.AcceptChanges()
            cbOffEvaso.DataSource = dtEvaso
            cbOffEvaso.DisplayMember = "val"
            cbOffEvaso.ValueMember = "cod"


            Dim dtConfermato As New DataTable
            dtConfermato.Columns.Add("cod", GetType(String))
            dtConfermato.Columns.Add("val", GetType(String))

            dtConfermato.Rows.Add(New Object() {"T", "Tutti"})
            dtConfermato.Rows.Add(New Object() {"S", "Si"})
            dtConfermato.Rows.Add(New Object() {"N", "No"})

            dtConfermato.AcceptChanges()
            cbOffConfermato.DataSource = dtConfermato
            cbOffConfermato.DisplayMember = "val"
            cbOffConfermato.ValueMember = "cod"


            Dim dtRilasciato As New DataTable
            dtRilasciato.Columns.Add("cod", GetType(String))
            dtRilasciato.Columns.Add("val", GetType(String))

            dtRilasciato.Rows.Add(New Object() {"T", "Tutti"})
            dtRilasciato.Rows.Add(New Object() {"S", "Si"})
            dtRilasciato.Rows.Add(New Object() {"N", "No"})

            dtRilasciato.AcceptChanges()
            cbOffRilasciato.DataSource = dtRilasciato
            cbOffRilasciato.DisplayMember = "val"
            cbOffRilasciato.ValueMember = "cod"


            Dim dtAnnullato As New DataTable
            dtAnnullato.Columns.Add("cod", GetType(String))
            dtAnnullato.Columns.Add("val", GetType(String))

            dtAnnullato.Rows.Add(New Object() {"T", "Tutti"})
            dtAnnullato.Rows.Add(New Object() {"S", "Si"})
            dtAnnullato.Rows.Add(New Object() {"N", "No"})

            dtAnnullato.AcceptChanges()
            cbOffAnnullato.DataSource = dtAnnullato
            cbOffAnnullato.DisplayMember = "val"
            cbOffAnnullato.ValueMember = "cod"


            Dim dtRifiutato As New DataTable
            dtRifiutato.Columns.Add("cod", GetType(String))
            dtRifiutato.Columns.Add("val", GetType(String))

            dtRifiutato.Rows.Add(New Object() {"T", "Tutti"})
            dtRifiutato.Rows.Add(New Object() {"S", "Si"})
            dtRifiutato.Rows.Add(New Object() {"N", "No"})

            dtRifiutato.AcceptChanges()
            cbOffRifiutato.DataSource = dtRifiutato
            cbOffRifiutato.DisplayMember = "val"
            cbOffRifiutato.ValueMember = "cod"


            Dim dtChiuso As New DataTable
            dtChiuso.Columns.Add("cod", GetType(String))
            dtChiuso.Columns.Add("val", GetType(String))

            dtChiuso.Rows.Add(New Object() {"T", "Tutti"})
            dtChiuso.Rows.Add(New Object() {"S", "Si"})
            dtChiuso.Rows.Add(New Object() {"N", "No"})

            dtChiuso.AcceptChanges()
            cbOffChiuso.DataSource = dtChiuso
            cbOffChiuso.DisplayMember = "val"
            cbOffChiuso.ValueMember = "cod"

            CaricaCombo = True

        Catch ex As Exception
            ' The exception is passed to GestError together with oApp.InfoError and
            ' oApp.ErrorLogFile, and the text it returns is kept in strErrore.
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

End Class
