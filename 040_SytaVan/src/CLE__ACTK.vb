Option Strict Off
Option Explicit On

''' <summary>
''' The activation key: holds only what CLE__APP.InitActKey and InitModuliAziendaDitta give it.
''' Nothing here makes or reads a key; without one every module mask is 0.
''' </summary>
<Serializable()> Public Class CLE__ACTK
  Public Release As String = ""
  Public Utenti As Integer = 0
  Public Demo As String = ""
  Public DataScad As String = ""
  Public Matricola As Integer = 0
  Public ModuliAbilitati As String = ""
  Public ModuliAcquistati As Integer = 0
  Public ModuliExtAcquistati As Integer = 0
  Public ModuliSupAcquistati As Integer = 0
  Public ModuliSupExtAcquistati As Integer = 0
  Public ModuliPtnAcquistati As Integer = 0
  Public ModuliPtnExtAcquistati As Integer = 0
  Public ModuliAzienda As Integer = 0
  Public ModuliExtAzienda As Integer = 0
  Public ModuliSupAzienda As Integer = 0
  Public ModuliSupExtAzienda As Integer = 0
  Public ModuliPtnAzienda As Integer = 0
  Public ModuliPtnExtAzienda As Integer = 0

  Public Sub InitActKey(ByVal strRelease As String, ByVal nUtenti As Integer, ByVal strDemo As String, ByVal strDataScad As String, _
                        ByVal nMatricola As Integer, ByVal strModuliAbilitati As String, _
                        ByVal nModuli As Integer, ByVal nModuliExt As Integer, ByVal nModuliSup As Integer, ByVal nModuliSupExt As Integer, _
                        ByVal nModuliPtn As Integer, ByVal nModuliPtnExt As Integer)
    Release = strRelease : Utenti = nUtenti : Demo = strDemo : DataScad = strDataScad
    Matricola = nMatricola : ModuliAbilitati = strModuliAbilitati
    ModuliAcquistati = nModuli : ModuliExtAcquistati = nModuliExt
    ModuliSupAcquistati = nModuliSup : ModuliSupExtAcquistati = nModuliSupExt
    ModuliPtnAcquistati = nModuliPtn : ModuliPtnExtAcquistati = nModuliPtnExt
  End Sub

  Public Sub InitModuliAziendaDitta(ByVal nModuli As Integer, ByVal nModuliExt As Integer, ByVal nModuliSup As Integer, _
                                    ByVal nModuliSupExt As Integer, ByVal nModuliPtn As Integer, ByVal nModuliPtnExt As Integer)
    ModuliAzienda = nModuli : ModuliExtAzienda = nModuliExt
    ModuliSupAzienda = nModuliSup : ModuliSupExtAzienda = nModuliSupExt
    ModuliPtnAzienda = nModuliPtn : ModuliPtnExtAzienda = nModuliPtnExt
  End Sub
End Class
