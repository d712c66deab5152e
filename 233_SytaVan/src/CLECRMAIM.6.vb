' Resolves the folders where documents are generated and where templates are read, and splits file
' paths into folder and name. LeggiPercorsi must run before GetPathDaGenerare or GetPathModello,
' because it normalises strCartella_per_documenti and fills the two subfolder names that those
' methods test. Every method either rethrows errors as NTSException or raises them as a remote
' event, as GestErrorCallThrow decides.
Imports System
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLDCRMAIM

Partial Public Class CLECRMAIM
  Inherits CLE__WORD

  ''' <summary>
  ''' Order matters: the base folder gets its trailing backslash before the subfolder names are
  ''' read, so that later concatenation yields a well-formed path. When an error is raised as a
  ''' remote event instead of thrown, the function ends without a Return and yields False.
  ''' </summary>
  Public Overridable Function LeggiPercorsi() As Boolean
    Try

      LeggiCartella_per_documenti()
      LeggiNomeSottocartella()
      LeggiNomeSottocartellaIn()
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function



  Public Overridable Function LeggiNomeSottocartella() As Boolean
    Dim strNomeCampo As String = ""
    Try
      strNomeCampo = "BSCRMAIM"
      ' A result of "." means the key was not found in the OPZIONIUT section, which triggers the
      ' OPZIONI lookup below.
      strNomesottocartella = oCldMaim.GetSettingBus(strNomeCampo, "OPZIONIUT", ".", "Nomesottocartella", ".", " ", ".").Trim

      'se qua dopo essere cercato sia in UTENTE sia in GENERALE ancora non l'ho trovato pongo DEFAULT
      If strNomesottocartella = "." Then strNomesottocartella = oCldMaim.GetSettingBus(strNomeCampo, "OPZIONI", ".", "Nomesottocartella", ".", " ", ".").Trim
      If strNomesottocartella = "." Then strNomesottocartella = "DEFAULT"

      ' The comparison ignores case, so "opnome" or "OpNome" also select the current user's name
      ' as the subfolder.
      If UCase(strNomesottocartella) = "OPNOME" Then strNomesottocartella = oApp.User.Nome.Trim

      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function
  Public Overridable Function LeggiNomeSottocartellaIn() As Boolean
    Dim strNomeCampo As String = ""
    Try
      strNomeCampo = "BSCRMAIM"
      ' Same lookup chain as LeggiNomeSottocartella, but for the input subfolder used by
      ' GetPathModello.
      strNomesottocartellaIn = oCldMaim.GetSettingBus(strNomeCampo, "OPZIONIUT", ".", "NomesottocartellaIn", ".", " ", ".").Trim

      'se qua dopo essere cercato sia in UTENTE sia in GENERALE ancora non l'ho trovato pongo DEFAULT
      If strNomesottocartellaIn = "." Then strNomesottocartellaIn = oCldMaim.GetSettingBus(strNomeCampo, "OPZIONI", ".", "NomesottocartellaIn", ".", " ", ".").Trim
      If strNomesottocartellaIn = "." Then strNomesottocartellaIn = "DEFAULT"

      If UCase(strNomesottocartellaIn) = "OPNOME" Then strNomesottocartellaIn = oApp.User.Nome.Trim

      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  Public Overridable Function LeggiCartella_per_documenti() As Boolean

    Try

      ' An empty folder becomes "\", because Right("", 1) returns "", which differs from "\".
      If Right(strCartella_per_documenti, 1) <> "\" Then strCartella_per_documenti = strCartella_per_documenti & "\"
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function


  Overridable Function GetPathDaGenerare(ByVal stredModello As String) As String
    Dim strPath As String = ""

    Try

      ' "DEFAULT" keeps output beside the template. For example, "C:\Mod\a.doc" gives "C:\Mod\".
      If strNomesottocartella = "DEFAULT" Then
        strPath = GetPercorsoDaFile(stredModello)

      Else
        ' With base "C:\Doc\" and subfolder "Mario", this gives "C:\Doc\Mario", and the check
        ' below turns it into "C:\Doc\Mario\".
        strPath = strCartella_per_documenti & strNomesottocartella
      End If

      ' An empty result, for example from a template path with no backslash, falls back to the
      ' Office directory.
      If strPath.Trim = "" Then strPath = oApp.OfficeDir

      If Right(strPath, 1) <> "\" Then strPath = strPath & "\"
      Return strPath
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return ""
      End If
    End Try

  End Function
  Overridable Function GetPathModello(ByVal stredModello As String) As String
    Dim strPath As String = ""

    Try

      ' Mirrors GetPathDaGenerare but uses the input subfolder name, so templates and generated
      ' files can live in different folders.
      If strNomesottocartellaIn = "DEFAULT" Then
        strPath = GetPercorsoDaFile(stredModello)

      Else
        strPath = strCartella_per_documenti & strNomesottocartellaIn
      End If

      If strPath.Trim = "" Then strPath = oApp.OfficeDir

      If Right(strPath, 1) <> "\" Then strPath = strPath & "\"
      Return strPath
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return ""
      End If
    End Try

  End Function

  Public Overrides Function GetPercorsoDaFile(ByVal strFileOut As String) As String
    Dim lenPath As Integer = 0
    Dim i As Integer = 0
    Dim Mstrpath As String = ""

    Try

      Mstrpath = ""

      i = Len(strFileOut)
      ' Scans backwards so that lenPath holds the position of the last backslash, or stays 0 if
      ' there is none.
      Do While i >= 1
        If Mid(strFileOut, i, 1) = "\" Then
          lenPath = i
          Exit Do
        End If
        i = i - 1
      Loop

      ' For "C:\a\b.doc" the last backslash is at position 5, so Left gives "C:\a" and the result
      ' is "C:\a\". Without any backslash the result is "".
      If lenPath > 0 Then
        Mstrpath = Left(strFileOut, lenPath - 1) & "\"
      End If
      Return Mstrpath
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return ""
      End If
    End Try
  End Function


  Public Overrides Function GetNomeDaFile(ByVal strFileOut As String) As String
    Dim lenPath As Integer = 0
    Dim Mstrpath As String = ""
    Dim i As Integer = 0

    Try

      Mstrpath = ""

      i = Len(strFileOut)
      Do While i >= 1
        If Mid(strFileOut, i, 1) = "\" Then
          lenPath = i
          Exit Do
        End If
        i = i - 1
      Loop


      If lenPath > 0 Then
        ' The text after the last backslash is shortened by CheckLungExt's count. For "C:\a\b.doc"
        ' (length 10, lenPath 5), a count of 4 yields "b". A path with no backslash returns "".
        Mstrpath = Mid(strFileOut, lenPath + 1, strFileOut.Length - lenPath - CheckLungExt(strFileOut))
      End If
      Return Mstrpath
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Return ""
      End If
    End Try
  End Function

End Class
