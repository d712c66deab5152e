Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>The colours of the operator's card (FRMSUUSER): its background and its text.</summary>
  Public oSocialColorBack As System.Drawing.Color = System.Drawing.Color.DarkBlue
  Public oSocialColorText As System.Drawing.Color = System.Drawing.Color.White

  ''' <summary>The folder of the program's pictures (the operators' photos, opsuimage).</summary>
  Public Overridable Function getImagesDir() As String
    Return App.ChildImageDir
  End Function
End Class
