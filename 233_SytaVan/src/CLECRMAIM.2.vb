' Holds the row-level logic for editing the TABMAIM table in dsShared. Column-change handlers
' check operator codes with oCldMaim.ValCodiceDb and keep the text type "H" tied to action type
' "M". AfterColUpdate then flags the changes and reflectively calls any matching
' AfterColUpdate_<column> method. Salva runs TestPreSalva before writing the table through
' oCldMaim.ScriviTabellaSemplice. Duplica asks for a new code, checks it with TestPreDuplica,
' copies a source row and saves. bHasChanges and the strPrevCelValue queue are shared by these
' methods.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports SytaVan.CLDCRMAIM

Partial Public Class CLECRMAIM
    Inherits CLE__WORD

#Region " Dichiarazioni Variabili"
    ' bHasChanges (set by column edits and by Duplica, cleared after a successful save, duplicate
    ' or row restore, read through RecordIsChanged) and the log fields strActLogProg,
    ' strActLogNomOggLog, strActLogDesLog (passed to the write by Salva only when strActLog is
    ' "-1") are declared in CLECRMAIM.vb.
    ' ditta corrente

    'Gestione LOG
#End Region


    ''' <summary>
    ''' Checks a proposed operator code against the "OPERAT" codes of the current company. A
    ''' single-space value is the cleared state and is accepted with no lookup. On a failed check
    ''' the proposed value is set back to the row's current value, so the column keeps its old
    ''' content and the user only gets the message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_opnomeinc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim strValore As String

            ' non si deve fare controllo se il valore è zero o eliminazione
            ' carattere vuoto
            If NTSCStr(e.ProposedValue) = " " Then
                ' Leaving here lets the blank value be stored without querying the database.
                Exit Sub
            End If
            strValore = e.ProposedValue.ToString

            If Not oCldMaim.ValCodiceDb(strValore, strDittaCorrente, "OPERAT", "S") Then

                'Pop up per l'utente
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ' The reset above runs before the message, so the rejected code never becomes the
                ' row's value even if the event handler interrupts.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909087312547078, "Codice operatore incaricato inesistente.")))
                Exit Sub
            End If
        Catch ex As Exception
            ' GestErrorCallThrow chooses how the error is handled: either it is rethrown wrapped
            ' in NTSException, or it is sent as a message event and the handler returns normally.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rule as tb_opnomeinc to the sender operator column: blank is accepted, and
    ''' an unknown code is reverted with its own message.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_opnomitt(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim strValore As String
            ' non si deve fare controllo se il valore è zero o eliminazione
            ' carattere vuoto
            If NTSCStr(e.ProposedValue) = " " Then
                Exit Sub
            End If
            strValore = e.ProposedValue.ToString
            If Not oCldMaim.ValCodiceDb(strValore, strDittaCorrente, "OPERAT", "S") Then

                'Pop up per l'utente
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909087347304527, "Codice oper. mittente inesistente.")))
                Exit Sub
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rule to tb_capopincpr, the operator field of the activity block that
    ''' AfterColUpdate_tb_genattdae blanks when that block is turned off.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_capopincpr(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim strValore As String
            ' non si deve fare controllo se il valore è zero o eliminazione
            ' carattere vuoto
            If NTSCStr(e.ProposedValue) = " " Then
                Exit Sub
            End If
            strValore = e.ProposedValue.ToString
            If Not oCldMaim.ValCodiceDb(strValore, strDittaCorrente, "OPERAT", "S") Then
                'Pop up per l'utente
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128909087384088195, "Codice operatore incaricato inesistente.")))
                Exit Sub
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Allows text type "H" only when the row's tb_tipoaz is "M". For example, with tb_tipoaz "F" a
    ''' proposed "H" shows the message and is stored as "P".
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_tptesto(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "H" And Not NTSCStr(e.Row("tb_tipoaz")) = "M" Then
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128970428199829281, "Non è possibile selezionare html per tipo azione non email")))
                e.ProposedValue = "P"

            End If
            ' Runs on every change of the text type, including a coerced one, so a message body
            ' built for the previous type is not kept.
            e.Row("tb_messacc") = ""
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enforces the same pairing from the other side. Changing the action type away from "M" while
    ''' tb_tptesto is "H" lets the new action type through but writes "P" straight into tb_tptesto.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_tb_tipoaz(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.Row("tb_tptesto")) = "H" And Not NTSCStr(e.ProposedValue) = "M" Then
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128970428179508201, "Non è possibile selezionare html per tipo azione non email")))
                e.Row("tb_tptesto") = "P"

            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                'Pop up per l'utente
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every column change. strPrevCelValue is a queue of upper-cased column names, each
    ''' ending in ";". A column found there was written by code, not by the user, so one matching
    ''' entry is consumed and nothing else is done. Example: queue "TB_OPCODART;TB_OPOGGETTO;" and a
    ''' change to tb_opcodart leaves "TB_OPOGGETTO;" and skips the change flag and the dispatch.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As MethodInfo, strMethod As String
        Try

            ' se provengo da una scrittura automatica della colonna, mi limito e uscire senza fare niente
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then

                ' elimino dalla coda il controllo stesso, in modo che non venga più chiamato
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)

                ' Exiting here means an automatic write neither sets bHasChanges nor reaches the
                ' per-column handler.
                Exit Sub

            End If
            ' imposto che ci sono delle variazioni
            bHasChanges = True

            ' gestione griglia
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            ' termino la modifica sulla riga corrente, in modo che quando accade il filtro, non rimangono in colonne modificate
            e.Row.EndEdit()
            ' confermo le modifiche fatte
            e.Row.EndEdit()

            ' The handler name comes from the lower-cased column name. For example, tb_genoppo
            ' gives "AfterColUpdate_tb_genoppo". So a handler must be public, and its name must
            ' match the column name in lower case.
            strMethod = "AfterColUpdate_" & e.Column.ColumnName.ToLower()
            ' GetType returns the runtime type, so handlers declared or overridden in derived
            ' classes are found as well.
            mi = Me.GetType.GetMethod(strMethod)
            ' se esiste il controllo specifico lo esegue
            If Not mi Is Nothing Then
                ' An exception thrown inside the invoked handler arrives wrapped in a
                ' TargetInvocationException and is handled by the Catch below.
                mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turning opportunity generation off with "N" blanks every opportunity field. Text fields get
    ''' a space or an empty string, and coded fields get "0", which are the same empty markers the
    ''' validators and RiempiColonneUnbound treat as unset.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_genoppo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "N" Then
                e.Row("tb_opoggetto") = " "
                e.Row("tb_opcodart") = ""
                e.Row("tb_opnomeinc") = " "
                e.Row("tb_opcodtopp") = "0"
                e.Row("tb_opcodperv") = "0"
                e.Row("tb_opcodcamp") = "0"
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turning the follow-up activity off with "N" resets its type, its description column, its
    ''' subject and its operator. It also sets the planned date to 01/01/1900 and the time to
    ''' "00.00" as empty markers. Any other value pre-fills the current date and time as short
    ''' strings in the current culture's format.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_tb_genattdae(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "N" Then
                e.Row("tb_cacodtaco") = "0"
                e.Row("xx_cacodtaco") = ""
                e.Row("tb_caoggetto") = " "
                e.Row("tb_capopincpr") = " "
                e.Row("tb_cadataprev") = IntSetDate("01/01/1900")
                e.Row("tb_caoraprev") = "00.00"
            Else
                e.Row("tb_cadataprev") = DateTime.Now.ToShortDateString
                e.Row("tb_caoraprev") = DateTime.Now.ToShortTimeString
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates only rows in Modified or Added state, in array order, and stops at the first
    ''' failing row after sending its message. Each row must have a non-zero code, may use "H" only
    ''' together with action type "M", and must have a code that no other current row in the table
    ''' uses.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        ' ritorna false se ci sono delle condizioni per cui non e' possibile salvare
        Dim dtrChanges() As DataRow = dsShared.Tables("TABMAIM").Select(Nothing, Nothing, _
        DataViewRowState.ModifiedCurrent Or DataViewRowState.Added)
        Dim i As Integer = 0

        Try
            For i = 0 To dtrChanges.Length - 1
                ' se il codice e` zero non procedo
                If NTSCInt(dtrChanges(i)("tb_codmaim")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128898154421255679, "Il campo codice azione di mailing/faxing massivo deve contenere un valore compreso tra 1 e 999999999")))
                    Return False
                End If
                If NTSCStr(dtrChanges(i)("tb_tptesto")) = "H" And Not NTSCStr(dtrChanges(i)("tb_tipoaz")) = "M" Then
                    'Pop up per l'utente
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128907323680000000, "Non è possibile selezionare html per tipo azione non email")))
                    Return False
                End If
                ' Select with only a filter returns current rows, and the row being checked is
                ' among them. So more than one match means a duplicate: two added rows both using
                ' code 5 return 2 and block the save.
                If dsShared.Tables("TABMAIM").Select("tb_codmaim = " & NTSCInt(dtrChanges(i)("tb_codmaim"))).Length > 1 Then
                    'Pop up per l'utente
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129157028334584819, "Codice attività di mailing già in uso.")))
                    Return False
                End If

            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try


    End Function


    ''' <summary>
    ''' When bDelete is True the checks are skipped, so deletions can be written even if other
    ''' pending rows would fail TestPreSalva.
    ''' </summary>
    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bContinua As Boolean = False
        Try
            If Not bDelete Then

                ' salva tutto quello che trova
                If Not TestPreSalva() Then
                    Return False
                End If

            End If

            ' se sono rientrato qui non devo scrivere il log, ma scrivere il record senza legere i valori precedenti
            If strActLog <> "-1" Then
                ' Any value other than "-1" writes the table without the log arguments. "-1"
                ' passes the three strActLog fields to the same write.
                bContinua = oCldMaim.ScriviTabellaSemplice(strDittaCorrente, "TABMAIM", dsShared.Tables("TABMAIM"))

            Else


                bContinua = oCldMaim.ScriviTabellaSemplice(strDittaCorrente, "TABMAIM", dsShared.Tables("TABMAIM"), strActLogProg, strActLogNomOggLog, strActLogDesLog)

            End If

            ' The cleanup call and clearing the change flag happen only after a successful write.
            ' A failed write leaves bHasChanges as it was.
            If bContinua Then

                ' cancella tabella comm mult
                oCldMaim.CalcellaMaimall()
                bHasChanges = False

            End If
            ' When an exception is reported without being rethrown, control falls out of the
            ' function, which then returns the default False.
            Return bContinua
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Picks the nRow-th current row matching strFilter and calls RejectChanges on it. A modified
    ''' row goes back to its original values, while a row added since the last accept is removed
    ''' from the table. Any exception, such as an index beyond the filtered rows, is swallowed and
    ''' the function returns the default False.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("TABMAIM").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True

        Catch ex As Exception
        End Try
    End Function

    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return (bHasChanges)
        End Get
    End Property

    ''' <summary>
    ''' Fills the xx_ display columns with the values LegOrgaDitt returns for non-zero operator
    ''' codes. When LegOrgaDitt returns False, the display column is left unchanged.
    ''' </summary>
    Public Overridable Sub RiempiColonneUnbound()
        Dim n As Integer = 0
        Dim strValore As String = ""

        Try
            ' operatore incaricato
            For n = 0 To dsShared.Tables("TABMAIM").Rows.Count - 1
                If Not NTSCInt(dsShared.Tables("TABMAIM").Rows(n)("tb_opnomeinc")) = 0 Then
                    If oCleComm.LegOrgaDitt(strDittaCorrente, NTSCStr(dsShared.Tables("TABMAIM").Rows(n)("tb_opnomeinc")), False, strValore) Then
                        dsShared.Tables("TABMAIM").Rows(n)("xx_opnomeinc") = strValore
                    End If
                End If
                If Not NTSCInt(dsShared.Tables("TABMAIM").Rows(n)("tb_capopincpr")) = 0 Then
                    If oCleComm.LegOrgaDitt(strDittaCorrente, NTSCStr(dsShared.Tables("TABMAIM").Rows(n)("tb_capopincpr")), False, strValore) Then
                        dsShared.Tables("TABMAIM").Rows(n)("xx_capopincpr") = strValore
                    End If
                End If
            Next
            ' Accepting here stops the display columns from counting as edits. It also commits any
            ' pending row change, which TestPreSalva would then no longer select, so this is meant
            ' to run right after loading.
            dsShared.Tables("TABMAIM").AcceptChanges()
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks every row in Added state against the codes already in the database. Any row whose
    ''' code ValCodiceDb puts into tbTmp makes the check fail.
    ''' </summary>
    Public Overridable Function TestPreDuplica() As Boolean
        Dim tbTmp As New DataTable
        Dim dtrChanges() As DataRow
        Dim i As Integer = 0
        ' cerca le entry nuove da duplicare
        Try


            dtrChanges = dsShared.Tables("TABMAIM").Select(Nothing, Nothing, DataViewRowState.Added)
            For i = 0 To dtrChanges.Length - 1
                oCldMaim.ValCodiceDb(NTSCStr(dtrChanges(i)("tb_codmaim")), strDittaCorrente, "TABMAIM", "N", , tbTmp)
                If tbTmp.Rows.Count > 0 Then
                    'Pop up per l'utente
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128308621426662676, "Codice azione massiva già esistente: inserire un nuovo codice azione massiva")))
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Creates a copy of dtrTmpDupl under a code asked from the user through an INPUTBOX event. A
    ''' blank answer, a non-numeric answer or a value outside 1 to 999999999 cancels and returns
    ''' False.
    ''' </summary>
    Public Overridable Function Duplica(ByVal dtrTmpDupl As DataRow) As Boolean
        Dim bSalvato As Boolean = False
        Dim strCodAttRif As String = ""
        Dim dtrChanges() As DataRow
        Dim n1 As Integer = 0
        Dim n2 As Integer = 0
        Dim oEvent As NTSEventArgs = Nothing
        Dim strMsg As String = oApp.Tr(Me, 128304569045434282, "Nuovo codice azione massiva :")
        Try

            Do
                ' chiede il nuovo codice
                oEvent = New NTSEventArgs("INPUTBOX", strMsg)
                ThrowRemoteEvent(oEvent)
                strCodAttRif = oEvent.RetValue
                If Trim(strCodAttRif) = "" Then
                    Return False
                End If
                If Not IsNumeric(strCodAttRif) Then
                    Return False
                End If
                If Not (NTSCInt(strCodAttRif) >= 1 And NTSCInt(strCodAttRif) <= 999999999) Then
                    Return False
                End If

                ' crea un campo nuovo
                dsShared.Tables("TABMAIM").Rows.Add(dsShared.Tables("TABMAIM").NewRow)
                bHasChanges = True

                ' cerca l'entrya gruppo mod nuova 
                dtrChanges = dsShared.Tables("TABMAIM").Select(Nothing, Nothing, DataViewRowState.Added)
                'setto il nuovo codice
                For n1 = 0 To dtrChanges.Length - 1
                    ' Every row in Added state gets the code, so any other unsaved new row in the
                    ' table is given the same code and is checked along with the new one.
                    dtrChanges(n1)("tb_codmaim") = strCodAttRif

                Next

                ' On a conflict the new row is deleted. An Added row that is deleted is removed
                ' from the table outright, and the loop asks again with the retry message.
                If Not TestPreDuplica() Then

                    ' Se le condizioni non erano ok, butta via il tmporaneo e richiede il codice
                    dtrChanges(0).Delete()
                    strMsg = oApp.Tr(Me, 130130114508501573, "Codice già in uso. Riprovare con un codice diverso:")
                Else
                    Exit Do
                End If
            Loop

            ' prende i dati dal record vecchio, per ogni colonna scrive
            For n2 = 0 To dtrChanges.Length - 1
                For n1 = 0 To dsShared.Tables("TABMAIM").Columns.Count - 1
                    ' Copies every column by position, so the source row must have the same column
                    ' layout as TABMAIM. The copy also overwrites tb_codmaim with the source code,
                    ' which is why the new code is set again below.
                    dtrChanges(n2)(n1) = dtrTmpDupl(n1)
                Next
            Next
            For n1 = 0 To dtrChanges.Length - 1
                dtrChanges(n1)("tb_codmaim") = strCodAttRif

            Next

            ' The whole table is written. On success, AcceptChanges on the entire dataset commits
            ' every table in dsShared, not just the copied row.
            bSalvato = oCldMaim.ScriviTabellaSemplice(strDittaCorrente, "TABMAIM", dsShared.Tables("TABMAIM"))
            If bSalvato Then
                dsShared.AcceptChanges()
                bHasChanges = False

            End If
            Return bSalvato
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

End Class
