' Wraps a DevExpress pivot grid (pvPivotGrid) in a user control that builds its fields from type
' codes, binds them to the DWAREHE table, and then exports, prints and reads back what the grid
' shows. NTSSetParam must run first: it links the control to its parent form, creates the
' CLEXXPIVT entity and applies the look and feel. Fields are created into listPivot, configured by
' index with NTSSetVarPivotGridField, and only then added to the grid, so listPivot and
' pvPivotGrid.Fields are expected to hold the same field objects in the same order. Each field
' carries an oTag whose type code (N, S, D, UN, US, UD, UNS, UNT, UNV, UNC, UNR) decides its
' formatting, its unbound expression, the areas it may move to and whether its values are
' percentages. Grid events set bPivotHasChanges, pass double clicks and data-area requests to the
' entity or the parent form, and rewrite field references in user-edited formulas.
Imports BEXXPIVT
Imports BE__APP
Imports BE__FRWK
Imports BE__MENU
Imports BE__STD
Imports BN__STD
Imports System.Windows.Forms

Imports System.Collections.Generic

Imports DevExpress.Utils

Imports DevExpress.XtraPivotGrid


Partial Public Class NTSXXPIVT
    Inherits NTSUserControl


    ''' <summary>
    ''' Entity created in NTSSetParam. The double-click handler and every export method call its
    ''' hooks, so they only work after NTSSetParam has created it and its Init has succeeded.
    ''' </summary>
    Public oClePivt As CLEXXPIVT
    ''' <summary>
    ''' Call parameters handed in by NTSSetParam and kept as received.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Parent form found by NTSSetParam through FindForm. GestisciEventiEntity forwards to it, so
    ''' it must be set before the entity or the grid raise any event.
    ''' </summary>
    Public oParent As FRM__CHIL = Nothing


    ''' <summary>
    ''' Forwards events from the entity's RemoteEvent and the data-area request built in
    ''' pvPivotGrid_FieldAreaChanging to the parent form. Because e is ByRef, the parent can fill
    ''' RetValue and the caller reads it back. Any exception, including a Nothing oParent, is logged
    ''' through GestError and not rethrown.
    ''' </summary>
    Public Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim c As System.Windows.Forms.Control = Nothing
        Try
            oParent.GestisciEventiEntity(sender, e)

        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Called before NTSSetParam, so neither the entity nor oApp exist yet.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MinimumSize = Me.Size

    End Sub

    ''' <summary>
    ''' Source data set. It must contain a table named DWAREHE when NTSAssegnaDatiAPivot runs; that
    ''' is the same table name passed to the entity's Init.
    ''' </summary>
    Public dsPivt As DataSet = Nothing

    ''' <summary>
    ''' Scratch field and area shared by several methods (create, set area position, get area, first
    ''' alias by area). Each of them overwrites them, so their values are only meaningful inside the
    ''' call that set them.
    ''' </summary>
    Public WithEvents piv As PivotGridField
    Public pa As PivotArea

    ''' <summary>
    ''' Master list of the fields created by this control. Most getters and setters take an index
    ''' into this list or find one by oTag alias through NTSGetListPivotIndex.
    ''' </summary>
    Public listPivot As List(Of PivotGridField) = New List(Of PivotGridField)
    ''' <summary>
    ''' Rebuilt on every NTSCellDoubleClick with one row per row or column field of the focused
    ''' cell.
    ''' </summary>
    Public dsDoubleClick As DataSet = Nothing
    ''' <summary>
    ''' Starts as an empty Color. pvPivotGrid_CustomAppearance overrides the grid colours only after
    ''' NTSSetBackColor has stored a non-empty value.
    ''' </summary>
    Public backColorPivt As Color = New Color()

    ''' <summary>
    ''' Left, middle and right texts of the page header and footer that NTSPrint builds. Empty
    ''' strings print nothing in that slot.
    ''' </summary>
    Public strLeftHeader As String = ""
    Public strMiddleHeader As String = ""
    Public strRightHeader As String = ""
    Public strLeftFooter As String = ""
    Public strMiddleFooter As String = ""
    Public strRightFooter As String = ""
    ''' <summary>
    ''' Printer used by NTSPrint when the destination is not 0 (preview). If it is empty, NTSPrint
    ''' shows a message instead of printing.
    ''' </summary>
    Public strNomeStampante As String = ""

    ''' <summary>
    ''' Set to True when the user moves or filters a field and when NTSInvertiRigCol runs. Nothing
    ''' in this class sets it back to False, so resetting it is up to the caller.
    ''' </summary>
    Public bPivotHasChanges As Boolean
    ''' <summary>
    ''' In NTSPrint this fits the document to one page width and takes precedence over dScalaStampa.
    ''' A scale of 1 leaves the document at its default size.
    ''' </summary>
    Public bAdattaStampaAllaPagina As Boolean = False
    Public dScalaStampa As Decimal = 1
    ''' <summary>
    ''' Guard read by pvPivotGrid_FieldUnboundExpressionChanged. It stays empty until the first
    ''' formula has been set from code, so no change event is raised back to the caller before that.
    ''' </summary>
    Public strFormulaPrecedente As String = ""

    ''' <summary>
    ''' Raised with the field's FieldName and the edited formula after FormattaFormulaChange has
    ''' rewritten its references to FieldName form.
    ''' </summary>
    Public Event NTSFieldUnboundExpressionChanged(ByVal strColonnaCalc As String, ByVal strExpressioncalc As String)

    ''' <summary>
    ''' Overridable setup hook that NTSSetParam calls last. Turning off cell selection keeps focus
    ''' on a single cell, which the focused-cell getters and NTSCellDoubleClick read.
    ''' </summary>
    Public Overridable Sub InitControls()
        Try
            pvPivotGrid.OptionsSelection.CellSelection = False
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Must be called once the control is on its form. It stores the menu and app, creates the
    ''' entity, connects its events, initialises it and styles the grid. On any failure the method
    ''' stops early and later steps are skipped.
    ''' </summary>
    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, ByVal ChildChiamante As String, ByRef Param As CLE__CLDP)
        Dim oTmp As Object
        Dim strErr As String
        Try
            oMenu = Menu
            oApp = oMenu.oApp
            strNomeCampo = NomeCampo
            oCallParams = Param
            ' The control must be hosted on an FRM__CHIL form. Otherwise the cast throws, and the
            ' error is logged before the entity is created.
            oParent = CType(Me.FindForm(), FRM__CHIL)

            strErr = ""
            oTmp = Nothing
            ' If the entity cannot be instantiated, an error box shows strErr and the method
            ' returns, leaving oClePivt as Nothing.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXPIVT", "BEXXPIVT", oTmp, strErr, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbCrLf) & strErr)
                Return
            End If
            oClePivt = CType(oTmp, CLEXXPIVT)
            ' The remoting flag is stored on the parent and passed on to Init, so server and port
            ' come from the parent form.
            oParent.bRemoting = Menu.Remoting("BNXXPIVT", oParent.strRemoteServer, oParent.strRemotePort)
            ' Entity events are routed through GestisciEventiEntity to the parent, which is why
            ' oParent is assigned before this point.
            AddHandler oClePivt.RemoteEvent, AddressOf GestisciEventiEntity
            ' A failed Init returns before the style is applied and before InitControls, so cell
            ' selection stays at its designer value.
            If Not oClePivt.Init(oApp, oParent.NTSScript, oMenu.oCleComm, "DWAREHE", oParent.bRemoting, oParent.strRemoteServer, oParent.strRemotePort) Then Return

            oClePivt.strChildParent = ChildChiamante

            ' The three classic styles switch off visual styles for the whole application, not
            ' only for this grid, and then apply the matching flat or 3D look.
            If oApp.Style = "Style3D" Or oApp.Style = "FlatStyle" Or oApp.Style = "UltraFlatStyle" Then
                System.Windows.Forms.Application.VisualStyleState = System.Windows.Forms.VisualStyles.VisualStyleState.NoneEnabled
                Select Case oApp.Style
                    Case "Style3D"
                        pvPivotGrid.LookAndFeel.SetStyle3D()
                    Case "FlatStyle"
                        pvPivotGrid.LookAndFeel.SetFlatStyle()
                    Case "UltraFlatStyle"
                        pvPivotGrid.LookAndFeel.SetUltraFlatStyle()
                End Select
            Else
                ' "Windows" uses the XP theme. "Office2003" selects that style. Any other name is
                ' passed to the grid as a skin name, so an unknown name reaches SkinName
                ' unchanged.
                If oApp.Style <> "Windows" Then
                    pvPivotGrid.LookAndFeel.UseWindowsXPTheme = False
                    pvPivotGrid.LookAndFeel.UseDefaultLookAndFeel = False
                    If oApp.Style = "Office2003" Then
                        pvPivotGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Office2003
                    Else
                        pvPivotGrid.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
                        pvPivotGrid.LookAndFeel.SkinName = oApp.Style
                    End If
                Else
                    pvPivotGrid.LookAndFeel.UseWindowsXPTheme = True
                End If
            End If

            InitControls()
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Count of listPivot, not of the grid's Fields. The two differ after one of them has been
    ''' cleared on its own.
    ''' </summary>
    Public ReadOnly Property NTSGetlistPivotCount() As Integer
        Get
            Return listPivot.Count
        End Get
    End Property

    ''' <summary>
    ''' Clears only listPivot. Fields already added to the grid stay there until
    ''' NTSSvuotaPivotGridField runs.
    ''' </summary>
    Public Overridable Function NTSSvuotaListaPivot() As Boolean
        Try
            listPivot.Clear()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Clears only the grid's fields. The same objects remain in listPivot and can be added again
    ''' with NTSAddGridControlPivotGridField.
    ''' </summary>
    Public Overridable Function NTSSvuotaPivotGridField() As Boolean
        Try
            pvPivotGrid.Fields.Clear()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Removes calculated fields from listPivot: every field whose UnboundType is not Bound, plus
    ''' bound fields tagged UNT, UNV, UNC or UNR, which show summary variations rather than an
    ''' expression. Example: [A tag S, X tag UN with Decimal type, T tag UNT] leaves [A].
    ''' </summary>
    Public Overridable Function NTSSvuotaListaPivotColonneCalc() As Boolean
        Dim i As Integer
        Try
            ' The loop runs from the end so that removing item i does not shift items that are
            ' still to be checked.
            For i = listPivot.Count - 1 To 0 Step -1
                With listPivot(i)
                    If .UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then
                        listPivot.Remove(listPivot(i))
                    Else
                        ' Bound fields are cast to oTag here, so every field in the list must
                        ' carry an oTag; a missing tag throws and the method returns False.
                        Select Case CLN__STD.NTSCStr(CType(.Tag, oTag).strTipo)
                            Case "UNT", "UNV", "UNC", "UNR"
                                listPivot.Remove(listPivot(i))
                        End Select
                    End If
                End With
            Next
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Same rules as NTSSvuotaListaPivotColonneCalc, applied to the grid's Fields collection. Both
    ''' are needed to drop calculated fields from both collections.
    ''' </summary>
    Public Overridable Function NTSSvuotaPivotGridFieldColonneCalc() As Boolean
        Dim i As Integer
        Try
            For i = pvPivotGrid.Fields.Count - 1 To 0 Step -1
                With pvPivotGrid.Fields(i)
                    If .UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then
                        pvPivotGrid.Fields.Remove(pvPivotGrid.Fields(i))
                    Else
                        Select Case CLN__STD.NTSCStr(CType(.Tag, oTag).strTipo)
                            Case "UNT", "UNV", "UNC", "UNR"
                                pvPivotGrid.Fields.Remove(pvPivotGrid.Fields(i))
                        End Select
                    End If
                End With
            Next
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Binds the grid to the DWAREHE table of dsPivt. If dsPivt is Nothing the exception is logged
    ''' and the function returns the default False.
    ''' </summary>
    Public Overridable Function NTSAssegnaDatiAPivot() As Boolean
        Try
            pvPivotGrid.DataSource = dsPivt.Tables("DWAREHE")
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Unbinds the data; fields and their settings stay in place.
    ''' </summary>
    Public Overridable Function NTSRimuoviDatiAPivot() As Boolean
        Try
            pvPivotGrid.DataSource = Nothing
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Builds one field from text codes and appends it to listPivot only. Its index is
    ''' listPivot.Count - 1 afterwards, and that index is what NTSSetVarPivotGridField and
    ''' NTSAddGridControlPivotGridField take next.
    ''' </summary>
    Public Overridable Function NTSCreaColonnaPivotGridField(ByVal strCaption As String, ByVal strFieldName As String, ByVal strAlias As String, ByVal strPosColonna As String, ByVal strVisible As String, ByVal strTipo As String) As Boolean
        Dim oTg As oTag
        Try
            piv = Nothing
            pa = Nothing
            ' Position codes: "0" column, "1" data, "2" filter, "3" row. The same mapping is used
            ' by NTSSetAreaPosition and NTSGetFirstAliasByArea, and NTSGetArea reverses it. Any
            ' other code leaves pa at the enum's default value.
            Select Case strPosColonna
                Case "0"
                    pa = PivotArea.ColumnArea
                Case "1"
                    pa = PivotArea.DataArea
                Case "2"
                    pa = PivotArea.FilterArea
                Case "3"
                    pa = PivotArea.RowArea
            End Select

            ' UN, US, UD and UNS fields are named by their alias, because they are computed from
            ' an expression rather than read from a column. All other codes use strFieldName as
            ' the data column.
            If strTipo = "UN" OrElse strTipo = "US" OrElse strTipo = "UD" OrElse strTipo = "UNS" Then
                piv = New PivotGridField(strAlias, pa)
            Else
                piv = New PivotGridField(strFieldName, pa)
            End If

            With piv
                .Caption = strCaption
                oTg = New oTag
                oTg.strAlias = strAlias
                oTg.strTipo = strTipo
                .Tag = oTg
                ' Only the exact text "S" makes the field visible; anything else, including "s" or
                ' "", hides it.
                .Visible = (strVisible = "S")
            End With

            ' On failure the function returns False directly. An exception in the steps above is
            ' logged and also ends in the default False.
            If Not NTSSetControlPivotGridField(piv) Then Return False

            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Overridable point where a new field is stored. Here it is only appended to listPivot; adding
    ''' it to the grid is left to NTSAddGridControlPivotGridField.
    ''' </summary>
    Public Overridable Function NTSSetControlPivotGridField(ByRef piv As PivotGridField) As Boolean
        Try
            listPivot.Add(piv)
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Adds the same field object held in listPivot(i) to the grid, so later changes made through
    ''' listPivot show in the grid. An index out of range is logged and returns False.
    ''' </summary>
    Public Overridable Function NTSAddGridControlPivotGridField(ByVal i As Integer) As Boolean
        Try
            pvPivotGrid.Fields.Add(listPivot(i))
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Applies formatting, unbound type and formula to listPivot(i) according to the type code.
    ''' FormattaFormula resolves names through pvPivotGrid.Fields, so fields used in a formula must
    ''' already be in the grid for their references to be rewritten.
    ''' </summary>
    Public Overridable Function NTSSetVarPivotGridField(ByVal i As Integer, ByVal strTipo As String, ByVal strFormat As String, ByVal strFormula As String, ByVal dttCombo As DataTable, ByVal strCaptionColon As String) As Boolean
        Dim oFormatter As CustomFormatter
        Try
            With listPivot(i)
                If strTipo = "N" Then
                    .CellFormat.FormatType = FormatType.Custom
                    .CellFormat.FormatString = strFormat
                    .ValueFormat.FormatType = FormatType.Custom
                    .ValueFormat.FormatString = strFormat
                ElseIf strTipo = "S" Then
                    ' Plain text is used when no lookup table is given or when the format is "C".
                    ' Otherwise CustomFormatter receives the table and formats both cells and
                    ' values.
                    If dttCombo Is Nothing Or strFormat = "C" Then
                        .CellFormat.FormatType = FormatType.None
                        .ValueFormat.FormatType = FormatType.None
                    Else
                        oFormatter = New CustomFormatter
                        oFormatter.dttCombo = dttCombo
                        .CellFormat.FormatType = FormatType.Custom
                        .CellFormat.FormatString = strFormat
                        .CellFormat.Format = oFormatter
                        .ValueFormat.FormatType = FormatType.Custom
                        .ValueFormat.FormatString = strFormat
                        .ValueFormat.Format = oFormatter
                    End If
                ElseIf strTipo = "D" Then
                    .CellFormat.FormatType = FormatType.DateTime
                    .ValueFormat.FormatType = FormatType.DateTime
                ElseIf strTipo = "UN" Then
                    .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    .CellFormat.FormatType = FormatType.Custom
                    .CellFormat.FormatString = strFormat
                    .ValueFormat.FormatType = FormatType.Custom
                    .ValueFormat.FormatString = strFormat
                    .Options.ShowUnboundExpressionMenu = True
                ElseIf strTipo = "US" Then
                    .UnboundType = DevExpress.Data.UnboundColumnType.String
                    .Options.ShowUnboundExpressionMenu = True
                ElseIf strTipo = "UD" Then
                    .UnboundType = DevExpress.Data.UnboundColumnType.DateTime
                    .Options.ShowUnboundExpressionMenu = True
                ElseIf strTipo = "UNS" Then
                    .UnboundType = DevExpress.Data.UnboundColumnType.Decimal
                    .CellFormat.FormatType = FormatType.Numeric
                    .CellFormat.FormatString = "P"
                    .Options.ShowUnboundExpressionMenu = True
                ElseIf strTipo = "UNT" Then
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentVariation
                    .CellFormat.FormatType = FormatType.Numeric
                    .CellFormat.FormatString = "P"
                ElseIf strTipo = "UNV" Then
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.AbsoluteVariation
                    .CellFormat.FormatType = FormatType.Custom
                    .CellFormat.FormatString = strFormat
                ElseIf strTipo = "UNC" Then
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                    .CellFormat.FormatType = FormatType.Numeric
                    .CellFormat.FormatString = "P"
                ElseIf strTipo = "UNR" Then
                    .SummaryDisplayType = DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                    .CellFormat.FormatType = FormatType.Numeric
                    .CellFormat.FormatString = "P"
                End If

                ' Every code beginning with "U" takes a formula when one is given, including UNT,
                ' UNV, UNC and UNR. An empty formula leaves any existing expression unchanged.
                If Strings.Left(strTipo, 1) = "U" AndAlso strFormula <> "" Then
                    FormattaFormula(strFormula)
                    ' Clearing the guard before setting the expression means that if the
                    ' assignment raises the grid's change event, the handler sees an empty guard
                    ' and raises nothing back to the caller. It is filled only after the
                    ' assignment.
                    strFormulaPrecedente = ""
                    .UnboundExpression = strFormula
                    strFormulaPrecedente = strFormula
                End If

                ' The caption passed here replaces the one set at creation.
                .Caption = strCaptionColon
            End With
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' IS_AggiornaImmagine runs only while the grid is visible. The same rule holds for the other
    ''' layout methods below.
    ''' </summary>
    Public Overridable Function NTSExpandAll() As Boolean
        Try
            pvPivotGrid.ExpandAll()
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSCollapseAll() As Boolean
        Try
            pvPivotGrid.CollapseAll()
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Swaps only row and column fields; filter and data fields keep their areas. Field order
    ''' within an area is not changed. The swap counts as a user change.
    ''' </summary>
    Public Overridable Function NTSInvertiRigCol() As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                Select Case pvg.Area
                    Case PivotArea.RowArea
                        pvg.Area = PivotArea.ColumnArea
                    Case PivotArea.ColumnArea
                        pvg.Area = PivotArea.RowArea
                End Select
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            bPivotHasChanges = True
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' A refreshed image is produced only when the grid is being shown.
    ''' </summary>
    Public Overridable Function NTSPivotVisible(ByVal bVisible As Boolean) As Boolean
        Try
            pvPivotGrid.Visible = bVisible
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Sizes every field in listPivot to its content, including hidden ones.
    ''' </summary>
    Public Overridable Function NTSBestFit() As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                pvg.BestFit()
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Resets every field to a fixed width of 100.
    ''' </summary>
    Public Overridable Function NTSWidthDefault() As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                pvg.Width = 100
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True hides the totals of every field (None); False restores automatic totals. Grand totals
    ''' are handled separately by NTSSetGrandTotals.
    ''' </summary>
    Public Overridable Function NTSDisattivaTotali(ByVal bTotali As Boolean) As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                If bTotali Then
                    pvg.TotalsVisibility = PivotTotalsVisibility.None
                Else
                    pvg.TotalsVisibility = PivotTotalsVisibility.AutomaticTotals
                End If
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Same rule as NTSDisattivaTotali, limited to fields currently in the row area.
    ''' </summary>
    Public Overridable Function NTSDisattivaTotaliRiga(ByVal bTotali As Boolean) As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                If pvg.Area = PivotArea.RowArea Then
                    If bTotali Then
                        pvg.TotalsVisibility = PivotTotalsVisibility.None
                    Else
                        pvg.TotalsVisibility = PivotTotalsVisibility.AutomaticTotals
                    End If
                End If
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Same rule as NTSDisattivaTotali, limited to fields currently in the column area.
    ''' </summary>
    Public Overridable Function NTSDisattivaTotaliColonna(ByVal bTotali As Boolean) As Boolean
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                If pvg.Area = PivotArea.ColumnArea Then
                    If bTotali Then
                        pvg.TotalsVisibility = PivotTotalsVisibility.None
                    Else
                        pvg.TotalsVisibility = PivotTotalsVisibility.AutomaticTotals
                    End If
                End If
            Next
            If pvPivotGrid.Visible Then IS_AggiornaImmagine()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub pvPivotGrid_CustomUnboundFieldData(ByVal sender As Object, ByVal e As CustomFieldDataEventArgs) Handles pvPivotGrid.CustomUnboundFieldData
        Try

        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The event arguments are not passed on. The entity receives only the notification and has to
    ''' read the focused cell through this control's public methods.
    ''' </summary>
    Public Overridable Sub pvPivotGrid_CellDoubleClick(ByVal sender As Object, ByVal e As PivotCellEventArgs) Handles pvPivotGrid.CellDoubleClick
        Try
            oClePivt.PivtCellDoubleClick()
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds dsDoubleClick as table TABELLA with columns alias and value, one row for each row
    ''' or column field that has a non-empty value at the focused cell. Data and filter fields are
    ''' skipped. Example: focused cell at region North, year 2021 gives two rows: (Region, North)
    ''' and (Year, 2021).
    ''' </summary>
    Public Overridable Function NTSCellDoubleClick() As Boolean
        Dim strValue As String = ""
        Dim pvg As PivotGridField
        Try
            dsDoubleClick = Nothing
            dsDoubleClick = New DataSet
            dsDoubleClick.Tables.Add("TABELLA")
            dsDoubleClick.Tables("TABELLA").Columns.Add("alias")
            dsDoubleClick.Tables("TABELLA").Columns.Add("value")
            dsDoubleClick.AcceptChanges()

            For Each pvg In listPivot
                Select Case pvg.Area
                    Case PivotArea.RowArea
                        ' Row fields are read at the focused cell's row index and column fields at
                        ' its column index.
                        strValue = CLN__STD.NTSCStr(pvPivotGrid.GetFieldValue(pvg, pvPivotGrid.Cells.GetFocusedCellInfo().RowIndex))
                    Case PivotArea.ColumnArea
                        strValue = CLN__STD.NTSCStr(pvPivotGrid.GetFieldValue(pvg, pvPivotGrid.Cells.GetFocusedCellInfo().ColumnIndex))
                    Case Else
                        Continue For
                End Select
                If strValue <> "" Then
                    dsDoubleClick.Tables("TABELLA").Rows.Add(dsDoubleClick.Tables("TABELLA").NewRow())
                    With dsDoubleClick.Tables("TABELLA").Rows(dsDoubleClick.Tables("TABELLA").Rows.Count - 1)
                        ' The alias column receives the field Caption, not the oTag alias.
                        .Item("alias") = pvg.Caption
                        .Item("value") = strValue
                    End With
                    dsDoubleClick.AcceptChanges()
                End If
            Next
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns "" when reading the focused cell fails.
    ''' </summary>
    Public Overridable Function NTSGetFocusedCellValue() As String
        Try
            Return CLN__STD.NTSCStr(pvPivotGrid.Cells.GetFocusedCellInfo().Value)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the oTag alias of the data field under the focused cell, or "" when the cell has no
    ''' data field.
    ''' </summary>
    Public Overridable Function NTSGetFocusedCellDataField() As String
        Try
            If pvPivotGrid.Cells.GetFocusedCellInfo().DataField IsNot Nothing Then
                Return CType(pvPivotGrid.Cells.GetFocusedCellInfo().DataField.Tag, oTag).strAlias
            End If
            Return ""
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Finds the first data-area field whose oTag alias matches and returns its value at the
    ''' focused cell through strValue. Percentage types are multiplied by 100, so 0.125 becomes
    ''' 12.5. Returns False with strValue "" when no data field matches.
    ''' </summary>
    Public Overridable Function NTSGetCellValueByDataField(ByVal strDataField As String, ByRef strValue As String) As Boolean
        Dim i As Integer
        Try
            strValue = ""
            For i = 0 To listPivot.Count - 1
                If listPivot(i).Area = PivotArea.DataArea Then
                    If strDataField = CLN__STD.NTSCStr(CType(listPivot(i).Tag, oTag).strAlias) Then
                        If NTSIsFieldPercentule(i) Then
                            strValue = CLN__STD.NTSCStr(CLN__STD.NTSCDec(pvPivotGrid.Cells.GetFocusedCellInfo().GetCellValue(listPivot(i))) * 100)
                        Else
                            strValue = CLN__STD.NTSCStr(pvPivotGrid.Cells.GetFocusedCellInfo().GetCellValue(listPivot(i)))
                        End If
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Searches all of listPivot whatever the area. It reports whether the alias exists and,
    ''' through bVisible, whether that field is shown. bVisible stays False when the alias is not
    ''' found.
    ''' </summary>
    Public Overridable Function NTSIsExistDataField(ByVal strDataField As String, ByRef bVisible As Boolean) As Boolean
        Dim pvg As PivotGridField
        Try
            bVisible = False
            For Each pvg In listPivot
                If strDataField = CLN__STD.NTSCStr(CType(pvg.Tag, oTag).strAlias) Then
                    bVisible = pvg.Visible
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The two-argument export overloads all pass True for bUnionrow, so row field values are
    ''' merged by default.
    ''' </summary>
    Public Overridable Function NTSExportPdf(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportPdf(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Row headers are printed; column and data headers are not. These OptionsPrint settings stay
    ''' on the grid afterwards and also apply to later exports and prints. If ExportToPdf throws,
    ''' AfterExportPdf is skipped, the error is logged and the function returns False.
    ''' </summary>
    Public Overridable Function NTSExportPdf(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportPdf()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            pvPivotGrid.ExportToPdf(strPath)
            oClePivt.AfterExportPdf()
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472188678697, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportXls(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportXls(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Same header settings as the PDF export. Unlike PDF, a failed export does not reach the outer
    ''' handler: the inner block below reports it and still runs the After hook.
    ''' </summary>
    Public Overridable Function NTSExportXls(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportXls()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            ' A failed Excel export is reported in this inner block. AfterExportXls still runs
            ' and the function returns False without the completion message.
            Try
                pvPivotGrid.ExportToXls(strPath)
            Catch exExport As Exception
                oApp.MsgBoxErr(oApp.Tr(Me, 130978678257562795, "Non è stato possibile esportare il Pivot su excel." & vbCrLf & "Questo problema può capitare quando si esporta una quantità eccessiva di dati." & vbCrLf & "Si consiglia di provare ad esportare un minor numero di righe o di passare alla versione di |" & oApp.NomeProcedura & "| a 64bit e di utilizzare le versioni di Excel 2007 o successive."))
                Return False
            Finally
                oClePivt.AfterExportXls()
            End Try
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472209140504, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportXlsx(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportXlsx(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportXlsx(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportXlsx()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            ' Same rule as the xls export: a failed export is reported, AfterExportXlsx still
            ' runs and the function returns False without the completion message.
            Try
                pvPivotGrid.ExportToXlsx(strPath)
            Catch exExport As Exception
                oApp.MsgBoxErr(oApp.Tr(Me, 130978678257562793, "Non è stato possibile esportare il Pivot su excel." & vbCrLf & "Questo problema può capitare quando si esporta una quantità eccessiva di dati." & vbCrLf & "Si consiglia di provare ad esportare un minor numero di righe o di passare alla versione di |" & oApp.NomeProcedura & "| a 64bit e di utilizzare le versioni di Excel 2007 o successive."))
                Return False
            Finally
                oClePivt.AfterExportXlsx()
            End Try
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472236162585, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportRtf(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportRtf(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportHtml(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportHtml(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSExportText(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return NTSExportText(strPath, bvisMsgEnd, True)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' RTF export with the same header settings. A failure skips AfterExportRtf and is only logged.
    ''' </summary>
    Public Overridable Function NTSExportRtf(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportRtf()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            pvPivotGrid.ExportToRtf(strPath)
            oClePivt.AfterExportRtf()
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472259904529, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' HTML export with the same header settings. A failure skips AfterExportHtml and is only
    ''' logged.
    ''' </summary>
    Public Overridable Function NTSExportHtml(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportHtml()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            pvPivotGrid.ExportToHtml(strPath)
            oClePivt.AfterExportHtml()
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472288800974, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Text export with the same header settings. A failure skips AfterExportText and is only
    ''' logged.
    ''' </summary>
    Public Overridable Function NTSExportText(ByVal strPath As String, ByVal bvisMsgEnd As Boolean, ByVal bUnionrow As Boolean) As Boolean
        Try
            oClePivt.BeforeExportText()
            pvPivotGrid.OptionsPrint.PrintRowHeaders = DefaultBoolean.True
            pvPivotGrid.OptionsPrint.PrintColumnHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.PrintDataHeaders = DefaultBoolean.False
            pvPivotGrid.OptionsPrint.MergeRowFieldValues = bUnionrow
            pvPivotGrid.ExportToText(strPath)
            oClePivt.AfterExportText()
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129218472316916434, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Prints or previews the grid on landscape A4 with the stored header and footer texts. nDestin
    ''' 0 opens a preview; any other value prints directly to strNomeStampante.
    ''' </summary>
    Public Overridable Function NTSPrint(ByVal nDestin As Integer) As Boolean
        Dim pfArea As DevExpress.XtraPrinting.PageFooterArea
        Dim phArea As DevExpress.XtraPrinting.PageHeaderArea
        Dim link As DevExpress.XtraPrinting.PrintableComponentLink
        Dim ps As DevExpress.XtraPrinting.PrintingSystem
        Try
            If pvPivotGrid.IsPrintingAvailable Then
                ' The print appearance is switched on and the data refreshed before the link is
                ' built, so the document reflects the current state of the grid.
                pvPivotGrid.OptionsPrint.UsePrintAppearance = True
                pvPivotGrid.RefreshData()

                ps = New DevExpress.XtraPrinting.PrintingSystem
                link = New DevExpress.XtraPrinting.PrintableComponentLink
                ps.Links.AddRange(New Object() {link})
                link.Component = pvPivotGrid

                phArea = New DevExpress.XtraPrinting.PageHeaderArea(New String() {strLeftHeader, strMiddleHeader, strRightHeader}, New Font("Microsoft Sans Serif", 12.0F, FontStyle.Bold), DevExpress.XtraPrinting.BrickAlignment.Near)
                pfArea = New DevExpress.XtraPrinting.PageFooterArea(New String() {strLeftFooter, strMiddleFooter, strRightFooter}, New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular), DevExpress.XtraPrinting.BrickAlignment.Near)
                link.PageHeaderFooter = New DevExpress.XtraPrinting.PageHeaderFooter(phArea, pfArea)
                ' Margins are left, right, top, bottom in hundredths of an inch: 20, 20, 50, 33.
                link.Margins = New System.Drawing.Printing.Margins(20, 20, 50, 33)
                link.Landscape = True
                link.PaperKind = System.Drawing.Printing.PaperKind.A4
                link.PrintingSystem = ps
                ' The document is created before scaling, and the fit-to-width or scale factor is
                ' then applied to that document.
                link.CreateDocument()

                ' Fit to one page width wins. dScalaStampa is used only when fitting is off and
                ' the value is not 1; for example 0.8 prints at 80 percent.
                If bAdattaStampaAllaPagina Then
                    ps.Document.AutoFitToPagesWidth = 1
                ElseIf dScalaStampa <> 1 Then
                    ps.Document.ScaleFactor = CSng(dScalaStampa)
                End If

                If nDestin = 0 Then
                    link.ShowPreview()
                ElseIf strNomeStampante <> "" Then
                    link.Print(strNomeStampante)
                Else
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129364497333127896, "Stampa pivot non effettuata. Stampante: " & strNomeStampante & " non trovata"))
                End If
            Else
                oApp.MsgBoxInfo(oApp.Tr(Me, 129216894119297679, "Stampa pivot non abilitata. File DevExpress.XtraPrinting.v10.1.dll non trovato"))
            End If
            ' Also returns True when only a message was shown, that is when printing is
            ' unavailable or no printer name is set.
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Writes the pivot grid to strPath through the grid's own save-to-file call. A failure is
    ''' logged and returns False.
    ''' </summary>
    Public Overridable Function NTSSaveDat(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            pvPivotGrid.SavePivotGridToFile(strPath)
            If bvisMsgEnd Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129219229868905598, "Elaborazione terminata. Generato file |" & strPath & "|"))
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSLoadDat(ByVal strPath As String, ByVal bvisMsgEnd As Boolean) As Boolean
        Try
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Stores the colour and repaints. The colour itself is applied in
    ''' pvPivotGrid_CustomAppearance. Passing an empty Color turns the override off again.
    ''' </summary>
    Public Overridable Function NTSSetBackColor(ByVal color As System.Drawing.Color) As Boolean
        Try
            backColorPivt = color
            pvPivotGrid.Refresh()
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub pvPivotGrid_CustomAppearance(ByVal sender As Object, ByVal e As PivotCustomAppearanceEventArgs) Handles pvPivotGrid.CustomAppearance
        Try
            ' Comparing with Nothing tests against the default Color. Only a stored non-empty
            ' colour overrides the background and the gradient end colour of every element the
            ' event is raised for.
            If Not backColorPivt = Nothing Then
                e.Appearance.BackColor = backColorPivt
                e.Appearance.BackColor2 = backColorPivt
            End If
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the user may drop a field in a new area. Locked summary types can never
    ''' move. A move into the data area is allowed only for type N fields that the parent approves,
    ''' and moves to other areas are allowed.
    ''' </summary>
    Public Overridable Sub pvPivotGrid_FieldAreaChanging(ByVal sender As Object, ByVal e As PivotAreaChangingEventArgs) Handles pvPivotGrid.FieldAreaChanging
        Dim bConsenti As Boolean
        Dim evnt As NTSEventArgs
        Dim nIndex As Integer
        Dim nIndexOld As Integer = -1
        bConsenti = False
        Try
            ' Leaving the field in its own area changes nothing and e.Allow keeps its incoming
            ' value.
            If e.NewArea = e.Field.Area Then Return

            ' UN and UNS fields may move to any area without further checks.
            If CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UN" Then Return

            If CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UNS" Then Return

            ' UNT, UNV, UNC and UNR fields are locked in their current area.
            If CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UNT" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UNV" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UNC" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UNR" Then
                e.Allow = False
                Return
            End If

            ' Any move that does not target the data area is allowed as it is.
            If e.NewArea <> PivotArea.DataArea Then Return

            ' For type N the parent decides through an FIAREACHA: request carrying the alias, and
            ' only a RetValue of "S" allows the move. Every other type leaves bConsenti False.
            If CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "N" Then
                evnt = New NTSEventArgs("FIAREACHA:" & CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strAlias), "")
                GestisciEventiEntity(sender, evnt)
                If evnt.RetValue = "S" Then
                    bConsenti = True
                Else
                    bConsenti = False
                End If
            End If

            ' Example: dragging a type D field to the data area gets no parent approval, so the
            ' drop is refused here.
            If e.NewArea = PivotArea.DataArea And Not bConsenti Then
                e.Allow = False
                Return
            End If

            If e.NewArea = PivotArea.DataArea And (CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "D" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "S" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "UD" Or CLN__STD.NTSCStr(CType(e.Field.Tag, oTag).strTipo) = "US") Then
                e.Allow = False
                Return
            End If
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any completed area move marks the layout as changed.
    ''' </summary>
    Public Overridable Sub pvPivotGrid_FieldAreaChanged(ByVal sender As Object, ByVal e As PivotFieldEventArgs) Handles pvPivotGrid.FieldAreaChanged
        Try
            bPivotHasChanges = True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Any filter change marks the layout as changed as well.
    ''' </summary>
    Public Overridable Sub pvPivotGrid_FieldFilterChanged(ByVal sender As Object, ByVal e As PivotFieldEventArgs) Handles pvPivotGrid.FieldFilterChanged
        Try
            bPivotHasChanges = True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first listPivot index whose oTag alias equals strName, as a string in strValue;
    ''' callers convert it back with NTSCInt. strValue is "" and the result False when no alias
    ''' matches.
    ''' </summary>
    Public Overridable Function NTSGetListPivotIndex(ByVal strName As String, ByRef strValue As String) As Boolean
        Dim i As Integer
        Try
            strValue = ""
            For i = 0 To listPivot.Count - 1
                If strName = CLN__STD.NTSCStr(CType(listPivot(i).Tag, oTag).strAlias) Then
                    strValue = CLN__STD.NTSCStr(i)
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Moves the field with the given alias to an area (same codes as creation) at position nPos
    ''' within that area. An unknown alias changes nothing and still returns True.
    ''' </summary>
    Public Overridable Function NTSSetAreaPosition(ByVal strName As String, ByVal strPosColonna As String, ByVal nPos As Integer) As Boolean
        Dim strIndex As String = ""
        Try
            pa = Nothing
            Select Case strPosColonna
                Case "0"
                    pa = PivotArea.ColumnArea
                Case "1"
                    pa = PivotArea.DataArea
                Case "2"
                    pa = PivotArea.FilterArea
                Case "3"
                    pa = PivotArea.RowArea
            End Select

            If NTSGetListPivotIndex(strName, strIndex) Then
                listPivot(CLN__STD.NTSCInt(strIndex)).SetAreaPosition(pa, nPos)
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Sets the sort order of the field with the given alias. Like NTSSetAreaPosition, an unknown
    ''' alias is ignored and the result is still True.
    ''' </summary>
    Public Overridable Function NTSSetSortOrder(ByVal strName As String, ByVal bDescending As Boolean) As Boolean
        Dim strIndex As String = ""
        Try
            If NTSGetListPivotIndex(strName, strIndex) Then
                If bDescending Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).SortOrder = PivotSortOrder.Descending
                Else
                    listPivot(CLN__STD.NTSCInt(strIndex)).SortOrder = PivotSortOrder.Ascending
                End If
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Reverses the creation codes: column 0, data 1, filter 2, row 3. On an exception the function
    ''' ends without a Return and gives the Integer default 0.
    ''' </summary>
    Public Overridable Function NTSGetArea(ByVal nIndex As Integer) As Integer
        Try
            pa = Nothing
            pa = listPivot(nIndex).Area
            Select Case pa
                Case PivotArea.ColumnArea
                    Return 0
                Case PivotArea.DataArea
                    Return 1
                Case PivotArea.FilterArea
                    Return 2
                Case PivotArea.RowArea
                    Return 3
            End Select
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Position of the field inside its area. On exception the Integer default 0 is returned.
    ''' </summary>
    Public Overridable Function NTSGetAreaIndex(ByVal nIndex As Integer) As Integer
        Try
            Return listPivot(nIndex).AreaIndex
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns the oTag alias of listPivot(nIndex), or "" on error.
    ''' </summary>
    Public Overridable Function NTSGetName(ByVal nIndex As Integer) As String
        Try
            Return CLN__STD.NTSCStr(CType(listPivot(nIndex).Tag, oTag).strAlias)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the grid FieldName, which for UN, US, UD and UNS fields is the alias given at
    ''' creation.
    ''' </summary>
    Public Overridable Function NTSGetFieldName(ByVal nIndex As Integer) As String
        Try
            Return listPivot(nIndex).FieldName
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "-1" for descending and "0" otherwise, including on error; -1 is the integer value
    ''' of True in Visual Basic. NTSGetVisible follows the same convention.
    ''' </summary>
    Public Overridable Function NTSGetSortOrder(ByVal nIndex As Integer) As String
        Try
            If listPivot(nIndex).SortOrder = PivotSortOrder.Descending Then
                Return "-1"
            End If
            Return "0"
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return "0"
        End Try
    End Function

    Public Overridable Function NTSGetVisible(ByVal nIndex As Integer) As String
        Try
            If listPivot(nIndex).Visible Then
                Return "-1"
            End If
            Return "0"
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' These four codes are treated as percentages. NTSGetCellValueByDataField and NTSGetCellsValue
    ''' multiply their values by 100.
    ''' </summary>
    Public Overridable Function NTSIsFieldPercentule(ByVal nIndex As Integer) As Boolean
        Try
            Dim strTipo As String = CType(listPivot(nIndex).Tag, oTag).strTipo
            Return strTipo = "UNS" OrElse strTipo = "UNT" OrElse strTipo = "UNC" OrElse strTipo = "UNR"
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True for the two variation display types, UNT (percent) and UNV (absolute).
    ''' </summary>
    Public Overridable Function NTSIsTrendTrendPerc(ByVal nIndex As Integer) As Boolean
        Try
            Dim strTipo As String = CType(listPivot(nIndex).Tag, oTag).strTipo
            Return strTipo = "UNT" OrElse strTipo = "UNV"
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The pivot counts as loaded when listPivot has at least one data field and one row field,
    ''' whatever their visibility, and the grid's cell matrix has at least one row and one column.
    ''' </summary>
    Public Overridable Function NTSIsPivotCaricata() As Boolean
        Dim bData As Boolean
        Dim bRow As Boolean
        Dim strTmp1 As String = ""
        Dim strTmp2 As String = ""
        Dim pvg As PivotGridField
        Try
            For Each pvg In listPivot
                Select Case pvg.Area
                    Case PivotArea.DataArea
                        bData = True
                    Case PivotArea.RowArea
                        bRow = True
                End Select
                ' The scan stops as soon as both kinds of field have been seen.
                If bData AndAlso bRow Then Exit For
            Next

            If Not (bData AndAlso bRow) Then Return False

            If pvPivotGrid.Cells.RowCount = 0 Then Return False

            If pvPivotGrid.Cells.ColumnCount = 0 Then Return False

            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Finds the field at AreaIndex 0 in the area given by the creation codes and returns its alias
    ''' and caption. When no field matches, the result is False and both ByRef outputs are left
    ''' unchanged.
    ''' </summary>
    Public Overridable Function NTSGetFirstAliasByArea(ByVal strArea As String, ByRef strAliasByArea As String, ByRef strCaptionByArea As String) As Boolean
        Dim pvg As PivotGridField
        Try
            pa = Nothing
            Select Case strArea
                Case "0"
                    pa = PivotArea.ColumnArea
                Case "1"
                    pa = PivotArea.DataArea
                Case "2"
                    pa = PivotArea.FilterArea
                Case "3"
                    pa = PivotArea.RowArea
            End Select

            For Each pvg In listPivot
                If pvg.Area = pa Then
                    If pvg.AreaIndex = 0 Then
                        strAliasByArea = CLN__STD.NTSCStr(CType(pvg.Tag, oTag).strAlias)
                        strCaptionByArea = CLN__STD.NTSCStr(pvg.Caption)
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Copies the cell matrix into dsCells. The PIVOTn tables hold the values, RIGHE holds the
    ''' first row field's labels and COLONNE holds the first column field's labels.
    ''' </summary>
    Public Overridable Function NTSGetCellsValue(ByRef dsCells As DataSet) As Boolean
        Dim bPerc As Boolean
        Dim oCells As PivotGridCells
        Dim dValore As Decimal
        Dim nRow As Integer
        Dim nCol As Integer
        Dim strIndexRighe As String = ""
        Dim oValue As Object
        Dim strAlias As String = ""
        Dim strCaption As String = ""
        Dim strColPrec As String = ""
        Dim strIndex As String = ""
        Dim strAliasCol As String = ""
        Dim nTab As Integer = 0
        Dim nColPerTab As Integer = 0
        Try
            dsCells = New DataSet
            ' Collapsing first keeps the matrix to the outermost level of row and column values.
            ' The Finally block always expands every level again, even if the grid was partly
            ' collapsed before the call.
            pvPivotGrid.CollapseAll()
            oCells = pvPivotGrid.Cells

            nTab = 0
            Dim strTab As String = "PIVOT" & nTab
            dsCells.Tables.Add(strTab)
            dsCells.AcceptChanges()

            For nCol = 0 To pvPivotGrid.Cells.ColumnCount - 1
                bPerc = False
                ' The alias of each column comes from the data field of that column's first cell,
                ' so the grid must have at least one row of cells.
                strAliasCol = CLN__STD.NTSCStr(CType(pvPivotGrid.Cells.GetCellInfo(nCol, 0).DataField.Tag, oTag).strAlias)
                If NTSGetListPivotIndex(strAliasCol, strIndex) Then
                    If NTSIsFieldPercentule(CLN__STD.NTSCInt(strIndex)) Then bPerc = True
                End If

                ' A repeated alias starts a new table. Example: data fields A and B over three
                ' column values give cell columns A B A B A B. PIVOT0 gets A and B, nColPerTab
                ' becomes 2, and PIVOT1 and PIVOT2 each get A and B for the next column value.
                If Not dsCells.Tables(strTab).Columns.Contains(strAliasCol) Then
                    dsCells.Tables(strTab).Columns.Add(strAliasCol)
                    dsCells.AcceptChanges()
                Else
                    ' nColPerTab is taken once, from the width of PIVOT0 at the first repeat, and
                    ' is then used for every later table.
                    If nColPerTab = 0 Then nColPerTab = dsCells.Tables("PIVOT0").Columns.Count
                    nTab = nTab + 1
                    strTab = "PIVOT" & nTab
                    dsCells.Tables.Add(strTab)
                    dsCells.Tables(strTab).Columns.Add(strAliasCol)
                    dsCells.AcceptChanges()
                End If

                For nRow = 0 To pvPivotGrid.Cells.RowCount - 1
                    If bPerc Then
                        dValore = CLN__STD.NTSCDec(oCells.GetCellInfo(nCol, nRow).Value) * 100
                    Else
                        dValore = CLN__STD.NTSCDec(oCells.GetCellInfo(nCol, nRow).Value)
                    End If
                    ' Rows are created once per table: by the first column, and then in each
                    ' column whose index is a multiple of nColPerTab, which opens a new table in
                    ' the even layout traced above. Other columns write into rows that already
                    ' exist.
                    If nCol = 0 Then
                        dsCells.Tables(strTab).Rows.Add(dsCells.Tables(strTab).NewRow())
                    ElseIf nColPerTab > 0 Then
                        If nCol Mod nColPerTab = 0 Then dsCells.Tables(strTab).Rows.Add(dsCells.Tables(strTab).NewRow())
                    End If
                    ' Columns added by name only are String columns, so the Decimal values are
                    ' stored as text. Percentage fields are multiplied by 100 first, so 0.2 is
                    ' stored as 20.
                    dsCells.Tables(strTab).Rows(nRow)(strAliasCol) = dValore
                Next
            Next

            ' RIGHE lists one label per cell row. The last row is always labelled Grand Total;
            ' when there is a single cell row, the label and a separate Grand Total row are both
            ' written. Example: 3 cell rows give North, South, Grand Total.
            dsCells.Tables.Add("RIGHE")
            With dsCells.Tables("RIGHE")
                .Columns.Add("righe")
                dsCells.AcceptChanges()
                If NTSGetFirstAliasByArea("3", strAlias, strCaption) Then
                    NTSGetListPivotIndex(strAlias, strIndexRighe)
                    For nRow = 0 To pvPivotGrid.Cells.RowCount - 1
                        ' The index comes from listPivot but is applied to pvPivotGrid.Fields,
                        ' which relies on both collections holding the fields in the same order.
                        oValue = pvPivotGrid.GetFieldValue(pvPivotGrid.Fields(CLN__STD.NTSCInt(strIndexRighe)), nRow)
                        .Rows.Add(.NewRow())
                        If nRow = pvPivotGrid.Cells.RowCount - 1 Then
                            If pvPivotGrid.Cells.RowCount = 1 Then
                                .Rows(.Rows.Count - 1)("righe") = CLN__STD.NTSCStr(oValue)
                                dsCells.AcceptChanges()
                                .Rows.Add(.NewRow())
                            End If
                            .Rows(.Rows.Count - 1)("righe") = "Grand Total"
                        Else
                            .Rows(.Rows.Count - 1)("righe") = CLN__STD.NTSCStr(oValue)
                        End If
                    Next
                    dsCells.AcceptChanges()
                    .Columns(0).ColumnName = strAlias
                    .Columns(0).Caption = strCaption
                    dsCells.AcceptChanges()
                End If
            End With

            ' COLONNE keeps one row per run of equal values of the first column field. Example:
            ' cell columns with values 2020, 2020, 2021, 2021 and an empty total column give 2020,
            ' 2021, then the empty last entry becomes Grand Total.
            dsCells.Tables.Add("COLONNE")
            With dsCells.Tables("COLONNE")
                .Columns.Add("colonne")
                dsCells.AcceptChanges()
                If NTSGetFirstAliasByArea("0", strAlias, strCaption) Then
                    NTSGetListPivotIndex(strAlias, strIndexRighe)
                    For nCol = 0 To pvPivotGrid.Cells.ColumnCount - 1
                        oValue = pvPivotGrid.GetFieldValue(pvPivotGrid.Fields(CLN__STD.NTSCInt(strIndexRighe)), nCol)
                        If strColPrec <> CLN__STD.NTSCStr(oValue) Then
                            .Rows.Add(.NewRow())
                            .Rows(.Rows.Count - 1)("colonne") = CLN__STD.NTSCStr(oValue)
                            strColPrec = CLN__STD.NTSCStr(oValue)
                        End If
                    Next
                    ' If the last label is empty, it is turned into Grand Total. If no label was
                    ' added at all, a single Grand Total row is added.
                    If .Rows.Count > 0 Then
                        If CLN__STD.NTSCStr(.Rows(.Rows.Count - 1)(0)) = "" Then .Rows(.Rows.Count - 1)(0) = "Grand Total"
                    Else
                        .Rows.Add(.NewRow())
                        .Rows(.Rows.Count - 1)("colonne") = "Grand Total"
                    End If
                    dsCells.AcceptChanges()
                    .Columns(0).ColumnName = strAlias
                    .Columns(0).Caption = strCaption
                    dsCells.AcceptChanges()
                Else
                    ' Without a column field the table holds only a Grand Total row.
                    .Rows.Add(.NewRow())
                    .Rows(.Rows.Count - 1)("colonne") = "Grand Total"
                    dsCells.AcceptChanges()
                    .Columns(0).ColumnName = strAlias
                    .Columns(0).Caption = strCaption
                    dsCells.AcceptChanges()
                End If
            End With

            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            pvPivotGrid.ExpandAll()
        End Try
    End Function

    ''' <summary>
    ''' Reports the current cell row count. NTSGetCellsColumnCount does the same for columns.
    ''' </summary>
    Public Overridable Function NTSGetCellsRowCount(ByRef lCount As Integer) As Boolean
        Try
            lCount = pvPivotGrid.Cells.RowCount
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSGetCellsColumnCount(ByRef lCount As Integer) As Boolean
        Try
            lCount = pvPivotGrid.Cells.ColumnCount
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Switches case-sensitive grouping and comparison of text values in the grid.
    ''' </summary>
    Public Overridable Function NTSCaseSensitive(ByVal bVal As Boolean) As Boolean
        Try
            pvPivotGrid.OptionsData.CaseSensitive = bVal
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSUnboundExpression() As Boolean
        Try
            Return NTSUnboundExpression(False)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True keeps the grid's default mode; False makes data-field expressions work on summary
    ''' values. The parameterless overload passes False.
    ''' </summary>
    Public Overridable Function NTSUnboundExpression(ByVal bSomma As Boolean) As Boolean
        Try
            If bSomma Then
                pvPivotGrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.Default
            Else
                pvPivotGrid.OptionsData.DataFieldUnboundExpressionMode = DataFieldUnboundExpressionMode.UseSummaryValues
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Rewrites each [name] in the formula to [ExpressionFieldName] of the grid field found under
    ''' that name. Only names the grid's Fields collection contains are rewritten; all others are
    ''' left as written. Example: "[Qty]*[Price]" splits on "[" into "", "Qty]*", "Price]", giving
    ''' the names Qty and Price.
    ''' </summary>
    Public Overridable Function FormattaFormula(ByRef strFormula As String) As Boolean
        Dim nPos As Integer
        Dim strPezzo As String
        Try
            For Each strPezzo In strFormula.Split(New Char() {"["c})
                If strPezzo <> "" Then
                    nPos = InStr(strPezzo, "]")
                    If nPos > 0 Then
                        ' The extracted name is stored in strNomeCampo, the member NTSSetParam
                        ' also sets, so after this call it holds the last bracketed name found.
                        strNomeCampo = Mid(strPezzo, 1, nPos - 1)
                        If strNomeCampo <> "" Then
                            If pvPivotGrid.Fields.Contains(pvPivotGrid.Fields(strNomeCampo)) Then
                                ' Replace changes every occurrence of that bracketed name at once,
                                ' so a name used twice is rewritten on its first match.
                                strFormula = Replace(strFormula, "[" & strNomeCampo & "]", "[" & pvPivotGrid.Fields(strNomeCampo).ExpressionFieldName & "]")
                            End If
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSHorizontalScrolling() As Boolean
        Try
            Return NTSHorizontalScrolling(False)
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True scrolls only the cells area so the row headers stay in place; False scrolls the whole
    ''' control. The parameterless overload passes False.
    ''' </summary>
    Public Overridable Function NTSHorizontalScrolling(ByVal bFissaDimensioniRighePivot As Boolean) As Boolean
        Try
            If bFissaDimensioniRighePivot Then
                pvPivotGrid.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.CellsArea
            Else
                pvPivotGrid.OptionsBehavior.HorizontalScrolling = PivotGridScrolling.Control
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True when the field at nIndex currently has a filter applied.
    ''' </summary>
    Public Overridable Function NTSGetFilterValuesHasFilter(ByVal nIndex As Integer) As Boolean
        Try
            Return listPivot(nIndex).FilterValues.HasFilter
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' True when fewer values are included than excluded, for example 2 included against 10
    ''' excluded. A tie returns False.
    ''' </summary>
    Public Overridable Function NTSGetFilterValuesLenghtIncluded(ByVal nIndex As Integer) As Boolean
        Try
            Return listPivot(nIndex).FilterValues.ValuesIncluded.Length < listPivot(nIndex).FilterValues.ValuesExcluded.Length
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function NTSSetFilterValuesFilterTypeIncluded(ByVal strName As String, ByVal bIncluded As Boolean) As Boolean
        Dim strIndex As String = ""
        Try
            If NTSGetListPivotIndex(strName, strIndex) Then
                If bIncluded Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.FilterType = DevExpress.Data.PivotGrid.PivotFilterType.Included
                Else
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.FilterType = DevExpress.Data.PivotGrid.PivotFilterType.Excluded
                End If
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Returns the shorter of the two value lists, as NTSGetFilterValuesLenghtIncluded decides,
    ''' converted to text. On error the list collected so far is returned, possibly empty.
    ''' </summary>
    Public Overridable Function NTSGetFilterValuesValues(ByVal nIndex As Integer) As List(Of String)
        Dim i As Integer
        Dim lstValori As New List(Of String)
        Try
            With listPivot(nIndex).FilterValues
                If NTSGetFilterValuesLenghtIncluded(nIndex) Then
                    For i = 0 To .ValuesIncluded.Length - 1
                        lstValori.Add(.ValuesIncluded(i).ToString)
                    Next
                Else
                    For i = 0 To .ValuesExcluded.Length - 1
                        lstValori.Add(.ValuesExcluded(i).ToString)
                    Next
                End If
            End With
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return lstValori
    End Function

    ''' <summary>
    ''' Returns the included or excluded values as text, as chosen by the caller. It returns an
    ''' empty list on error.
    ''' </summary>
    Public Overridable Function NTSGetFilterValuesValuesEx(ByVal nIndex As Integer, ByVal bIncluded As Boolean) As List(Of String)
        Dim i As Integer
        Dim lstValori As New List(Of String)
        Try
            With listPivot(nIndex).FilterValues
                If bIncluded Then
                    For i = 0 To .ValuesIncluded.Length - 1
                        lstValori.Add(.ValuesIncluded(i).ToString)
                    Next
                Else
                    For i = 0 To .ValuesExcluded.Length - 1
                        lstValori.Add(.ValuesExcluded(i).ToString)
                    Next
                End If
            End With
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Return lstValori
    End Function

    ''' <summary>
    ''' Adds one filter value to the field with the given alias after converting the text to the
    ''' type named in strType. Unknown type names add the text as it is. A failed conversion, for
    ''' example "abc" as Int32, is logged and returns False.
    ''' </summary>
    Public Overridable Function NTSSetFilterValuesValues(ByVal strName As String, ByVal strValue As String, ByVal strType As String) As Boolean
        Dim strIndex As String = ""
        Try
            If NTSGetListPivotIndex(strName, strIndex) Then
                If strType = "String" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(strValue)
                ElseIf strType = "Decimal" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(CDec(strValue))
                ElseIf strType = "Double" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(CDbl(strValue))
                ElseIf strType = "Int16" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(CShort(strValue))
                ElseIf strType = "Int32" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(CInt(strValue))
                ElseIf strType = "DateTime" Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(CDate(strValue))
                Else
                    listPivot(CLN__STD.NTSCInt(strIndex)).FilterValues.Add(strValue)
                End If
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Shows or hides the field with the given alias. An unknown alias is ignored and the result is
    ''' still True.
    ''' </summary>
    Public Overridable Function NTSSetVisible(ByVal strName As String, ByVal bVisible As Boolean) As Boolean
        Dim strIndex As String = ""
        Try
            If NTSGetListPivotIndex(strName, strIndex) Then
                If bVisible Then
                    listPivot(CLN__STD.NTSCInt(strIndex)).Visible = True
                Else
                    listPivot(CLN__STD.NTSCInt(strIndex)).Visible = False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Shows or hides the row and column grand totals together.
    ''' </summary>
    Public Overridable Function NTSSetGrandTotals(ByVal bGrandTotals As Boolean) As Boolean
        Try
            pvPivotGrid.OptionsView.ShowColumnGrandTotals = bGrandTotals
            pvPivotGrid.OptionsView.ShowRowGrandTotals = bGrandTotals
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Passes the criteria text to the grid's prefilter without checking it. An empty string clears
    ''' the prefilter.
    ''' </summary>
    Public Overridable Function NTSSetPrefilter(ByVal strPrefilter As String) As Boolean
        Try
            pvPivotGrid.Prefilter.CriteriaString = strPrefilter
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Called by the grid after a field's expression changes. Until a formula has been set from
    ''' code the guard is empty and nothing is raised. After that, references are rewritten to
    ''' FieldName form and the event is raised with the field's FieldName.
    ''' </summary>
    Public Overridable Sub pvPivotGrid_FieldUnboundExpressionChanged(ByVal sender As Object, ByVal e As PivotFieldEventArgs) Handles pvPivotGrid.FieldUnboundExpressionChanged
        Dim strFormula As String = e.Field.UnboundExpression
        If strFormulaPrecedente <> "" Then
            If FormattaFormulaChange(strFormula) Then
                RaiseEvent NTSFieldUnboundExpressionChanged(e.Field.FieldName, strFormula)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inverse of FormattaFormula: it rewrites each [name] known to the grid back to [FieldName],
    ''' using the same split on "[" and the same whole-string Replace.
    ''' </summary>
    Public Overridable Function FormattaFormulaChange(ByRef strFormula As String) As Boolean
        Dim nPos As Integer
        Dim strCampo As String = ""
        Dim strPezzo As String
        Try
            For Each strPezzo In strFormula.Split(New Char() {"["c})
                If strPezzo <> "" Then
                    nPos = InStr(strPezzo, "]")
                    If nPos > 0 Then
                        strCampo = Mid(strPezzo, 1, nPos - 1)
                        If strCampo <> "" Then
                            If pvPivotGrid.Fields.Contains(pvPivotGrid.Fields(strCampo)) Then
                                strFormula = Replace(strFormula, "[" & strCampo & "]", "[" & pvPivotGrid.Fields(strCampo).FieldName & "]")
                            End If
                        End If
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Only when CLN__STD.IsBis() is true, it renders the grid into an image stored in the
    ''' control's Tag and then raises the mouse-enter handling. The layout methods call it after
    ''' each change while the grid is visible.
    ''' </summary>
    Public Overridable Function IS_AggiornaImmagine() As Boolean
        Try
            If CLN__STD.IsBis() Then
                If Me.Tag IsNot Nothing Then
                    Try
                        ' The previous image is disposed before it is replaced. A failure here is
                        ' ignored, so a Tag that does not hold an Image does not stop the refresh.
                        CType(Me.Tag, Image).Dispose()
                    Catch exDispose As Exception
                    End Try
                    Me.Tag = Nothing
                End If
                Dim img As Image = Nothing
                Using ms As New System.IO.MemoryStream
                    pvPivotGrid.ExportToImage(ms)
                    ' The image is copied into a new Bitmap because an image loaded from a stream
                    ' depends on that stream, which the Using block closes.
                    Using imgTmp As Image = Image.FromStream(ms)
                        img = New Bitmap(imgTmp)
                    End Using
                End Using
                Me.Tag = img
                ' Runs the control's mouse-enter handling straight after the new image is stored
                ' in Tag.
                Me.OnMouseEnter(New EventArgs)
            End If
            Return True
        Catch ex As Exception
            Dim strEx As String
            strEx = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ' classe oTag della griglia
    Public Class oTag
        ''' <summary>
        ''' Metadata attached to each field's Tag. strAlias is the key used by every lookup by name,
        ''' and strTipo is the type code that decides formatting, area rules and percentage
        ''' handling.
        ''' </summary>
        Public strAlias As String
        Public strTipo As String
    End Class

End Class
