' A child form that shows, in a read-only grid, the rows of the account named in lbConto, with a
' total, and lets the user move between accounts with first, previous, next and last toolbar
' buttons. The caller must call Init, which builds the designer controls, and InitEntity, which
' attaches the business object oCleSchc, before the form loads. On Load the form sets up the grid
' columns, has oCleSchc.ApriGrcf fill dsGrcf, the account labels and the total, and binds a copy
' of the KEYMAG table through dcGrcf. Each navigation button adjusts lPosition and passes a
' modifier to CambiaConto, which refills the same dataset and rebinds the grid the same way.
Option Strict Off
Option Explicit On


Imports System.Data.SqlClient


Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors.Repository
Partial Public Class FRMMGGRCF
    Inherits FRM__CHIL
    ''' <summary>
    ''' Business object that loads and browses the data; Load dereferences it, so InitEntity must
    ''' have set it before the form is shown.
    ''' </summary>
    Public oCleSchc As CLEMGSCHC
    ''' <summary>
    ''' Filled by ApriGrcf and by CambiaConto; the grid binds to a copy of its KEYMAG table, never
    ''' to the table itself, so the dataset can be refilled while the grid still holds the previous
    ''' copy.
    ''' </summary>
    Public dsGrcf As New DataSet
    Public dcGrcf As New BindingSource
    Public oCallParams As CLE__CLDP
    Public bControlloEsistenza As Boolean = False
    Public bNoModal As Boolean = False
    ''' <summary>
    ''' Copied into oCleSchc.strWhereCRM only at Load, just before ApriGrcf, so it must be set
    ''' before the form loads; later changes do not reach oCleSchc.
    ''' </summary>
    Public strGrcfWhereCRM As String = ""
    ''' <summary>
    ''' Browse position passed to CambiaConto; the buttons set it to 0 or 999999 or move it by one,
    ''' and nothing here clamps it, so Previous at 0 gives -1.
    ''' </summary>
    Public lPosition As Integer = 0


#Region "Init"
    ''' <summary>The designer's InitializeComponent runs in Init, not here.</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When Ditta is empty the application's company is used. InitializeComponent runs here, so no
    ''' control exists until Init returns; MinimumSize is read afterwards, making the designer size
    ''' the smallest allowed size. Always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        InitializeComponent()
        MinimumSize = Me.Size

        Return True
    End Function

    ''' <summary>
    ''' AddHandler does not check for an existing subscription, so calling this twice makes
    ''' GestisciEventiEntity run twice per RemoteEvent.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleSchc As CLEMGSCHC)
        oCleSchc = cleSchc
        AddHandler oCleSchc.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        ' The closing InitControlsBeginEndInit(Me, True) sits outside the Try, so the pair is
        ' balanced even when column setup throws.
        InitControlsBeginEndInit(Me, False)
        Try
            'Standard Toolbar
            Try
                tlbPrimo.GlyphPath = oApp.ChildImageDir + "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir + "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir + "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir + "\movelast.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir + "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir + "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception
            End Try

            'Griglia schede
            grvGrcf.NTSSetParam(oMenu, oApp.Tr(Me, 128648458394375000, "Griglia visualizzazione schede Clienti/Fornitori"))

            ' Text columns take a caption and flags; numeric columns take a display format,
            ' amounts and quantities "#,##0.00" with 15, while the store and phase columns use "0"
            ' with the extra bounds 0 and 9999.
            km_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128650118980781250, "Cod. Articolo"), 0, True)
            km_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118980937500, "Mag."), "0", 4, 0, 9999)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128650118981093750, "Descrizione"), 0, True)
            Espr1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118981406250, "Quantità"), "#,##0.00", 15)
            Espr2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118981562500, "Totale Vend/Acq"), "#,##0.00", 15)

            mm_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118981875000, "Prz/Qtà"), "#,##0.00", 15)
            km_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118982031250, "Fase"), "0", 4, 0, 9999)
            descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128650118982187500, "Descr. Fase"), 0, True)

            xx_przmedio.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650152768281250, "Prezzo Medio"), "#,##0.00", 15)
            ar_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128650165274375000, "UM"), 0, True)

            quant01.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650152768906250, "Qtà 1 TC"), "#,##0.00", 15)
            quant02.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650152769062500, "Qtà 2 TC"), "#,##0.00", 15)
            quant03.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129891875000, "Qtà 3 TC"), "#,##0.00", 15)
            quant04.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892031250, "Qtà 4 TC"), "#,##0.00", 15)
            quant05.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892187500, "Qtà 5 TC"), "#,##0.00", 15)
            quant06.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892343750, "Qtà 6 TC"), "#,##0.00", 15)
            quant07.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892500000, "Qtà 7 TC"), "#,##0.00", 15)
            quant08.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892656250, "Qtà 8 TC"), "#,##0.00", 15)
            quant09.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650129892812500, "Qtà 9 TC"), "#,##0.00", 15)
            quant10.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118983750000, "Qtà 10 TC"), "#,##0.00", 15)
            quant11.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118983906250, "Qtà 11 TC"), "#,##0.00", 15)
            quant12.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984062500, "Qtà 12 TC"), "#,##0.00", 15)
            quant13.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984218750, "Qtà 13 TC"), "#,##0.00", 15)
            quant14.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984375000, "Qtà 14 TC"), "#,##0.00", 15)
            quant15.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984531250, "Qtà 15 TC"), "#,##0.00", 15)
            quant16.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984687500, "Qtà 16 TC"), "#,##0.00", 15)
            quant17.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118984843750, "Qtà 17 TC"), "#,##0.00", 15)
            quant18.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985000000, "Qtà 18 TC"), "#,##0.00", 15)
            quant19.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985156250, "Qtà 19 TC"), "#,##0.00", 15)
            quant20.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985312500, "Qtà 20 TC"), "#,##0.00", 15)
            quant21.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985468750, "Qtà 21 TC"), "#,##0.00", 15)
            quant22.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985625000, "Qtà 22 TC"), "#,##0.00", 15)
            quant23.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985781250, "Qtà 23 TC"), "#,##0.00", 15)
            quant24.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128650118985937500, "Qtà 24 TC"), "#,##0.00", 15)

            ' The grid is display only: rows can be neither deleted, inserted nor edited.
            grvGrcf.NTSAllowDelete = False
            grvGrcf.NTSAllowInsert = False
            grvGrcf.NTSAllowUpdate = False

            ' The script hook runs after the standard setup, so anything it sets overrides the
            ' values above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
#End Region

#Region "Eventi su Form"
    Public Overridable Sub FRMMGGRCF_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' chiude il datacontainer
            dcGrcf.Dispose()
            If Not dsGrcf Is Nothing Then
                dsGrcf.Dispose()
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMMGGRCF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Tot goes to ApriGrcf together with the two label texts, and after the call its value is
        ' shown in lbTot.
        Dim Tot As Decimal = 0.0
        Try
            InitControls()

            ' The filter must reach oCleSchc before ApriGrcf runs, because ApriGrcf builds the
            ' data it loads.
            oCleSchc.strWhereCRM = strGrcfWhereCRM
            ' On failure the form closes and returns at once, so nothing is bound and the
            ' visibility rules below are not applied.
            If oCleSchc.ApriGrcf(dsGrcf, Tot, lbConto.Text, lbDescrConto.Text) = False Then
                Me.Close()
                Exit Sub
            End If
            ' The grid gets a copy of KEYMAG; AcceptChanges then runs on dsGrcf, after the copy
            ' has been taken.
            dcGrcf.DataSource = dsGrcf.Tables("KEYMAG").Copy
            dsGrcf.AcceptChanges()
            grGrcf.DataSource = dcGrcf

            ' The total is formatted with the application's amount format.
            lbTot.Text = Tot.ToString(oApp.FormatImporti)


            GctlSetRoules()

            ' When FRIENDLY is set, the phase columns and all 24 quantity columns are hidden; they
            ' stay configured, only not shown.
            If FRIENDLY = True Then
                km_fase.Visible = False
                descr.Visible = False

                quant01.Visible = False
                quant02.Visible = False
                quant03.Visible = False
                quant04.Visible = False
                quant05.Visible = False
                quant06.Visible = False
                quant07.Visible = False
                quant08.Visible = False
                quant09.Visible = False
                quant10.Visible = False
                quant11.Visible = False
                quant12.Visible = False
                quant13.Visible = False
                quant14.Visible = False
                quant15.Visible = False
                quant16.Visible = False
                quant17.Visible = False
                quant18.Visible = False
                quant19.Visible = False
                quant20.Visible = False
                quant21.Visible = False
                quant22.Visible = False
                quant23.Visible = False
                quant24.Visible = False
            End If
            ' When IsBis returns True, the print preview button is hidden.
            If IsBis() = True Then
                Me.tlbStampaVideo.Visible = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMMGGRCF_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            ' First and Last set lPosition to 0 or 999999 and pass -999999 or +999999; Previous
            ' and Next move lPosition by one and pass -1 or +1, so starting from 3, Next gives
            ' lPosition 4 and modifier +1.
            lPosition = 0
            CambiaConto(-999999)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            lPosition = lPosition - 1
            CambiaConto(-1)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            lPosition = lPosition + 1
            CambiaConto(+1)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            lPosition = 999999
            CambiaConto(+999999)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim sHeader As String = ""
        Dim sFooter As String = ""
        Try
            ' "".PadLeft(1) is a single space, so labels reading "A", "1" and "B" give the header
            ' "A 1 B"; the footer joins the total caption and the total value the same way.
            sHeader = lbCon.Text + "".PadLeft(1) + lbConto.Text + "".PadLeft(1) + lbDescrConto.Text
            sFooter = lbTotale.Text + "".PadLeft(1) + lbTot.Text
            grvGrcf.NTSPrintPreview(sHeader, sFooter)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help sends an F1 keystroke to the control that has focus, leaving the help handling to
        ' whatever reacts to F1.
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Browse"
    ''' <summary>
    ''' Passes the dataset, both account labels, the total, the modifier and lPosition to
    ''' oCleSchc.CambiaConto, along with CRM and company settings read back from oCleSchc itself.
    ''' Then it rebinds a fresh copy of KEYMAG and updates the total exactly as Load does. If the
    ''' call throws, GestError reports it and the grid keeps its previous copy.
    ''' </summary>
    Public Overridable Sub CambiaConto(ByVal lModificatore As Integer)
        Dim dTot As Decimal = 0.0
        Try
            With oCleSchc
                .CambiaConto(dsGrcf, lbConto.Text, lbDescrConto.Text, dTot, lModificatore, oCleSchc.bModuloCrm, oCleSchc.bIsCRMUser, oCleSchc.bIs15, oCleSchc.nCodcageAccdito, oCleSchc.lIITtsubqcrm, lPosition)

                dcGrcf.DataSource = dsGrcf.Tables("KEYMAG").Copy
                dsGrcf.AcceptChanges()
                grGrcf.DataSource = dcGrcf

                lbTot.Text = dTot.ToString(oApp.FormatImporti)
            End With
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
