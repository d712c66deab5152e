' Collects SQL Server connection settings from the form, builds connection strings from them and
' hands the real work to oCleCrdb: checking the server, creating a database (with a linked server
' when the target server differs from the application's own), and listing and creating tables and
' views. dttCrdb is the shared list of tables and views; it is bound to grid grvCrdb through
' dcCrdb, and the focused-row handler reads its xx_ columns to set up the editors.
' SetVersioneDBTransito stores the database release in nReleaseMajor and nReleaseMinor, and
' AggiornaAllUltimaVersione passes those fields on as the current version. Nearly every method
' sends exceptions to GestError and then returns the type's default: False for Boolean, Nothing
' for a Dictionary or String. SalvaRecent and CaricaRecent persist the connection fields and panel
' sizes through oMenu.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports SytaVan.CLN__STD

Partial Public Class FRMECCRDB
    Inherits SytaVan.FRM__CHIL

    '------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function PreparaDictEstremiConnessione() As Dictionary(Of String, String)
        ' Builds the parameter set passed to oCleCrdb when listing or creating tables and views.
        ' The checkbox value is stored as the string form of the Boolean, and the database name
        ' and company filter are trimmed. If anything throws, the caller receives Nothing.
        Dim ret As New Dictionary(Of String, String)
        Try
            ret.Add("DatabaseSqlConn", CostruisciConnessioneDatabase(edDatabase.Text))
            ret.Add("DatabaseName", edDatabase.Text.Trim)
            ret.Add("SoloArticoliVisibiliDaECommerce", NTSCStr(ckSoloArticoliVisibiliDaECommerce.Checked))
            ret.Add("SoloDitta", edSoloDitta.Text.Trim)

            Return ret
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' Seeds every key that oCleCrdb.GetValoriDaMostrareInGUI is expected to fill, using empty
    ''' strings. SetVersioneDBTransito reads REL_MAJOR and REL_MINOR through the Dictionary indexer,
    ''' which throws if the key is absent, so these placeholders must stay.
    ''' </summary>
    Public Overridable Function PreparaDictValoriGUI() As Dictionary(Of String, String)
        Dim ret As New Dictionary(Of String, String)
        Try
            ret.Add("DatabaseSqlConn", CostruisciConnessioneDatabase(edDatabase.Text))
            ret.Add("SoloArticoliVisibiliDaECommerce", "")
            ret.Add("SoloDitta", "")
            ret.Add("REL_MINOR", "")
            ret.Add("REL_MAJOR", "")

            Return ret
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function CaricaTabelleViste() As Boolean
        ' Commits any edit still pending in the last control, so the current field values are
        ' used.
        Try
            Cursor.Current = Cursors.WaitCursor
            ValidaLastControl()
            ' Reloads the list only when it is missing, empty, or has no row flagged xx_exist =
            ' 'S'. Once at least one row exists, the current list and any selections made in it
            ' are kept.
            If dttCrdb Is Nothing OrElse dttCrdb.Rows.Count = 0 OrElse dttCrdb.Select("xx_exist = 'S'").Length = 0 Then
                If oCleCrdb.PreparaElencoTabelleViste(PreparaDictEstremiConnessione, dttCrdb) Then
                    ' Clearing both data sources before binding again makes the binding source and
                    ' grid rebuild from the refreshed table, even when dttCrdb is the same
                    ' instance as before.
                    dcCrdb.DataSource = Nothing
                    grCrdb.DataSource = Nothing

                    dcCrdb.DataSource = dttCrdb
                    grCrdb.DataSource = dcCrdb
                Else
                    ' A failed load blocks the caller from going on, hence the False return after
                    ' the message.
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130397111543236919, "L'elenco delle tabelle residenti/viste non è stato caricato. Impossibile procedere."))
                    Return False
                End If
            End If


            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function CreaTabelleViste() As Boolean
        ' ret starts as False, so a Nothing dttCrdb ends the method with False and no message.
        Dim ret As Boolean
        Dim strConnessione As String = ""
        Dim strBuildError As String = ""

        Dim dtrGridFocusedRow As DataRow = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor

            ValidaLastControl()

            If Not dttCrdb Is Nothing Then


                ' Marks all current row states as unchanged, so the only change left afterwards is
                ' the script copied into the focused row below.
                dttCrdb.AcceptChanges()

                dtrGridFocusedRow = grvCrdb.NTSGetCurrentDataRow()
                'ai dati fissi solo sulla riga selezionata
                If Not dtrGridFocusedRow Is Nothing Then
                    ' The Integer length is converted to Boolean, so any non-blank script counts
                    ' as True. A blank editor leaves the row's existing xx_script untouched.
                    If edScript.Text.Trim.Length Then
                        dtrGridFocusedRow("xx_script") = edScript.Text.Trim
                    End If
                End If

                strConnessione = CostruisciConnessioneDatabase(edDatabase.Text)

                ' strBuildError is filled by oCleCrdb with the build errors when creation fails.
                ret = oCleCrdb.CreaTabelleViste(PreparaDictEstremiConnessione, strBuildError)

                If ret Then
                    oApp.MsgBoxInfo("Le viste/tabelle selezionate sono state create tutte correttamente.")
                    ' Reads the release again after a successful build, so the caption shows the
                    ' new database version.
                    SetVersioneDBTransito()
                ElseIf strBuildError.Length Then
                    oApp.MsgBoxInfo(strBuildError)

                End If

            End If

            Return ret

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function CreaDatabase() As Boolean
        Dim ret As Boolean
        Dim strConnessione As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            ValidaLastControl()

            ' Database creation works against the server's master database, not the target one.
            strConnessione = CostruisciConnessioneDatabase("master")

            ' The case-insensitive comparison means that "SRV01\SQL" and "srv01\sql" count as the
            ' same server, so no linked server is created. Only a different server name needs a
            ' link, which uses the separate Business login and password.
            If Not edServerIstanza.Text.ToUpper.Equals(CType(oApp.Db, CLA__DBAS).ServerDB.ToUpper) Then
                If Not oCleCrdb.CreaLinkedServer(strConnessione, edBusLogin.Text, edBusPassword.Text) Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130407525647368571, "Non è stato possibile creare Linked Server. Le viste/tabelle non possono essere create."))
                    Return False
                End If
            End If

            ret = oCleCrdb.CreaDB(strConnessione, edDatabase.Text, _
                                   edMDF.Text, _
                                   edLDF.Text)

            If ret Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130396040923054969, "Il database è stato creato. Si può procedere alla creazione delle viste/tabelle."))
                ' After success the file and connection panels are locked, so the settings used to
                ' create the database cannot drift before the tables and views are built. A
                ' failure unlocks them for correction.
                pnFilesDF.Enabled = False
                pnEstremiConnessione.Enabled = False

            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 130396041065398719, "Non è stato possibile creare il database."))
                pnFilesDF.Enabled = True
                pnEstremiConnessione.Enabled = True

                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub SalvaRecent()
        ' Each value goes under BSECCRDB/RECENT. Windows authentication is stored as "1" or "0",
        ' which CaricaRecent turns back into a Boolean with CBool.
        Try
            'Salva le valori
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "Server", edServerIstanza.Text.Trim, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "ConnectTrusted", NTSCStr(IIf(opAutenticazioneWindows.Checked, 1, 0)), " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "Login", edLogin.Text.Trim, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "Password", edPassword.Text.Trim, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "Database", edDatabase.Text.Trim, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "ErrorBoxHeight", NTSCStr(edError.Size.Height), " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSECCRDB", "RECENT", ".", "GridWidth", NTSCStr(pnGrid.Size.Width), " ", "NS.", "...", "...")

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Sub CaricaRecent()
        ' Missing settings fall back to blank text and to SQL authentication ("0"). For the two
        ' sizes, the default is the control's current size, so an unsaved value leaves the layout
        ' unchanged; only the height of edError and the width of pnGrid are restored.
        Try
            'Carica il valore
            edServerIstanza.Text = oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "Server", "", " ", "")
            opAutenticazioneWindows.Checked = CBool(oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "ConnectTrusted", "0", " ", "0"))
            edLogin.Text = oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "Login", "", " ", "")
            edPassword.Text = oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "Password", "", " ", "")
            edDatabase.Text = oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "Database", "", " ", "")
            edError.Size = New Size(edError.Size.Width, NTSCInt(oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "ErrorBoxHeight", NTSCStr(edError.Size.Height), " ", NTSCStr(edError.Size.Height))))
            pnGrid.Size = New Size(NTSCInt(oMenu.GetSettingBus("BSECCRDB", "RECENT", ".", "GridWidth", NTSCStr(pnGrid.Size.Width), " ", NTSCStr(pnGrid.Size.Width))), pnGrid.Size.Height)
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Function SetVersioneDBTransito() As Dictionary(Of String, String)
        Dim dictProperties As Dictionary(Of String, String) = Nothing
        Try
            ' Starts from the placeholder set, which oCleCrdb fills in place with the values read
            ' from the database.
            dictProperties = PreparaDictValoriGUI()

            oCleCrdb.GetValoriDaMostrareInGUI(dictProperties)
            nReleaseMajor = NTSCInt(dictProperties("REL_MAJOR"))
            nReleaseMinor = NTSCInt(dictProperties("REL_MINOR"))
            ' For example, a major release of 3 and a minor release of 12 give the original
            ' caption followed by " - Vers. DB 3.12".
            Me.Text = strCaptionFormOriginale & oApp.Tr(Me, 130802184214868647, " - Vers. DB " & nReleaseMajor & "." & nReleaseMinor)
            Me.GctlSetVisEnab(tlbAggiornaDBTransito, False)

            Return dictProperties

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function


    Public Overridable Function AggiornaAllUltimaVersione(ByRef strInfo As String) As Boolean
        Dim ret As Boolean
        Try

            ' Passes the release last read by SetVersioneDBTransito as the starting version;
            ' strInfo is returned through ByRef for the caller to show.
            ret = oCleCrdb.AggiornaAllUltimaVersione(CostruisciConnessioneDatabase(edDatabase.Text), nReleaseMajor, nReleaseMinor, strInfo)


            Return ret
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function

    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function VerificaConnessioneAlServer(ByRef dttMasterData As DataTable) As Boolean
        Dim strConnessione As String = ""
        Try
            ' Server and database names are required for any authentication mode. A login and
            ' password are checked only when SQL authentication is selected.
            If edServerIstanza.Text.Trim.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130395398222677826, "Prima di procedere con la connessione al database è necessario indicare il nome del server."))
                Return False
            End If

            If edDatabase.Text.Trim.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130395399009502311, "Prima di procedere con la connessione al database è necessario indicare il nome del database."))
                Return False
            End If

            If opAutenticazioneIDPassword.Checked Then

                If edLogin.Text.Trim.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130407285194584571, "Prima di procedere con la connessione al server è necessario indicare l'utente."))
                    Return False
                End If
                If edPassword.Text.Trim.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130407285212865821, "Prima di procedere con la connessione al server è necessario indicare la password."))
                    Return False
                End If

            End If


            ' Connectivity is tested against master, so the check works even when the target
            ' database does not exist yet. dttMasterData is handed back through ByRef for
            ' SetDefaultDir and IsDatabaseEsiste.
            strConnessione = CostruisciConnessioneDatabase("master")

            ' A connection failure is shown to the user as the plain exception message and returns
            ' False, instead of going to GestError like other errors.
            Try
                dttMasterData = oCleCrdb.GetMasterData(strConnessione)
            Catch ex As Exception
                oApp.MsgBoxErr(ex.Message())
                Return False
            End Try

            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '----------------------------------------------------------------------------------------------------
    Public Overridable Function IsVersioneServerNonMinore2008() As Boolean
        Dim strConnessione As String = ""
        Try

            ' The version check runs on master, so it can happen before the target database
            ' exists.
            strConnessione = CostruisciConnessioneDatabase("master")
            If Not oCleCrdb.IsServerVersioNonMinore2008(strConnessione) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130396029781492469, "Non è possibile utilizzare questa procedura con SQL Server di versione inferiore 2008. Operazione anullata."))
                Return False
            End If
            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function SetDefaultDir(ByVal dttMasterData As DataTable) As Boolean
        Dim strDefaultDir As String = ""
        Try
            ' Takes the file path of the first master-data row, upper-cased, and removes the file
            ' name: "C:\Data\master.mdf" becomes "C:\DATA\". An empty table makes Rows(0) throw,
            ' which sends the error to GestError and returns False. A path without MASTER.MDF is
            ' kept whole.
            strDefaultDir = dttMasterData.Rows(0).Item("filename").ToString.ToUpper.Replace("MASTER.MDF", "")
            If Not strDefaultDir.Length = 0 Then
                edMDF.Text = strDefaultDir
                edLDF.Text = strDefaultDir
            End If
            ' Moves focus to the create command, the next step once the folders are filled in.
            cmdCrea.Focus()

            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function IsDatabaseEsiste(ByVal dttMasterData As DataTable) As Boolean
        Dim strDefaultDir As String
        strDefaultDir = ""
        Try
            ' The database name is quoted with CStrSQL inside a DataTable filter on the name
            ' column. Any matching row counts as an existing database. An error returns False,
            ' which is the same as "not found".
            If dttMasterData.Select("name = " & CStrSQL(edDatabase.Text)).Length = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function CostruisciConnessioneDatabase(ByVal strDatabasename As String) As String
        Dim StringaConnessione As String = ""
        Try
            ' With Windows authentication and server "SRV\INST", database "master" gives
            ' "Server=SRV\INST;Database=master;Trusted_Connection=Yes;LANGUAGE=us_english;APP=Business".
            ' Only the login and password go through QuotaValoreConnessione; the server and
            ' database text are inserted as typed.
            If opAutenticazioneWindows.Checked Then
                StringaConnessione = "Server=" & edServerIstanza.Text & ";Database=" & strDatabasename & _
                                     ";Trusted_Connection=Yes;LANGUAGE=us_english;APP=Business"
            Else
                StringaConnessione = "Server=" & edServerIstanza.Text & ";Database=" & strDatabasename & _
                                     ";UID=" & QuotaValoreConnessione(edLogin.Text) & ";pwd=" & QuotaValoreConnessione(edPassword.Text) & _
                                     ";LANGUAGE=us_english;APP=Business"
            End If

            Return StringaConnessione

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Private Function QuotaValoreConnessione(ByVal strValore As String) As String
        ' Values without ;, =, a double quote or an apostrophe are returned unchanged. Any other
        ' value is wrapped in double quotes with inner double quotes doubled: ab;c becomes "ab;c"
        ' and a"b becomes "a""b". This keeps such characters from splitting the connection-string
        ' pairs.
        If strValore.IndexOfAny(New Char() {";"c, "="c, """"c, "'"c}) < 0 Then Return strValore
        Return """" & strValore.Replace("""", """""") & """"
    End Function
    '------------------------------------------------------------------------------------------------------------------
    Public Overridable Function TestPreCrea() As Boolean
        Dim strConnessione As String = ""
        Try
            If edMDF.Text.Trim.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129793213866674654, "Directory per file .MDF obbligatorio."))
                Return False
            End If

            If edLDF.Text.Trim.Length = 0 Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129793213842630608, "Directory per file .LDF obbligatorio"))
                Return False
            End If

            ' Uses the same server comparison as CreaDatabase, so Business credentials are
            ' required exactly when a linked server will be created.
            If Not edServerIstanza.Text.ToUpper.Equals(CType(oApp.Db, CLA__DBAS).ServerDB.ToUpper) Then
                If edBusLogin.Text.Trim.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130407522230649821, "Prima di procedere con la creazione del database è necessario indicare l'utente per il Server Business (" & CType(oApp.Db, CLA__DBAS).ServerDB & ")."))
                    Return False
                End If
                If edBusPassword.Text.Trim.Length = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130407523382524821, "Prima di procedere con la creazione del database è necessario indicare la password per il Server Business (" & CType(oApp.Db, CLA__DBAS).ServerDB & ")."))
                    Return False
                End If
            End If

            strConnessione = CostruisciConnessioneDatabase("master")

            ' The permission check runs last, after all local field checks, because it needs a
            ' live connection to master.
            If Not oCleCrdb.CheckPermessiSqlServerUser(strConnessione) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129961634016000228, "L'utente di SQL Server non ha i permessi pre creare il database. Operazione annullata."))
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
    '----------------------------------------------------------------------------------
    Public Overridable Sub grvCrdb_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCrdb.NTSFocusedRowChanged

        Dim drw As DataRow = Nothing
        Try

            ' For rows with xx_vista = "N", the delete button is disabled directly. The selection
            ' column is disabled directly when the row already exists (xx_exist = "S") or is the
            ' releasex table; otherwise it goes through GctlSetVisEnab with False. For every other
            ' row, both controls go through GctlSetVisEnab with False.
            drw = grvCrdb.NTSGetCurrentDataRow
            If Not drw Is Nothing Then
                If NTSCStr(drw.Item("xx_vista")) = "N" Then
                    tlbElimina.Enabled = False
                    ' By De Morgan's law, this condition is xx_exist = "S" OrElse xx_tabella =
                    ' "releasex".
                    If Not (NTSCStr(drw.Item("xx_exist")) <> "S" AndAlso NTSCStr(drw.Item("xx_tabella")) <> "releasex") Then
                        xx_sel.Enabled = False
                    Else

                        GctlSetVisEnab(xx_sel, False)

                    End If

                Else
                    GctlSetVisEnab(tlbElimina, False)
                    GctlSetVisEnab(xx_sel, False)
                End If

                'sempre
                edScript.Text = NTSCStr(drw.Item("xx_script"))
                ' The script editor is disabled directly only for an existing row whose xx_vista
                ' is "N". Every other row passes it to GctlSetVisEnab with False.
                If NTSCStr(drw.Item("xx_vista")) = "N" AndAlso NTSCStr(drw.Item("xx_exist")) = "S" Then
                    edScript.Enabled = False
                Else

                    GctlSetVisEnab(edScript, False)

                End If

                ' Shows the error text stored on the row, so the last build error follows the
                ' focused row.
                edError.Text = NTSCStr(drw.Item("xx_errore"))


            End If

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub


End Class
