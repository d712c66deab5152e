' Prepares the SPTESTATE header table and manages the SPRIGHE rows table of a dataset. RigheApri
' wires the rows table's ColumnChanging and ColumnChanged events to two handlers. The handlers
' find per-column methods by reflection, named RigheBeforeColUpdate_ or RigheAfterColUpdate_
' followed by the lower-case column name, and call them. The before handler and after handler
' share strPrevCelValue so that a write that leaves a value unchanged skips the after logic, and
' both update bRigheHasChanges. Column validators reject a value by putting the current cell value
' back into ProposedValue and raising a remote event with a message. Other methods delete rows,
' check a row before saving, and undo edits on a row.
Imports SytaVan.CLN__STD
Imports System.Reflection

Imports System.Globalization.CultureInfo

Partial Public Class CLEEFSPES
    Inherits CLE__BASE
    'Varuabili (ambiente) private della classe
#Region " Variabili private della classe "

#End Region

#Region "TESTATE"

    ''' <summary>
    ''' Runs the header defaults step: values read from the database first, then fixed values for
    ''' the key and amount columns, so these assignments win over any database default for the same
    ''' column. They apply only to rows created after this call.
    ''' </summary>
    Public Overridable Sub TestateSetDefaultValue(ByRef ds As DataSet)

        Try
            'Default value dal db
            With oCldSpes
                ' Must come before the block below; swapping the order would let database defaults
                ' overwrite the values set here.
                .SetTableDefaultValueFromDB("SPTESTATE", ds)

                'Inizializzo le chiavi
                With ds.Tables("SPTESTATE")

                    ' The quadro column defaults to the class-level strQuadro, so new header rows
                    ' take the quadro current when this method ran.
                    CType(.Columns("spt_quadro"), DataColumn).DefaultValue = strQuadro
                    CType(.Columns("spt_statestnasc"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_statest"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_tipoconto"), DataColumn).DefaultValue = "C"
                    CType(.Columns("spt_conto"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_nolleas"), DataColumn).DefaultValue = " "
                    CType(.Columns("spt_imponibatt"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_impostaatt"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_ivanonespatt"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_impserv"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_imponibvaratt"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_impvaratt"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_imponibpass"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_impostapass"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_ivanonesppass"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_imponibvarpass"), DataColumn).DefaultValue = 0
                    CType(.Columns("spt_impvarpass"), DataColumn).DefaultValue = 0

                End With

            End With

        Catch objEx As Exception
            ' Every method here handles errors the same way: if GestErrorCallThrow is true the
            ' error is rethrown as an NTSException, otherwise it is sent to the caller as a remote
            ' event and execution continues after the Try block.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

#End Region

#Region "RIGHE"

    '****************************
    '     RIGHE
    '****************************

    Public Overridable Function RigheApri(ByRef ds As DataSet) As Boolean

        ' Opens the rows table: applies defaults, keeps the dataset for RigheRipristina, attaches
        ' the column triggers, and marks the current content as the baseline. The handlers are
        ' added on every call, so a second call on the same dataset makes each trigger run twice.
        Try
            ' assegno valori di default
            RigheSetDefaultValue(ds)
            ' RigheRipristina works on this reference, not on the dataset passed to it.
            dsRigheShared = ds

            'associo gli eventiongridcontentchanged, ridichiaro nuovamente anche l'accettachanges perchè le due tabelle sono collegate (anche se al momento non lo sono)

            AddHandler ds.Tables("SPRIGHE").ColumnChanging, AddressOf RigheBeforeColUpdate
            AddHandler ds.Tables("SPRIGHE").ColumnChanged, AddressOf RigheAfterColUpdate

            ' Commits defaults and loaded rows as Unchanged, so a later RejectChanges in
            ' RigheRipristina reverts only to this point.
            ds.Tables("SPRIGHE").AcceptChanges()
            bRigheHasChanges = False
            RigheApri = True
        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs after a column value is stored: marks the rows as changed, tells the caller which cell
    ''' changed, then calls the column-specific after method if the runtime type defines one.
    ''' </summary>
    Public Overridable Sub RigheAfterColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strFunzName As String
        Dim ocmd As MethodInfo

        ' Il Framework .Net chiama due volte il trigger column changed e changing
        ' Questo codice permette di eseguire solo una volta il contenuto del trigger
        ' xk riconosce la seconda chiamata

        Try
            ' Skips writes flagged by RigheBeforeColUpdate as unchanged. Example: setting sp_conto
            ' to its current value makes the before handler store "SP_CONTO;"; here IndexOf finds
            ' it at 0, Remove drops 9 characters (8 for the name plus the semicolon), the marker
            ' becomes empty and the method returns with no change recorded.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Return
            End If

            bRigheHasChanges = True
            ' Payload is table name and column name joined by "§", for example "SPRIGHE§sp_conto".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()


            ' propago l'evento alla riga
            e.Row.EndEdit()

            ' GetMethod matches by exact name, so a handler must be a public method named with the
            ' lower-case column name, such as RigheAfterColUpdate_sp_conto. Me.GetType() is the
            ' runtime type, so subclasses can add or override handlers.
            strFunzName = "RigheAfterColUpdate_" & e.Column.ColumnName.ToLower
            ocmd = Me.GetType().GetMethod(strFunzName)
            If Not ocmd Is Nothing Then
                ocmd.Invoke(Me, New Object() {sender, e})
            End If

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs before a column value is stored. When the proposed value equals the current one it
    ''' flags the column for the after handler and stops; otherwise it calls the column-specific
    ''' before method, which may change e.ProposedValue.
    ''' </summary>
    Public Overridable Sub RigheBeforeColUpdate(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strFunzName As String
        Dim ocmd As MethodInfo

        Try

            ' Il Framework .Net chiama due volte il trigger column changed e changing
            ' Questo codice permette di eseguire solo una volta il contenuto del trigger
            ' xk riconosce la seconda chiamata
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) = True Then
                ' Assigns rather than appends, so only the most recent unchanged column is
                ' remembered.
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Return
            End If

            ' Same naming rule as the after handler: "RigheBeforeColUpdate_" plus the lower-case
            ' column name.
            strFunzName = "RigheBeforeColUpdate_" & e.Column.ColumnName.ToLower
            ocmd = Me.GetType().GetMethod(strFunzName)
            If Not ocmd Is Nothing Then
                ocmd.Invoke(Me, New Object() {sender, e})
            End If

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#Region " Righe - gestione  colonna 'Conto' "

    ''' <summary>
    ''' Checks a new account number in three steps: it must not be zero, it must exist in ANAGRA for
    ''' the current company, and it must not have an_tipo "S". The first failing step puts the old
    ''' value back, shows a message and stops. If all pass, the account description is copied into
    ''' xx_descr1 on the same row.
    ''' </summary>
    Public Overridable Sub RigheBeforeColUpdate_sp_conto(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim dtbDati As New DataTable

        Try
            ' Controllo se non è a zero e se esiste in anagrafica
            With e.Row

                ' NTSCInt is applied to the proposed value, so an empty or zero entry fails here
                ' before any database lookup.
                If NTSCInt(e.ProposedValue) = 0 Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245900290527190, "Attenzione!" & vbCrLf & "Inserire un numero Conto valido.")))
                    Exit Sub
                End If

                If ocldBase.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", "", dtbDati, "", "", "") = False Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245900318721632, "Attenzione!" & vbCrLf & "Codice cliente/fornitore non corretto.")))
                    Exit Sub
                End If

                ' Reads row 0 of dtbDati; this runs only after ValCodiceDb returned True for the
                ' code.
                If NTSCStr(dtbDati.Rows(0)("an_tipo")) = "S" Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245900368254784, "Attenzione!" & vbCrLf & "Il Conto indicato non può far parte dei Sottoconti.")))
                    Exit Sub
                End If

                ' Compilo la descrizione del conto inserito
                .Item("xx_descr1") = NTSCStr(dtbDati.Rows(0)("an_descr1"))

            End With
        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every path, including the early Exit Sub cases, so the lookup table is
            ' always released.
            dtbDati.Clear()
            dtbDati.Dispose()
        End Try

    End Sub

