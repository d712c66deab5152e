' Sets up and drives a filter-and-print form: it captions its filter controls, opens its data and
' wires validation, applies optional caller parameters, and routes toolbar clicks to the printing
' and processing routines. Load runs CaricaCombo, InitControls, the sort setting, Apri and
' GctlSetRoules in that order, and only then attaches Valori_Validating to every value field. On
' first activation the caller's semicolon-separated parameters pick a print format from cbParstag.
' They are then copied into the enabled value fields whose configured column names match. Every
' handler catches its own exceptions and passes them to GestError.
#Region " Imports "

Imports System
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms

Imports SytaVan.CLN__STD

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars

#End Region

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

#Region "Procedure Proprieta' Form"

#Region " Inizializza controlli "

    ''' <summary>
    ''' Setup is bracketed by InitControlsBeginEndInit with False and then True. Toolbar glyphs come
    ''' first, then a translated caption for each filter control (15 value, operator and description
    ''' fields plus five subquery variants of each), then the "InitControls" script so it can
    ''' override anything set here.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim strScript As String
        InitControlsBeginEndInit(CType(Me, Control), False)
        Try
            Try

                ' Glyph paths are built from oApp.ChildImageDir inside their own Try, and the
                ' Catch is empty. Any failure while assigning images is skipped silently, and
                ' captioning continues.
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                tlbElabora.GlyphPath = oApp.ChildImageDir & "\elabora.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch exGlyph As Exception

            End Try
            'Customizza tooltip della MainToolBar con le traduzioni
            tlbMain.NTSSetToolTip()

            ' Each caption comes from oApp.Tr, keyed by the form and a numeric id, with the
            ' Italian text as the default.
            cbParstag.NTSSetParam(oApp.Tr(Me, 128327022446431230, "Formato di stampa"))

            ' Value and description editors receive oMenu in addition to the caption, while the
            ' operator combos at the next block get only the caption.
            edPz_Val15.NTSSetParam(oMenu, oApp.Tr(Me, 129077625239619140, "Valore Campo15"))
            edPz_Val14.NTSSetParam(oMenu, oApp.Tr(Me, 129077625252333984, "Valore Campo14"))
            edPz_Val13.NTSSetParam(oMenu, oApp.Tr(Me, 129077625263134765, "Valore Campo13"))
            edPz_Val12.NTSSetParam(oMenu, oApp.Tr(Me, 129077625272490234, "Valore Campo12"))
            edPz_Val11.NTSSetParam(oMenu, oApp.Tr(Me, 129077625281533203, "Valore Campo11"))
            edPz_Val10.NTSSetParam(oMenu, oApp.Tr(Me, 129077625291210937, "Valore Campo10"))
            edPz_Val9.NTSSetParam(oMenu, oApp.Tr(Me, 128327022451429534, "Valore Campo9"))
            edPz_Val8.NTSSetParam(oMenu, oApp.Tr(Me, 128327022451585731, "Valore Campo8"))
            edPz_Val7.NTSSetParam(oMenu, oApp.Tr(Me, 128327022451741928, "Valore Campo7"))
            edPz_Val6.NTSSetParam(oMenu, oApp.Tr(Me, 128327022451898125, "Valore Campo6"))
            edPz_Val5.NTSSetParam(oMenu, oApp.Tr(Me, 128327022447837003, "Valore Campo5"))
            edPz_Val4.NTSSetParam(oMenu, oApp.Tr(Me, 128327022447993200, "Valore Campo4"))
            edPz_Val3.NTSSetParam(oMenu, oApp.Tr(Me, 128327022448149397, "Valore Campo3"))
            edPz_Val2.NTSSetParam(oMenu, oApp.Tr(Me, 128327022448305594, "Valore Campo2"))
            edPz_Val1.NTSSetParam(oMenu, oApp.Tr(Me, 128327022448461791, "Valore Campo1"))
            edPz_Vals1.NTSSetParam(oMenu, oApp.Tr(Me, 130449871038806284, "Valore Campo 1 (Subquery)"))
            edPz_Vals2.NTSSetParam(oMenu, oApp.Tr(Me, 130449871055154072, "Valore Campo 2 (Subquery)"))
            edPz_Vals3.NTSSetParam(oMenu, oApp.Tr(Me, 130449871073503820, "Valore Campo 3 (Subquery)"))
            edPz_Vals4.NTSSetParam(oMenu, oApp.Tr(Me, 130449871098767671, "Valore Campo 4 (Subquery)"))
            edPz_Vals5.NTSSetParam(oMenu, oApp.Tr(Me, 130449871113797072, "Valore Campo 5 (Subquery)"))

            cbPz_Op15.NTSSetParam(oApp.Tr(Me, 129077624940341797, "Operatore15"))
            cbPz_Op14.NTSSetParam(oApp.Tr(Me, 129077624953779297, "Operatore14"))
            cbPz_Op13.NTSSetParam(oApp.Tr(Me, 129077624965859375, "Operatore13"))
            cbPz_Op12.NTSSetParam(oApp.Tr(Me, 129077624977773437, "Operatore12"))
            cbPz_Op11.NTSSetParam(oApp.Tr(Me, 129077624989296875, "Operatore11"))
            cbPz_Op10.NTSSetParam(oApp.Tr(Me, 129077624999619140, "Operatore10"))
            cbPz_Op9.NTSSetParam(oApp.Tr(Me, 128327022452210519, "Operatore9"))
            cbPz_Op8.NTSSetParam(oApp.Tr(Me, 128327022452366716, "Operatore8"))
            cbPz_Op7.NTSSetParam(oApp.Tr(Me, 128327022452522913, "Operatore7"))
            cbPz_Op6.NTSSetParam(oApp.Tr(Me, 128327022452679110, "Operatore6"))
            cbPz_Op5.NTSSetParam(oApp.Tr(Me, 128327022448617988, "Operatore5"))
            cbPz_Op4.NTSSetParam(oApp.Tr(Me, 128327022448774185, "Operatore4"))
            cbPz_Op3.NTSSetParam(oApp.Tr(Me, 128327022448930382, "Operatore3"))
            cbPz_Op2.NTSSetParam(oApp.Tr(Me, 128327022449086579, "Operatore2"))
            cbPz_Op1.NTSSetParam(oApp.Tr(Me, 128327022449242776, "Operatore1"))
            cbPz_Ops1.NTSSetParam(oApp.Tr(Me, 130449871405244269, "Operatore 1 (Subquery)"))
            cbPz_Ops2.NTSSetParam(oApp.Tr(Me, 130449871425967068, "Operatore 2 (Subquery)"))
            cbPz_Ops3.NTSSetParam(oApp.Tr(Me, 130449871441924214, "Operatore 3 (Subquery)"))
            cbPz_Ops4.NTSSetParam(oApp.Tr(Me, 130449871461553256, "Operatore 4 (Subquery)"))
            cbPz_Ops5.NTSSetParam(oApp.Tr(Me, 130449871478291657, "Operatore 5 (Subquery)"))

            ' Description fields and the two compact relational composition fields pass a third
            ' argument, 40 here and 255 for edPz_strOprel and edPz_strOprel2. The extended
            ' composition fields below pass none.
            edPz_Descam15.NTSSetParam(oMenu, oApp.Tr(Me, 129077624629570312, "Descrizione Campo15"), 40)
            edPz_Descam14.NTSSetParam(oMenu, oApp.Tr(Me, 129077624638125000, "Descrizione Campo14"), 40)
            edPz_Descam13.NTSSetParam(oMenu, oApp.Tr(Me, 129077624651572265, "Descrizione Campo13"), 40)
            edPz_Descam12.NTSSetParam(oMenu, oApp.Tr(Me, 129077624665166015, "Descrizione Campo12"), 40)
            edPz_Descam11.NTSSetParam(oMenu, oApp.Tr(Me, 129077624678359375, "Descrizione Campo11"), 40)
            edPz_Descam10.NTSSetParam(oMenu, oApp.Tr(Me, 129077624691308593, "Descrizione Campo10"), 40)
            edPz_Descam9.NTSSetParam(oMenu, oApp.Tr(Me, 128327022453147701, "Descrizione Campo9"), 40)
            edPz_Descam8.NTSSetParam(oMenu, oApp.Tr(Me, 128327022453303898, "Descrizione Campo8"), 40)
            edPz_Descam7.NTSSetParam(oMenu, oApp.Tr(Me, 128327022453460095, "Descrizione Campo7"), 40)
            edPz_Descam6.NTSSetParam(oMenu, oApp.Tr(Me, 128327022453616292, "Descrizione Campo6"), 40)
            edPz_Descam5.NTSSetParam(oMenu, oApp.Tr(Me, 128327022449555170, "Descrizione Campo5"), 40)
            edPz_Descam4.NTSSetParam(oMenu, oApp.Tr(Me, 128327022449711367, "Descrizione Campo4"), 40)
            edPz_Descam3.NTSSetParam(oMenu, oApp.Tr(Me, 128327022449867564, "Descrizione Campo3"), 40)
            edPz_Descam2.NTSSetParam(oMenu, oApp.Tr(Me, 128327022450023761, "Descrizione Campo2"), 40)
            edPz_Descam1.NTSSetParam(oMenu, oApp.Tr(Me, 128327022450179958, "Descrizione Campo1"), 40)
            edPz_Descams1.NTSSetParam(oMenu, oApp.Tr(Me, 130449871773000586, "Descrizione Campo 1 (Subquery)"), 40)
            edPz_Descams2.NTSSetParam(oMenu, oApp.Tr(Me, 130449871788176477, "Descrizione Campo 2 (Subquery)"), 40)
            edPz_Descams3.NTSSetParam(oMenu, oApp.Tr(Me, 130449871801555479, "Descrizione Campo 3 (Subquery)"), 40)
            edPz_Descams4.NTSSetParam(oMenu, oApp.Tr(Me, 130449871818528254, "Descrizione Campo 4 (Subquery)"), 40)
            edPz_Descams5.NTSSetParam(oMenu, oApp.Tr(Me, 130449871833157264, "Descrizione Campo 5 (Subquery)"), 40)

            edPz_strOprel.NTSSetParam(oMenu, oApp.Tr(Me, 128735677152396035, "Composizione relazionale filtri ridotta"), 255)
            edPz_strOprel2.NTSSetParam(oMenu, oApp.Tr(Me, 130449871973998029, "Composizione relazionale filtri ridotta (Subquery)"), 255)
            edDisplayfiltri.NTSSetParam(oMenu, oApp.Tr(Me, 128327022453772489, "Composizione relazionale filtri estesa"))
            edDisplayfiltriS.NTSSetParam(oMenu, oApp.Tr(Me, 130449874015905651, "Composizione relazionale filtri estesa (Subquery)"))

            ' Imposta proprieta tramite script
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            ' Any exception from captioning or the script is handed to GestError with
            ' oApp.InfoError and oApp.ErrorLogFile instead of propagating out of Load.
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

        ' This call sits outside the Try, so the end of the init bracket runs even when setup has
        ' thrown.
        InitControlsBeginEndInit(CType(Me, Control), True)

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Company data is read first, then any caller parameters are applied. The cbParstag handler
    ''' runs at the end in every case, including when oCallParams is Nothing.
    ''' </summary>
    Public Overridable Sub FRM__SPAR_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        Dim i As Integer = 0
        Dim strColumn As String = ""

        Try

            LeggiDatiDitta()

            If Not oCallParams Is Nothing Then

                ' Parameter positions used here are 1 for the print format, 2 for a value matched
                ' to "_conto" columns, 3 to "_codart" and 4 to "_fase"; position 0 is not read.
                ' For example, "x;F1;1001;ART7;3" selects F1 and puts 1001, ART7 and 3 into the
                ' matching fields. A string with fewer than five parts throws
                ' IndexOutOfRangeException, which is caught below.
                Dim arCriteri() As String = oCallParams.strParam.Split(";"c)

                ' Selection is by value. If no entry has that value, SelectedIndex stays -1 and
                ' the Else branch falls back to the first entry.
                cbParstag.SelectedValue = arCriteri(1)

                If cbParstag.SelectedIndex > -1 Then

                    ' The handler is invoked directly before the loops so its work is done before
                    ' they read column names from the PARSTAG row at dcSpar.Position.
                    cbParstag_SelectedIndexChanged(Me, Nothing)


                    ' A value converting to 0 leaves the account fields untouched.
                    If NTSCInt(arCriteri(2)) <> 0 Then

                        For i = 1 To 15

                            ' Field i on pnPag1 is paired with column Pz_Column i of the current
                            ' PARSTAG row. The match is a lowercase substring test, so several
                            ' fields can receive the same value, and disabled fields keep their
                            ' text.
                            strColumn = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column" & i.ToString))

                            If strColumn.ToLower.Contains("_conto") Then

                                If pnPag1.Controls("edPz_Val" & i.ToString).Enabled Then

                                    pnPag1.Controls("edPz_Val" & i.ToString).Text = arCriteri(2)

                                End If

                            End If

                        Next


                    End If

                    ' The article code is compared as trimmed text, not converted to a number, so
                    ' alphanumeric codes pass. Only a blank value or a literal "0" skips it.
                    If arCriteri(3).Trim <> "" AndAlso arCriteri(3).Trim <> "0" Then

                        For i = 1 To 15

                            strColumn = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column" & i.ToString))

                            If strColumn.ToLower.Contains("_codart") Then

                                If pnPag1.Controls("edPz_Val" & i.ToString).Enabled Then

                                    pnPag1.Controls("edPz_Val" & i.ToString).Text = arCriteri(3)

                                End If

                            End If

                        Next


                    End If

                    ' Like the account, the phase value is skipped when it converts to 0.
                    If NTSCInt(arCriteri(4)) <> 0 Then

                        For i = 1 To 15

                            strColumn = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position)("Pz_Column" & i.ToString))

                            If strColumn.ToLower.Contains("_fase") Then

                                If pnPag1.Controls("edPz_Val" & i.ToString).Enabled Then

                                    pnPag1.Controls("edPz_Val" & i.ToString).Text = arCriteri(4)

                                End If

                            End If

                        Next


                    End If

                Else

                    ' Falls back to the first print format when the requested one is not in the
                    ' list.
                    cbParstag.SelectedIndex = 0

                End If

            End If

            ' This runs on every path, so with caller parameters the handler runs a second time,
            ' after the value fields have been filled.
            cbParstag_SelectedIndexChanged(Me, Nothing)


        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

    ''' <summary>
    ''' CaricaCombo runs before InitControls, and both run before Apri and GctlSetRoules. Validation
    ''' handlers are attached last, after all of these.
    ''' </summary>
    Public Overridable Sub FRM__SPAR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            CaricaCombo()

            InitControls()

            ' The "OrderByDesc" setting defaults to "0". CBool turns the string "0" into False and
            ' "1" into True.
            tlbOrderByDescr.Down = CBool(oMenu.GetSettingBus("BS--SPAR", "RECENT", ".", "OrderByDesc", "0", "", "0"))

            Apri()

            GctlSetRoules()


            ' All 15 value fields and the five subquery value fields share Valori_Validating. They
            ' are attached with AddHandler here rather than with Handles clauses.
            AddHandler edPz_Val1.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val2.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val3.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val4.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val5.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val6.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val7.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val8.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val9.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val10.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val11.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val12.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val13.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val14.Validating, AddressOf Valori_Validating
            AddHandler edPz_Val15.Validating, AddressOf Valori_Validating


            ' The subquery value fields use the same validation handler as the main fields.
            AddHandler edPz_Vals1.Validating, AddressOf Valori_Validating
            AddHandler edPz_Vals2.Validating, AddressOf Valori_Validating
            AddHandler edPz_Vals3.Validating, AddressOf Valori_Validating
            AddHandler edPz_Vals4.Validating, AddressOf Valori_Validating
            AddHandler edPz_Vals5.Validating, AddressOf Valori_Validating


        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

    ''' <summary>
    ''' The print button calls Stampa with 1. Errors are caught here so they go to GestError instead
    ''' of leaving the toolbar event.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick

        Try

            Stampa(1)

        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

    ''' <summary>
    ''' The screen-print button calls the same Stampa routine with 0, with the same error handling.
    ''' </summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick

        Try

            Stampa(0)

        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub


    ''' <summary>
    ''' Grid printing goes to StampaGriglia and takes no argument.
    ''' </summary>
    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick

        Try

            StampaGriglia()

        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

    ''' <summary>
    ''' Processing is delegated entirely to Elabora, and any exception it throws is reported through
    ''' GestError.
    ''' </summary>
    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick

        Try

            Elabora()

        Catch ex As Exception

            Dim strScript As String
            strScript = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Sub

End Class
