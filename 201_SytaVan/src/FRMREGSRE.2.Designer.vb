Partial Class FRMREGSRE
    Inherits SytaVan.FRM__CHIL

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents pnTool As SytaVan.SOLNONEXPanel
    Public WithEvents pnInfo As SytaVan.SOLNONEXPanel
    Public WithEvents pnGrid As SytaVan.SOLNONEXPanel
    Public WithEvents pnBottom As SytaVan.SOLNONEXPanel
    Public WithEvents cmdSospendi As SytaVan.SOLNONEXButton
    Public WithEvents cmdApri As SytaVan.SOLNONEXButton
    Public WithEvents cmdEsci As SytaVan.SOLNONEXButton
    Public WithEvents cmdStrumenti As SytaVan.SOLNONEXButton
    Public WithEvents cmdCancella As SytaVan.SOLNONEXButton
    Public WithEvents cmdRipristina As SytaVan.SOLNONEXButton
    Public WithEvents cmdTestata As SytaVan.SOLNONEXButton
    Public WithEvents cmdEvadi As SytaVan.SOLNONEXButton
    Public WithEvents cmdZoom As SytaVan.SOLNONEXButton
    Public WithEvents pnClie As SytaVan.SOLNONEXPanel
    Public WithEvents fmClie As SytaVan.SOLNONEXGroupBox
    Public WithEvents lbClie As SytaVan.SOLNONEXLabel
    Public WithEvents pnArti As SytaVan.SOLNONEXPanel
    Public WithEvents lbDescClie As SytaVan.SOLNONEXLabel
    Public WithEvents lbInfoClie As SytaVan.SOLNONEXLabel
    Public WithEvents cmdPremi As SytaVan.SOLNONEXButton
    Public WithEvents pnTotali As SytaVan.SOLNONEXPanel
    Public WithEvents lbXx_dapagare As SytaVan.SOLNONEXLabel
    Public WithEvents pnRighe As SytaVan.SOLNONEXPanel
    Public WithEvents pnTastierino As SytaVan.SOLNONEXPanel
    Public WithEvents cmdC As SytaVan.SOLNONEXButton
    Public WithEvents cmdPunto As SytaVan.SOLNONEXButton
    Public WithEvents cmd9 As SytaVan.SOLNONEXButton
    Public WithEvents cmd8 As SytaVan.SOLNONEXButton
    Public WithEvents cmd7 As SytaVan.SOLNONEXButton
    Public WithEvents cmd6 As SytaVan.SOLNONEXButton
    Public WithEvents cmd5 As SytaVan.SOLNONEXButton
    Public WithEvents cmd4 As SytaVan.SOLNONEXButton
    Public WithEvents cmd3 As SytaVan.SOLNONEXButton
    Public WithEvents cmd2 As SytaVan.SOLNONEXButton
    Public WithEvents cmd1 As SytaVan.SOLNONEXButton
    Public WithEvents cmdOk As SytaVan.SOLNONEXButton
    Public WithEvents cmd00 As SytaVan.SOLNONEXButton
    Public WithEvents cmd0 As SytaVan.SOLNONEXButton
    Public WithEvents cmdScn As SytaVan.SOLNONEXButton
    Public WithEvents cmdX As SytaVan.SOLNONEXButton
    Public WithEvents grRighe As SytaVan.SOLNONEXGrid
    Public WithEvents grvRighe As SytaVan.SOLNONEXGridView
    Public WithEvents cmdAnnulla As SytaVan.SOLNONEXButton
    Public WithEvents cmdDx As SytaVan.SOLNONEXButton
    Public WithEvents cmdGiu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSu As SytaVan.SOLNONEXButton
    Public WithEvents cmdSx As SytaVan.SOLNONEXButton

End Class
