' Sets up a child form with a grid, cancel button, check box and panel. Init stores the menu, its
' App and the call parameters, picks DittaCorrente, clears GctlTipoDoc, builds the controls and
' then fixes the minimum size.
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports SytaVan.CLN__STD

Partial Public Class FRMDBTTA1
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP

    Public WithEvents grTtat As NTSGrid
    Public WithEvents grvTtat As NTSGridView
    Public WithEvents cmdCancel As NTSButton
    Public WithEvents ckSerie As NTSCheckBox
    Public WithEvents as_codcent As NTSGridColumn
    Public WithEvents xx_codcent As NTSGridColumn
    Public WithEvents pnTtat As NTSPanel

    Public Shadows Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        'preimpostazione del tipo documento
        GctlTipoDoc = ""
        InitializeComponent()
        ' This runs after InitializeComponent, so Size is the designed size rather than the
        ' default.
        MinimumSize = Size
        Return True
    End Function

End Class
