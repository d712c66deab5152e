Option Strict Off
Option Explicit On

' Members of FRMRMINVE that Init and Load call.
Partial Public Class FRMRMINVE

  ''' <summary>Landscape layout: the controls of InitializeComponent; Load docks the function,
  ''' count and tool panels on the right when strVersoSchermo is "O".</summary>
  Public Overridable Sub InitializeComponentOrizzontale()
    InitializeComponent()
  End Sub

  ''' <summary>Grid font from setting DimensioneFontGriglia (0 keeps the designer fonts).</summary>
  Public Overridable Function CaratteriGrandi() As Boolean
    Try
      Dim nDimFont As Integer = NTSCInt(oMenu.GetSettingBus("BSRMMENU", "OPZIONI", ".", "DimensioneFontGriglia", "0", ".", "0"))
      If nDimFont = 0 Then Return True
      grvInve.Appearance.Row.Font = New Font("Tahoma", nDimFont, FontStyle.Bold)
      grvInve.Appearance.HeaderPanel.Font = New Font("Tahoma", nDimFont, FontStyle.Bold)
      Return True
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  ''' <summary>Scales the font of every control but panels and the form by dMoltiplicatoreInterfaccia.</summary>
  Public Overridable Sub AdeguaFontSmartphone(ByVal oControl As System.Windows.Forms.Control)
    Try
      If Not (oControl.GetType Is GetType(NTSPanel) OrElse oControl.GetType Is GetType(FRMRMINVE)) Then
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
