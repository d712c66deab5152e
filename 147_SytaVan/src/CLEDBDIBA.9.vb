' Column-change handlers check a proposed code or time before it is stored in a row. A code
' handler treats zero as "no code": it stores 0 and blanks the paired xx_ description column.
' Otherwise it looks the code up with oCldDiba.ValCodiceDb in a named table and, on success,
' copies the description it returns into that xx_ column. On failure it puts the row's current
' value back as the proposed value and sends a message through ThrowRemoteEvent. The time handlers
' turn an xx_ time typed by the user into its dd_ column, and use the shared bAttrez and bEsec
' flags so that paired columns can update each other.
Imports SytaVan.CLN__STD

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

    ''' <summary>
    ''' Checks the work-centre code. When the item also has phase management, it copies the centre's
    ''' third-party warehouse into dd_magcent and shows that warehouse's description in xx_magcent.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_codcent(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValCliFor As String = ""
        Dim dt As New DataTable
        Dim bGestFasi As Boolean
        Dim strDescMag As String = ""
        Try
            ' Unlike the other code handlers, zero here raises a message, but the row is still set
            ' to 0 with a blank description rather than keeping its old value.
            If NTSCInt(e.ProposedValue) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787519164832360, "Cod. centro obbligatorio.")))
                e.ProposedValue = 0
                e.Row("xx_codcent") = ""
                Exit Sub
            End If
            ' Reads the item (strDibaCoddb) from ARTICO into dt only to find out whether
            ' ar_gesfasi is "S". The result just sets bGestFasi; if the lookup fails, bGestFasi
            ' stays False.
            If oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", , dt) Then
                If NTSCStr(dt.Rows(0).Item("ar_gesfasi")) = "S" Then
                    bGestFasi = True
                End If
            End If
            ' This call fills the same dt again, so from here on dt.Rows(0) is the TABCENT row,
            ' and its tb_magterz field is read below.
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCENT", "N", strValCliFor, dt) Then
                ' Putting back the value the column already holds turns the change into a no-op
                ' without throwing, so the row keeps its earlier valid code.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788163096256991, "Cod. centro inesistente.")))
                Exit Sub
            End If
            e.Row("xx_codcent") = strValCliFor
            ' VB's And evaluates both operands, so tb_magterz is read from the TABCENT row even
            ' when bGestFasi is False. The warehouse is only copied when both conditions hold.
            If bGestFasi And NTSCInt(dt.Rows(0).Item("tb_magterz")) <> 0 Then
                ' dd_magcent is written before the warehouse is checked. If the TABMAGA lookup
                ' fails, only the centre code is reverted and this assignment stays.
                e.Row("dd_magcent") = dt.Rows(0).Item("tb_magterz")
                If Not oCldDiba.ValCodiceDb(NTSCStr(dt.Rows(0).Item("tb_magterz")), strDittaCorrente, "TABMAGA", "N", strDescMag) Then
                    e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787543571627434, "Il magazzino terzista associato al centro di lavoro indicato è inesistente.")))
                    Exit Sub
                End If
                ' The warehouse is written again as an integer, together with the description
                ' returned by the TABMAGA lookup.
                e.Row("dd_magcent") = NTSCInt(dt.Rows(0).Item("tb_magterz"))
                e.Row("xx_magcent") = strDescMag
            End If
        Catch Err As Exception
            ' GestErrorCallThrow decides how the error is reported: it is either wrapped in an
            ' NTSException and thrown out of the column-change event, or only reported as a
            ' message while the proposed value goes through.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Customer code: looked up in ANAGRA, with its description going to xx_ddcoclie. Zero clears
    ''' the code without any message.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_coclie(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValCliFor As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_ddcoclie") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strValCliFor) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787521310735320, "Cod. cliente inesistente.")))
                Exit Sub
            End If
            e.Row("xx_ddcoclie") = strValCliFor
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Order (commessa) code: looked up in COMMESS, with its description going to xx_ddcommeca.
    ''' Zero clears the code.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_commeca(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValCliFor As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_ddcommeca") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "COMMESS", "N", strValCliFor) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787521438448760, "Cod. commessa inesistente.")))
                Exit Sub
            End If
            e.Row("xx_ddcommeca") = strValCliFor
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks a warehouse code against TABMAGA. The dd_codcent handler fills the same xx_magcent
    ''' column when it copies a warehouse from the work centre.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_magcent(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValCliFor As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_magcent") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABMAGA", "N", strValCliFor) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787522048409400, "Cod. magazzino inesistente.")))
                Exit Sub
            End If
            e.Row("xx_magcent") = strValCliFor
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Second warehouse code, also checked against TABMAGA. Only the description column
    ''' (xx_magtran) and the message text differ from the dd_magcent handler.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_magtran(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValCliFor As String = ""
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_magtran") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABMAGA", "N", strValCliFor) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787523014623320, "Cod. magazzino ulteriore inesistente.")))
                Exit Sub
            End If
            e.Row("xx_magtran") = strValCliFor
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Code lookups in CONFPROC must pass two checks: the record must exist, and then its
    ''' pr_context and pr_tipo fields must suit this column.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_fvallegame(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValFoAn As String = ""
        Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_ddfvallegame") = ""

                Exit Sub
            End If
            ' dt is passed here so that the found CONFPROC row can be checked below. If the lookup
            ' succeeds, dt.Rows(0) is that record.
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CONFPROC", "N", strValFoAn, dt) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787523504061240, "Cod. Funz. prelievo fase inesistente.")))
                Exit Sub
            End If

            ' Accepted only when pr_context is "A" and pr_tipo is not "E". For example, context
            ' "A" with type "E" is rejected, and so is any other context. A rejected value is
            ' reverted just like a code that does not exist.
            If NTSCStr(dt.Rows(0).Item("pr_context")) <> "A" Or NTSCStr(dt.Rows(0).Item("pr_tipo")) = "E" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787550665423696, "Cod. Funz. prelievo fase non valido.")))
                Exit Sub
            End If
            e.Row("xx_ddfvallegame") = strValFoAn
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same two-step CONFPROC check as above, but here the record's pr_context must be "C"; pr_tipo
    ''' is not looked at.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_fdesnote(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValFoAn As String = ""
        Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_fdesnote") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CONFPROC", "N", strValFoAn, dt) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787525849024032, "Cod. Form./Funz. determ. note inesistente.")))
                Exit Sub
            End If

            ' A CONFPROC record that exists but has another context is reverted with a "non
            ' valido" message instead of the "inesistente" one.
            If NTSCStr(dt.Rows(0).Item("pr_context")) <> "C" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787552096341688, "Cod. Form./Funz. determ. note non valido.")))
                Exit Sub
            End If
            e.Row("xx_fdesnote") = strValFoAn
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' CONFPROC check that requires pr_context "G". The dd_ftempese handler below uses the same
    ''' context.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_ftempatt(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValFoAn As String = ""
        Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_ftempatt") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CONFPROC", "N", strValFoAn, dt) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128788163224416655, "Cod. Form./Funz. tempo attr. inesistente.")))
                Exit Sub
            End If

            If NTSCStr(dt.Rows(0).Item("pr_context")) <> "G" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787552958236918, "Cod. Form./Funz. tempo attr. non valido.")))
                Exit Sub
            End If
            e.Row("xx_ftempatt") = strValFoAn
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same CONFPROC check as dd_ftempatt (context "G"), but it writes to xx_ftempese and has its
    ''' own messages.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_dd_ftempese(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strValFoAn As String = ""
        Dim dt As New DataTable
        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("xx_ftempese") = ""

                Exit Sub
            End If
            If Not oCldDiba.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CONFPROC", "N", strValFoAn, dt) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787527212373520, "Cod. Form./Funz. tempo esec. inesistente.")))
                Exit Sub
            End If

            If NTSCStr(dt.Rows(0).Item("pr_context")) <> "G" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128787553397701902, "Cod. Form./Funz. tempo esec. non valido.")))
                Exit Sub
            End If
            e.Row("xx_ftempese") = strValFoAn
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Reads the typed time string with ConvOraStrDbl, converts it with ConvOra60Ora100 rounded to
    ''' oApp.NDecSuTempiDiba decimals, and stores the result in dd_temptra. The xx_ column keeps
    ''' whatever was typed.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_ttrans(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("dd_temptra") = ConvOra60Ora100(ConvOraStrDbl(e.ProposedValue.ToString), oApp.NDecSuTempiDiba)

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub


    ''' <summary>
    ''' Sets dd_tempatt from the typed time and also refreshes its minutes form in xx_tattrezmin.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_tattrez(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bAttrez = True
            e.Row("dd_tempatt") = ConvOra60Ora100(ConvOraStrDbl(e.ProposedValue.ToString), oApp.NDecSuTempiDiba)
            ' The minutes form comes from the proposed value read directly as a decimal through
            ' ConvOra100MinStr. It is not built from the converted dd_tempatt.
            e.Row("xx_tattrezmin") = ConvOra100MinStr(NTSCDec(e.ProposedValue.ToString))
            ' If one of the steps above throws, control jumps to the Catch, so this reset is not
            ' reached and bAttrez stays True.
            bAttrez = False
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as xx_tattrez, but for the execution time: dd_tempese, xx_tesecmin and the
    ''' bEsec flag.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_tesec(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            bEsec = True
            e.Row("dd_tempese") = ConvOra60Ora100(ConvOraStrDbl(e.ProposedValue.ToString), oApp.NDecSuTempiDiba)
            e.Row("xx_tesecmin") = ConvOra100MinStr(NTSCDec(e.ProposedValue.ToString))
            bEsec = False
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Single conversion into dd_tempattmo, with no paired minutes column and no guard flag.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_tattmo(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("dd_tempattmo") = ConvOra60Ora100(ConvOraStrDbl(e.ProposedValue.ToString), oApp.NDecSuTempiDiba)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Single conversion into dd_tempesemo, with no paired minutes column and no guard flag.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_tesecmo(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            e.Row("dd_tempesemo") = ConvOra60Ora100(ConvOraStrDbl(e.ProposedValue.ToString), oApp.NDecSuTempiDiba)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Takes a time entered in minutes and updates both dd_tempatt and xx_tattrez from it.
    ''' </summary>
    Public Overridable Sub CicliBeforeColUpdate_xx_tattrezmin(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            ' This handler does nothing while bAttrez is set, that is, while the xx_tattrez
            ' handler is the one writing this column.
            If bAttrez Then Exit Sub
            ' dd_tempatt is computed from the xx_tattrez value the row holds now, before the next
            ' line replaces it with the converted minutes. It does not use the new proposed value.
            e.Row("dd_tempatt") = ConvOra60Ora100(ConvOraStrDbl(NTSCStr(e.Row("xx_tattrez"))), oApp.NDecSuTempiDiba)
            ' ConvMinOra60 turns the proposed minutes into the xx_tattrez time form. bAttrez is
            ' not set here, so this write can start the xx_tattrez handler, which in turn writes
            ' xx_tattrezmin again.
            e.Row("xx_tattrez") = ConvMinOra60(NTSCDec(e.ProposedValue))
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

End Class