#End Region

#Region " Righe - gestione  colonna 'Partita Iva' "

    ''' <summary>
    ''' Validates the VAT number and keeps sp_picfok in step with it. When both the VAT number and
    ''' the fiscal code are blank the row counts as valid. A non-numeric value is rejected and the
    ''' old value restored. A numeric value that fails CheckCfpi is still stored but sp_picfok
    ''' becomes "N". Blanking the VAT number while the fiscal code is filled leaves sp_picfok
    ''' unchanged.
    ''' </summary>
    Public Overridable Sub RigheBeforeColUpdate_sp_pariva(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            ' Nel caso in cui vuoto il campo l'aggiornamento non viene fatto
            If NTSCStr(e.ProposedValue).Trim = "" And _
                NTSCStr(e.Row("sp_codfis")).Trim = "" Then
                e.Row("sp_picfok") = "S"
                Exit Sub
            End If

            If NTSCStr(e.ProposedValue).Trim <> "" Then
                If Not IsNumeric(e.ProposedValue) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245961360133264, "Attenzione!" & vbCrLf & "La Partita Iva può contenere solo numeri.")))
                    Exit Sub
                End If

                ' Only the flag depends on this result; the proposed value is kept either way.
                If oApp.CheckCfpi(2, NTSCStr(e.ProposedValue)) Then
                    e.Row("sp_picfok") = "S"
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245961375435019, "Attenzione!" & vbCrLf & "Partita Iva non corretta.")))
                    e.Row("sp_picfok") = "N"
                End If
            End If

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#End Region

#Region " Righe - gestione  colonna 'Codice Fiscale' "

    ''' <summary>
    ''' Validates the fiscal code, stored in upper case. It is checked only when the VAT number is
    ''' blank; if a VAT number is present the code is accepted and sp_picfok is left alone. An
    ''' invalid code is stored with sp_picfok "N".
    ''' </summary>
    Public Overridable Sub RigheBeforeColUpdate_sp_codfis(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            ' Nel caso in cui vuoto il campo l'aggiornamento non viene fatto
            If NTSCStr(e.ProposedValue).Trim = "" And _
                NTSCStr(e.Row("sp_pariva")).Trim = "" Then
                e.Row("sp_picfok") = "S"
                Exit Sub
            End If

            If NTSCStr(e.ProposedValue).Trim <> "" Then
                ' Trasformo in maiuscolo
                e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper

                ' When a VAT number is present, that number decides sp_picfok, so the fiscal code
                ' is not checked.
                If NTSCStr(e.Row("sp_pariva")).Trim = "" Then
                    If oApp.CheckCfpi(3, NTSCStr(e.ProposedValue)) Then
                        e.Row("sp_picfok") = "S"
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130245960834746969, "Attenzione!" & vbCrLf & "Codice Fiscale non corretto.")))
                        e.Row("sp_picfok") = "N"
                    End If
                End If
            End If

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#End Region

