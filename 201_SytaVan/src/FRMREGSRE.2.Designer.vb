Partial Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pnTool As SytaVan.NTSPanel
    Public WithEvents pnInfo As SytaVan.NTSPanel
    Public WithEvents pnGrid As SytaVan.NTSPanel
    Public WithEvents pnBottom As SytaVan.NTSPanel
    Public WithEvents cmdSospendi As SytaVan.NTSButton
    Public WithEvents cmdApri As SytaVan.NTSButton
    Public WithEvents cmdEsci As SytaVan.NTSButton
    Public WithEvents cmdStrumenti As SytaVan.NTSButton
    Public WithEvents cmdCancella As SytaVan.NTSButton
    Public WithEvents cmdRipristina As SytaVan.NTSButton
    Public WithEvents cmdTestata As SytaVan.NTSButton
    Public WithEvents cmdEvadi As SytaVan.NTSButton
    Public WithEvents cmdZoom As SytaVan.NTSButton
    Public WithEvents pnClie As SytaVan.NTSPanel
    Public WithEvents fmClie As SytaVan.NTSGroupBox
    Public WithEvents lbClie As SytaVan.NTSLabel
    Public WithEvents pnArti As SytaVan.NTSPanel
    Public WithEvents lbDescClie As SytaVan.NTSLabel
    Public WithEvents lbInfoClie As SytaVan.NTSLabel
    Public WithEvents cmdPremi As SytaVan.NTSButton
    Public WithEvents pnTotali As SytaVan.NTSPanel
    Public WithEvents lbXx_dapagare As SytaVan.NTSLabel
    Public WithEvents pnRighe As SytaVan.NTSPanel
    Public WithEvents pnTastierino As SytaVan.NTSPanel
    Public WithEvents cmdC As SytaVan.NTSButton
    Public WithEvents cmdPunto As SytaVan.NTSButton
    Public WithEvents cmd9 As SytaVan.NTSButton
    Public WithEvents cmd8 As SytaVan.NTSButton
    Public WithEvents cmd7 As SytaVan.NTSButton
    Public WithEvents cmd6 As SytaVan.NTSButton
    Public WithEvents cmd5 As SytaVan.NTSButton
    Public WithEvents cmd4 As SytaVan.NTSButton
    Public WithEvents cmd3 As SytaVan.NTSButton
    Public WithEvents cmd2 As SytaVan.NTSButton
    Public WithEvents cmd1 As SytaVan.NTSButton
    Public WithEvents cmdOk As SytaVan.NTSButton
    Public WithEvents cmd00 As SytaVan.NTSButton
    Public WithEvents cmd0 As SytaVan.NTSButton
    Public WithEvents cmdScn As SytaVan.NTSButton
    Public WithEvents cmdX As SytaVan.NTSButton
    Public WithEvents grRighe As SytaVan.NTSGrid
    Public WithEvents grvRighe As SytaVan.NTSGridView
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents cmdDx As SytaVan.NTSButton
    Public WithEvents cmdGiu As SytaVan.NTSButton
    Public WithEvents cmdSu As SytaVan.NTSButton
    Public WithEvents cmdSx As SytaVan.NTSButton

End Class
