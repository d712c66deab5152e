Option Strict Off
Option Explicit On

' Members of FRMRMMOVI that Init calls.
Partial Public Class FRMRMMOVI

  ''' <summary>Landscape layout (setting LogisticaVersoSchermo "O", or a smartphone): the controls of InitializeComponent.</summary>
  Public Overridable Sub InitializeComponentOrizzontale()
    InitializeComponent()
  End Sub

  ''' <summary>Scales the font of every control but panels and the form by dMoltiplicatoreInterfaccia.</summary>
  Public Overridable Sub AdeguaFontSmartphone(ByVal oControl As System.Windows.Forms.Control)
    Try
      If Not (oControl.GetType Is GetType(NTSPanel) OrElse oControl.GetType Is GetType(FRMRMMOVI)) Then
        oControl.Font = New Font(oControl.Font.FontFamily, oControl.Font.Size * dMoltiplicatoreInterfaccia, oControl.Font.Style)
      End If
      For Each oCtrl As System.Windows.Forms.Control In oControl.Controls
        AdeguaFontSmartphone(oCtrl)
      Next
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

End Class
