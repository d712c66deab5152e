' Collects the filter values from the form's editors and turns them into either a report selection
' formula or a set of properties on the oCleSchc entity. Stampa commits the last edit and calls
' RiempiTmpTable, then ComponiFormula, and hands the resulting formula to each report job returned
' by oMenu.ReportPEInit. StampaGriglia takes the same first steps, then calls PassaDatiBE and
' opens a FRMMGGRCF form on that same oCleSchc. RiempiTmpTable resets the CRM temporary table
' identified by oCleSchc.lIITtsubqcrm, which the formula can reference, so it must run before the
' formula is built. The remaining handlers run lookups for grid cells and articles, keep the
' series editor consistent with ckSerie and fill the document type combo; the article lookup
' stores strWhereArtico, which both print paths read.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGSCHC
    Inherits FRM__CHIL

#Region " Codice gestionale "

    ''' <summary>
    ''' Opens a lookup for the focused cell of grvCorpo. It asks the menu's CLELBMENU for the lookup
    ''' name tied to strCampo, seeds the lookup with the cell's current editing value, and writes
    ''' the chosen value back into the cell. It exits without a message when NTSFindControlForZoom
    ''' finds no control, and shows an error when no lookup name is found for the field.
    ''' </summary>
    Public Overridable Sub ApriZoomTabellaCorpo(ByRef strIn As String, ByVal strCampo As String)
        Dim oPATB As CLE__PATB
        Dim strNomeZoom As String
        Dim strEseguiMe As String

        Dim c As Control
        c = Me.NTSFindControlForZoom()
        If c Is Nothing Then Exit Sub

        oPATB = New CLE__PATB
        strNomeZoom = ""
        Try

            strNomeZoom = CType(oMenu.oCleComm, CLELBMENU).TrovaNomeZoomHlvl(strCampo)
            If strNomeZoom = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128655070404375000, "Zoom per campo |'" & strCampo & "'| non trovato (TrovaNomeZoomHlvl)"))
                Exit Sub
            End If

            ' The ZOOMHLVL lookup is set up by hand, with type MOVMAG and the field name as
            ' description. Every other lookup name is prepared by SetFastZoom from the current
            ' cell value.
            If strNomeZoom = "ZOOMHLVL" Then
                oPATB.strTipo = "MOVMAG"
                oPATB.strDescr = strCampo
                NTSZOOM.strIn = NTSCStr(CType(Me.grvCorpo, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMHLVL", Me.DittaCorrente, oPATB)
                ' Comparing against the editing value means the cell is written only when the
                ' lookup returned something different, so a cancelled or unchanged pick leaves it
                ' untouched.
                If NTSZOOM.strIn <> NTSCStr(CType(Me.grvCorpo, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue) Then
                    grvCorpo.SetFocusedValue(NTSZOOM.strIn)
                End If
            Else
                Me.SetFastZoom(NTSCStr(CType(Me.grvCorpo, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue), oPATB)
                NTSZOOM.strIn = NTSCStr(CType(Me.grvCorpo, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue)
                NTSZOOM.ZoomStrIn(strNomeZoom, Me.DittaCorrente, oPATB)
                If NTSZOOM.strIn <> NTSCStr(CType(Me.grvCorpo, DevExpress.XtraGrid.Views.Grid.GridView).EditingValue) Then
                    grvCorpo.SetFocusedValue(NTSZOOM.strIn)
                End If
            End If

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles whether xx_corponome can be edited, then returns focus to the body grid so typing
    ''' continues there.
    ''' </summary>
    Public Overridable Sub cmdCorpoLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCorpoLock.Click
        Try
            Me.xx_corponome.Enabled = Not Me.xx_corponome.Enabled
            grvCorpo.Focus()

        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Turns user search text into a pattern-matching string. An optional % is appended, then the
    ''' text goes through CStrSQL, and finally ? becomes _ and * becomes %. Example: "AB*" with
    ''' bApplicaPerc set loses its trailing *, becomes "AB%", and then goes through CStrSQL. "A?C*D"
    ''' with bApplicaPerc set keeps its inner *, becomes "A?C*D%", and ends as A_C%D%. On an
    ''' exception it returns the two-quote literal ''.
    ''' </summary>
    Public Overridable Function CampoTesto(ByVal strTesto As String, Optional ByVal bApplicaPerc As Boolean = False) As String
        Dim strAppoggioWhere As String
        Dim strAppoggio As String

        strAppoggioWhere = ""
        strAppoggio = ""
        Try

            If bApplicaPerc Then
                strAppoggio = "%"
            End If

            ' Only texts longer than one character lose a trailing *. A lone * is kept and becomes
            ' %, which matches anything.
            If strTesto.Length > 1 Then
                If strTesto.Substring(strTesto.Length - 1, 1) = "*" Then
                    strTesto = strTesto.Substring(0, strTesto.Length - 1)
                End If
            End If

            strAppoggioWhere = CStrSQL((strTesto & strAppoggio))
            ' The wildcard swap happens after CStrSQL, so it acts on the processed value. Any ? or
            ' * that CStrSQL leaves in place turns into a pattern character.
            strAppoggioWhere = strAppoggioWhere.Replace("?", "_").Replace("*", "%")
            CampoTesto = strAppoggioWhere

        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            CampoTesto = "''"
        End Try

    End Function

    ''' <summary>
    ''' Binds cbTipodoc to a fixed in-memory table of document types. The one-letter cod is what
    ''' SelectedValue returns, and Stampa and StampaGriglia pass it on as strTipodoc; val is the
    ''' text shown to the user.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim tbMame As DataTable = New DataTable

        Try
            tbMame.Columns.Add("cod", GetType(String))
            tbMame.Columns.Add("val", GetType(String))
            tbMame.Rows.Add(New Object() {"A", "Fatture Imm. emesse"})
            tbMame.Rows.Add(New Object() {"B", "D.D.T. emessi"})
            tbMame.Rows.Add(New Object() {"C", "Corrispettivi emessi"})
            tbMame.Rows.Add(New Object() {"E", "Note di addebito emesse"})
            tbMame.Rows.Add(New Object() {"F", "Ric. Fiscale emessa"})
            tbMame.Rows.Add(New Object() {"I", "Riemissione Ric. Fiscali"})
            tbMame.Rows.Add(New Object() {"J", "Note Accr. ricevute"})
            tbMame.Rows.Add(New Object() {"L", "Fatture Imm. ricevute"})
            tbMame.Rows.Add(New Object() {"M", "D.D.T. ricevuti"})
            tbMame.Rows.Add(New Object() {"N", "Note Accr. emessa"})
            tbMame.Rows.Add(New Object() {"S", "Fatt. Ric. Fisc. emessa"})
            tbMame.Rows.Add(New Object() {"T", "Carico da prod."})
            tbMame.Rows.Add(New Object() {"U", "Scarico da prod."})
            tbMame.Rows.Add(New Object() {"Z", "Bolle mov. interna"})
            ' Marks the added rows as unchanged before the table becomes the combo's data source.
            tbMame.AcceptChanges()

            Me.cbTipodoc.DataSource = tbMame
            cbTipodoc.DisplayMember = "val"
            cbTipodoc.ValueMember = "cod"

        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a selection formula in {TABLE.field} syntax into strWhere. It returns True only when
    ''' every step succeeds. On an exception the error is reported and the default False is
    ''' returned, which makes Stampa stop before any report is opened.
    ''' </summary>
    Public Overridable Function ComponiFormula(ByVal bTipodoc As Boolean, ByVal strTipodoc As String, _
                                               ByVal bClienti As Boolean, ByVal dtDadata As Date, ByVal dtAldata As Date, _
                                               ByVal lDamaga As Integer, ByVal lAlmaga As Integer, _
                                               ByVal lDaconto As Integer, ByVal lAlconto As Integer, _
                                               ByVal lDacomme As Integer, ByVal lAlcomme As Integer, _
                                               ByVal strSerie As String, ByVal lCausa As Integer, _
                                               ByVal lAgente As Integer, ByVal lAgente2 As Integer, ByVal lClifor As Integer, _
                                               ByRef strWhere As String) As Boolean
        Dim strAppoggioTipo As String
        Dim strAppoggioWhereTestata As String
        Dim strAppoggioWhereCorpo As String
        Dim strEseguiMe As String

        Try

            ' The ANAGRA.an_tipo filter is C when bClienti is set and F otherwise.
            If bClienti Then strAppoggioTipo = "C" Else strAppoggioTipo = "F"
            ' All ranges are inclusive. Numeric bounds are written unquoted, and only the start
            ' date's month and day are zero-padded: a day 5 of month 3 gives ",03,05" as the start
            ' but ",3,5" as the end. Both forms are ordinary integers inside Date(), so the range
            ' is the same.
            strWhere = "{KEYMAG.km_aammgg} In Date(" & dtDadata.Year & "," & dtDadata.Month.ToString("00") & "," & dtDadata.Day.ToString("00") & _
                            ") To Date(" & dtAldata.Year & "," & dtAldata.Month & "," & dtAldata.Day & _
                            ") And {KEYMAG.km_magaz} In " & lDamaga & " To " & lAlmaga & _
                            " And {KEYMAG.km_conto} In " & lDaconto & " To " & lAlconto & _
                            " And {KEYMAG.km_commeca} In " & lDacomme & " To " & lAlcomme & _
                            " And {ANAGRA.an_tipo} = " & CStrSQL(strAppoggioTipo) & " And {KEYMAG.codditt} = " & CStrSQL(DittaCorrente)

            ' The document type filter applies only when ckTipodoc is checked. The numeric filters
            ' that follow are added only when nonzero, so 0 in any of those editors means no
            ' filter.
            If bTipodoc Then strWhere = strWhere & " And {KEYMAG.km_tipork} = '" & strTipodoc & "'"
            ' An empty series adds no filter. A single space, which ckSerie and edSerie_Validated
            ' put into edSerie, is a real value and does filter.
            If strSerie <> "" Then strWhere = strWhere & " And {KEYMAG.km_serie} = '" & strSerie.Replace("'", "''") & "'"
            If lCausa <> 0 Then strWhere = strWhere & " And {KEYMAG.km_causale} = " & lCausa
            If lAgente <> 0 Then strWhere = strWhere & " And {TESTMAG.tm_codagen} = " & lAgente
            If lAgente2 <> 0 Then strWhere = strWhere & " And {TESTMAG.tm_codagen2} = " & lAgente2
            If lClifor <> 0 Then strWhere = strWhere & " And {ANAGRA.an_categ} = " & lClifor

            ' The extended header and body filters are requested with True here and with False in
            ' PassaDatiBE. The strings returned here are appended as they are.
            strAppoggioWhereTestata = Me.ComponiWhereTestataEstesi(True)
            strAppoggioWhereCorpo = Me.ComponiWhereCorpoEstesi(True)

            ' The article filter chosen in cmdSelartico_Click is not appended directly. It is
            ' handed to oCleSchc.TraduciWhereReport together with strWhere.
            If strWhereArtico <> "" Then
                oCleSchc.TraduciWhereReport(strWhereArtico, "ARTICO", strWhere)
            End If
            If strAppoggioWhereTestata <> "" Then strWhere = strWhere & strAppoggioWhereTestata
            If strAppoggioWhereCorpo <> "" Then strWhere = strWhere & strAppoggioWhereCorpo

            ' Visibility rules apply only for a CRM user with the CRM module active. Without bIs15
            ' a bracketed clause is added. If strAccvis is T, the clause allows all type-C rows.
            ' If strAccvis is P, it requires leads with le_coddest 0 and le_opinc equal to
            ' lCodorgaOperat. If strAccvis is C, le_opinc must be in the strRegvis list. Any other
            ' value keeps only the type-C and le_coddest checks. Example: P with bAmm False yields
            ' " And (({anagra.an_tipo} = 'C' And {leads.le_coddest} = 0 And {leads.le_opinc} = n)
            ' And {anagra.an_tipo} <> 'F')".
            If bModuloCrm And bIsCRMUser Then
                If Not oCleSchc.bIs15 Then
                    strWhere = strWhere & " And ("
                    If Not strAccvis = "T" Then
                        strWhere = strWhere & "({anagra.an_tipo} = 'C' And {leads.le_coddest} = 0"
                        Select Case strAccvis
                            Case "P"
                                strWhere = strWhere & " And {leads.le_opinc} = " & lCodorgaOperat
                            Case "C"
                                strWhere = strWhere & " And {leads.le_opinc} In [" & strRegvis & "]"
                        End Select
                        strWhere = strWhere & ")"
                    Else
                        strWhere = strWhere & " {anagra.an_tipo} = 'C'"
                    End If
                    ' For non-administrators type F rows are excluded. For administrators an Or
                    ' branch admits any row whose type is not C.
                    If Not bAmm Then
                        strWhere = strWhere & " And {anagra.an_tipo} <> 'F'"
                    Else
                        strWhere = strWhere & " Or {anagra.an_tipo} <> 'C'"
                    End If
                    strWhere = strWhere & ")"
                Else
                    ' With bIs15, visibility works differently. Rows must match the agent
                    ' nCodcageAccdito on either agent field, when that code is nonzero, and must
                    ' join to this instance's TTSUBQCRM rows.
                    If oCleSchc.nCodcageAccdito <> 0 Then
                        strWhere = strWhere & " And ({TESTMAG.tm_codagen} = " & oCleSchc.nCodcageAccdito & " Or {TESTMAG.tm_codagen2} = " & oCleSchc.nCodcageAccdito & ")"
                    End If

                    ' The temporary table is refilled here so the rows for lIITtsubqcrm exist when
                    ' the report applies the instid filter.
                    Me.RiempiTmpTable()
                    strWhere = strWhere & " And {TTSUBQCRM.instid} = " & oCleSchc.lIITtsubqcrm
                End If
            End If

            ComponiFormula = True

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Serves the grid path. It copies the same filters that ComponiFormula reads onto oCleSchc
    ''' instead of building a formula, and stores the account type as C or F. The extended filters
    ''' are requested with False. The strWhereArtico parameter hides the form field of the same
    ''' name; StampaGriglia passes that field in.
    ''' </summary>
    Public Overridable Sub PassaDatiBE(ByVal bTipodoc As Boolean, ByVal strTipodoc As String, _
                                       ByVal bClienti As Boolean, ByVal dtDadata As Date, ByVal dtAldata As Date, _
                                       ByVal lDamaga As Integer, ByVal lAlmaga As Integer, _
                                       ByVal lDaconto As Integer, ByVal lAlconto As Integer, _
                                       ByVal lDacomme As Integer, ByVal lAlcomme As Integer, _
                                       ByVal strSerie As String, ByVal lCausa As Integer, _
                                       ByVal lAgente As Integer, ByVal lAgente2 As Integer, ByVal lClifor As Integer, ByVal strWhereArtico As String)
        Try
            oCleSchc.bTipodoc = bTipodoc
            oCleSchc.strTipodoc = strTipodoc
            oCleSchc.dtDadata = dtDadata
            oCleSchc.dtAldata = dtAldata
            oCleSchc.lDamaga = lDamaga
            oCleSchc.lAlmaga = lAlmaga
            oCleSchc.lDaconto = lDaconto
            oCleSchc.lAlconto = lAlconto
            oCleSchc.lDacomme = lDacomme
            oCleSchc.lAlcomme = lAlcomme
            oCleSchc.strSerie = strSerie
            oCleSchc.lCausa = lCausa
            oCleSchc.lAgente = lAgente
            oCleSchc.lAgente2 = lAgente2
            oCleSchc.lClifor = lClifor
            oCleSchc.strWhereArtico = strWhereArtico
            oCleSchc.strWhereTestata = Me.ComponiWhereTestataEstesi(False)
            oCleSchc.strWhereCorpo = Me.ComponiWhereCorpoEstesi(False)
            If bClienti Then
                oCleSchc.strTipo = "C"
            Else
                oCleSchc.strTipo = "F"
            End If

        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' nDestin is handed to ReportPEInit as the output destination. Nothing is printed if
    ''' ComponiFormula returns False.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim strEseguiMe As String
        Dim lRetPE As Integer = 0
        Dim strFormula As String = ""
        Dim param As Object

        Try
            ' Commits the value still being edited, so the editors read below hold what the user
            ' typed.
            Me.ValidaLastControl()
            Me.RiempiTmpTable()
            If Not Me.ComponiFormula(CType(Me.ckTipodoc, DevExpress.XtraEditors.CheckEdit).Checked, Me.cbTipodoc.SelectedValue, CType(opClienti, DevExpress.XtraEditors.CheckEdit).Checked, _
                                NTSCDate(CType(Me.edDadata, DevExpress.XtraEditors.TextEdit).Text), NTSCDate(CType(Me.edAldata, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDamaga, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlmaga, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDaconto, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlconto, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDacomme, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlcomme, DevExpress.XtraEditors.TextEdit).Text), _
                                CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text, _
                                NTSCInt(CType(Me.edCausa, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edAgente, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAgente2, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edClifor, DevExpress.XtraEditors.TextEdit).Text), strFormula) Then Exit Sub

            ' Nothing means there are no report jobs to run. Otherwise the array has one column
            ' per job from index 1. In each column, row 0 is the job number and row 2 is the
            ' selection formula text, resolved against strFormula. Rows 3 to 12 hold formula
            ' names, and rows 13 to 22 hold their expressions.
            param = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGSCHC", "Reports1", " ", 0, nDestin, "BSMGSCHC.RPT", False, "Stampa/Visualizzazione schede clienti/fornitori", False)
            If param Is Nothing Then Exit Sub

            ' Column 0 is never processed. UBound on dimension 2 gives the last job column.
            For j As Integer = 1 To UBound(param, 2)

                lRetPE = Me.oMenu.PESetSelectionFormula(NTSCInt(param(0, j)), Me.CrpeResolveFormula(Me, CStr(param(2, j)), strFormula))
                ' DATA shows the date range exactly as typed in the two date editors.
                lRetPE = Me.oMenu.PESetFormula(NTSCInt(param(0, j)), "DATA", "'Dal : " & Me.edDadata.Text & " al : " & Me.edAldata.Text & "'")

                ' Names are paired with their expressions by adding 10: the name in row 5 takes
                ' its expression from row 15. Blank names are skipped.
                For i As Integer = 3 To 12
                    If Trim(CStr(param(i, j))) <> "" Then
                        lRetPE = Me.oMenu.PESetFormula(NTSCInt(param(0, j)), CStr(param(i, j)), Me.CrpeResolveFormula(Me, CStr(param(i + 10, j)), ""))
                    End If
                Next
                ' Each job runs only after its selection formula and all named formulas are set.
                lRetPE = Me.oMenu.ReportPEVai(NTSCInt(param(0, j)))

            Next

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Grid path. It takes the same first steps as Stampa, then passes the filters to oCleSchc and
    ''' opens FRMMGGRCF on that entity. The form also receives the strWhereCRM produced by
    ''' RiempiTmpTable. When oCallParams is set the form is always modal; otherwise tlbNoModal
    ''' decides.
    ''' </summary>
    Public Overridable Sub StampaGriglia()
        Dim strEseguiMe As String
        Dim oFRMMGGRCF As FRMMGGRCF = Nothing
        Try

            Me.ValidaLastControl()
            Me.RiempiTmpTable()
            PassaDatiBE(CType(Me.ckTipodoc, DevExpress.XtraEditors.CheckEdit).Checked, Me.cbTipodoc.SelectedValue, CType(opClienti, DevExpress.XtraEditors.CheckEdit).Checked, _
                                NTSCDate(CType(Me.edDadata, DevExpress.XtraEditors.TextEdit).Text), NTSCDate(CType(Me.edAldata, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDamaga, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlmaga, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDaconto, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlconto, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edDacomme, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAlcomme, DevExpress.XtraEditors.TextEdit).Text), _
                                CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text, _
                                NTSCInt(CType(Me.edCausa, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edAgente, DevExpress.XtraEditors.TextEdit).Text), NTSCInt(CType(Me.edAgente2, DevExpress.XtraEditors.TextEdit).Text), _
                                NTSCInt(CType(Me.edClifor, DevExpress.XtraEditors.TextEdit).Text), strWhereArtico)
            oFRMMGGRCF = CType(Me.NTSNewFormModal("FRMMGGRCF"), FRMMGGRCF)
            oFRMMGGRCF.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
            oFRMMGGRCF.InitEntity(Me.oCleSchc)
            oFRMMGGRCF.strGrcfWhereCRM = Me.oCleSchc.strWhereCRM
            If Not Me.oCallParams Is Nothing Then
                oFRMMGGRCF.bNoModal = False
            Else
                oFRMMGGRCF.bNoModal = Me.tlbNoModal.Checked
            End If
            If oFRMMGGRCF.bNoModal Then
                oFRMMGGRCF.Show()
            Else
                oFRMMGGRCF.ShowDialog()
            End If

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            ' Only a modal form is disposed, once ShowDialog has returned. A modeless form is
            ' still open after this method ends, so it is left alone.
            If Not oFRMMGGRCF Is Nothing Then
                If Not oFRMMGGRCF.bNoModal Then
                    oFRMMGGRCF.Dispose()
                    oFRMMGGRCF = Nothing
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the article lookup with an empty seed, grid view off and article type N. Unless the
    ''' lookup is cancelled, the trimmed strOut replaces strWhereArtico. A second selection
    ''' overwrites the first and never adds to it.
    ''' </summary>
    Public Overridable Sub cmdSelartico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NtsButton1.Click

        Dim oPATB As CLE__PATB
        Dim strEseguiMe As String

        oPATB = New CLE__PATB

        Try
            oPATB.bVisGriglia = False
            oPATB.strTipoArticolo = "N"
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", Me.DittaCorrente, oPATB)
            If oPATB.CANCELZOOM = False Then
                strWhereArtico = oPATB.strOut.Trim
            End If

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When checked, edSerie is passed to GctlSetVisEnab with False and set to a single space, so a
    ''' blank series becomes a real filter. When unchecked, the editor is disabled and emptied, so
    ''' ComponiFormula adds no series filter.
    ''' </summary>
    Public Overridable Sub ckSerie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSerie.CheckedChanged
        Dim strEseguiMe As String
        Try
            If CType(ckSerie, DevExpress.XtraEditors.CheckEdit).Checked Then
                GctlSetVisEnab(Me.edSerie, False)
                CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text = " "
            Else
                edSerie.Enabled = False
                CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text = ""
            End If

        Catch ex As Exception
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the series through TestSerieMaxLen and writes it back only if that changed it. While
    ''' ckSerie is checked, an empty series is turned back into a single space so the filter on a
    ''' blank series still applies.
    ''' </summary>
    Public Overridable Sub edSerie_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edSerie.Validated
        Dim strSerie As String = ""
        Try
            strSerie = TestSerieMaxLen(CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text, False)
            If strSerie <> CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text Then Me.edSerie.Text = strSerie
            If CType(Me.ckSerie, DevExpress.XtraEditors.CheckEdit).Checked And CType(Me.edSerie, DevExpress.XtraEditors.TextEdit).Text = "" Then Me.edSerie.Text = " "
        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears this instance's TTSUBQCRM rows only when all three hold: the CRM module is active,
    ''' the user is a CRM user, and bIs15 is set. If any one is false there is nothing to clear and
    ''' it returns True. On an exception it returns False.
    ''' </summary>
    Public Overridable Function SvuotaTmpTable() As Boolean
        Try
            If Not Me.bModuloCrm Or Not Me.bIsCRMUser Or Not Me.oCleSchc.bIs15 Then
                SvuotaTmpTable = True
                Exit Function
            End If
            oMenu.ResetTblInstId("TTSUBQCRM", False, oCleSchc.lIITtsubqcrm)

            SvuotaTmpTable = True

        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Resets strWhereCRM, empties the temporary table, then lets oCleSchc refill it and recompute
    ''' the CRM filter. Clearing first keeps rows from an earlier run with the same instance id out
    ''' of the new selection. StampaGriglia later passes the recomputed strWhereCRM to FRMMGGRCF.
    ''' </summary>
    Public Overridable Function RiempiTmpTable() As Boolean

        Try
            oCleSchc.strWhereCRM = ""

            Me.SvuotaTmpTable()

            Me.oCleSchc.RiempiTmpTable(Me.bModuloCrm, Me.bIsCRMUser)
            Me.oCleSchc.WhereCRM()

            RiempiTmpTable = True
        Catch ex As Exception
            Dim strEseguiMe As String
            strEseguiMe = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

End Class