#Region " Righe - gestione  colonna 'Tipo operazione' "

    ''' <summary>
    ''' Limits the operation type. "A" is refused when bModuloBL is False. Any other value is
    ''' refused when the active format is "B": strNuspFormato for a new record (bNew) and strFormato
    ''' otherwise. A refused value is replaced by the current cell value.
    ''' </summary>
    Public Overridable Sub RigheBeforeColUpdate_sp_tipopbl(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            If Not bModuloBL And NTSCStr(e.ProposedValue).Trim = "A" Then
                e.ProposedValue = e.Row("sp_tipopbl")
                ThrowRemoteEvent(New NTSEventArgs("", _
                                                    oApp.Tr(Me, 130250292741858016, "Attenzione!" & vbCrLf & "Il modulo Black List non è attivo o non fa parte dei moduli acquistati." & vbCrLf & "Selezionare un 'Tipo operazione' diverso.")))
                Exit Sub
            End If

            If NTSCStr(e.ProposedValue) <> "A" Then
                ' VB's And binds tighter than Or, so this reads (bNew And strNuspFormato = "B") Or
                ' (Not bNew And strFormato = "B").
                If bNew And strNuspFormato = "B" Or _
                    Not bNew And strFormato = "B" Then
                    e.ProposedValue = e.Row("sp_tipopbl")
                    ThrowRemoteEvent(New NTSEventArgs("", _
                                                        oApp.Tr(Me, 130810088126001344, "Attenzione!" & vbCrLf & "I dati estratti sono di tipo 'Analitico'." & vbCrLf & "Pertanto, per il quadro corrente NON è possibile indicare righe di tipo diverso da 'Black List'.")))
                    Exit Sub
                End If
            End If

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Deletes the first row whose sp_progr equals lProgr, scanning from the end, then commits.
    ''' After AcceptChanges the row is removed from the table, so RigheRipristina cannot bring it
    ''' back. No match still returns True. It uses dsShared, not the dsRigheShared kept by
    ''' RigheApri.
    ''' </summary>
    Public Overridable Function RigheCancella(ByVal lProgr As Integer) As Boolean

        Dim nCount As Integer


        Try
            ' Trova riga e procede all'eliminazione
            With dsShared.Tables("SPRIGHE")
                ' Walking backwards keeps the indexes of the rows not yet visited valid.
                For nCount = .Rows.Count - 1 To 0 Step -1
                    'se la riga non è  da eliminare la confronto
                    If NTSCInt(.Rows(nCount)("sp_progr")) = lProgr Then
                        .Rows(nCount).Delete()
                        Exit For
                    End If
                Next
                .AcceptChanges()
            End With

            RigheCancella = True

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Deletes every row of the given quadro and commits. The parameter hides the class field
    ''' strQuadro inside this function. Returns True even if no rows match.
    ''' </summary>
    Public Overridable Function RigheCancellaQuadro(ByVal strQuadro As String) As Boolean

        Dim nCount As Integer

        Try
            ' Trova riga e procede all'eliminazione

            With dsShared.Tables("SPRIGHE")
                For nCount = .Rows.Count - 1 To 0 Step -1
                    'se la riga non è  da eliminare la confronto
                    If NTSCStr(.Rows(nCount)("sp_quadro")) = strQuadro Then .Rows(nCount).Delete()
                Next
                .AcceptChanges()
            End With
            RigheCancellaQuadro = True

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks a row before it is saved. It returns False only for a manual BL row with a blank
    ''' sp_tipopbl, or after an error handled without rethrow. Manual rows in quadro BL, FN or SE
    ''' with sp_tipdoc "D" or "N" get a warning but still return True. Example: sp_insmanuale "S",
    ''' strQuadro "FN", sp_tipdoc "N" gives the second warning and True.
    ''' </summary>
    Public Overridable Function RighePreSalva(ByRef dtrT As DataRow) As Boolean

        Dim strTipod As String

        Try
            'Se entro qui è  perchè ho inserito un documento a mano 
            'Comunque se arrivo qui posso continuare. Ci passo solo nel caso di un inserimento manuale 
            'e se il tipo quadro è BL o FN o SE e il tipo documento è D o N
            If NTSCStr(dtrT("sp_insmanuale")) = "S" And strQuadro = "BL" And NTSCStr(dtrT("sp_tipopbl")).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130421087025302270, "Attenzione!" & vbCrLf & "Per il quadro corrente, indicare un 'Tipo documento' valido.")))
                Return False
            End If

            ' The checks below apply only to rows entered by hand.
            If NTSCStr(dtrT("sp_insmanuale")) <> "S" Then
                Return True
            End If
            Select Case strQuadro
                Case "BL", "FN", "SE"
                Case Else
                    Return True
            End Select
            strTipod = NTSCStr(dtrT("sp_tipdoc"))
            Select Case strTipod
                Case "D", "N"
                Case Else
                    Return True
            End Select

            ' In BL the warning appears only when the operation type is not "A"; in FN and SE it
            ' always appears.
            If strQuadro = "BL" Then
                If NTSCStr(dtrT("sp_tipopbl")) <> "A" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130366011365827647, "Attenzione!" & vbCrLf & "Per il quadro corrente, se il 'Tipo documento' è:" & vbCrLf & " . Nota di credito" & vbCrLf & " . Nota di addebito" & vbCrLf & "e il 'Tipo operazione' NON è" & vbCrLf & " . Black List" & vbCrLf & "Al salvataggio, la riga, sarà eliminata.")))
                End If
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130366013411863052, "Attenzione!" & vbCrLf & "Per il quadro corrente, se il 'Tipo documento' è:" & vbCrLf & " . Nota di credito" & vbCrLf & " . Nota di addebito" & vbCrLf & "Al salvataggio, la riga, sarà eliminata.")))
            End If
            Return True

        Catch objEx As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Set True by RigheAfterColUpdate; reset by RigheApri and RigheRipristina.
    ''' </summary>
    Public ReadOnly Property RigheRecordIsChanged() As Boolean
        Get
            Return bRigheHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Undoes the pending changes of one row, chosen by its position nRow among the rows that
    ''' strFilter selects, not by its position in the whole table. Any failure, such as nRow out of
    ''' range or an invalid filter, returns False without going through the usual error handling. It
    ''' clears bRigheHasChanges even when other rows still hold edits.
    ''' </summary>
    Public Overridable Function RigheRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean

        ' ripristina riga su cui è  posizionato il curosore
        Try
            dsRigheShared.Tables("SPRIGHE").Select(strFilter)(nRow).RejectChanges()
            bRigheHasChanges = False
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

End Class
