Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Data of the menu access screen (FRM__GACC): the menu rows with the block state of an operator
''' (ACCOPEU) or of a group of operators (ACCOPER), and the writing of that state. A program with
''' no row, or with abilit 'S', is open; 'N' blocks it (as CLD__MENU.LegMenu reads them).
''' </summary>
Public Class CLD__GACC
  Inherits CLD__BASE

  ''' <summary>
  ''' The menu rows, headings (mnprogr '.') included as the parents of the tree, (mnlivello, mnliv1..3, mnprogr, mndescr) with xx_operat, the state for operator
  ''' strOperat ('S' when strOperat is ""), and xx_gruppo, the state for group nGruppo (-1: the
  ''' operator's own group; 'S' when there is neither).
  ''' </summary>
  Public Overridable Function GetMenupop(ByVal strOperat As String, ByVal nGruppo As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = "SELECT mnlivello, mnliv1, mnliv2, mnliv3, mnprogr, mndescr, " & _
      " COALESCE((SELECT MAX(mnou_abilit) FROM accopeu WHERE mnou_opnome = @p0 AND mnou_nomprog = menupop.mnprogr), 'S') AS xx_operat, " & _
      " COALESCE((SELECT MAX(mnop_abilit) FROM accoper WHERE mnop_nomprog = menupop.mnprogr AND " & _
      "   (mnop_gruppo = @p1 OR (@p1 = -1 AND mnop_gruppo IN (SELECT opgruppo FROM operat WHERE opnome = @p0)))), 'S') AS xx_gruppo " & _
       " FROM menupop WHERE mnprogr IS NOT NULL AND mnprogr <> '' " & _
      " ORDER BY mnlivello, mnliv1, mnliv2, mnliv3"
    dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBPRC, strOperat, nGruppo)
    Return True
  End Function

  ''' <summary>True when operator strOperat exists.</summary>
  Public Overridable Function EsisteOperatore(ByVal strOperat As String) As Boolean
    Return OpenRecordsetPar("SELECT opnome FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBPRC, strOperat).Rows.Count > 0
  End Function

  ''' <summary>True when group nGruppo is the group of an operator or of a role.</summary>
  Public Overridable Function EsisteGruppo(ByVal nGruppo As Integer) As Boolean
    Return OpenRecordsetPar("SELECT opgruppo FROM operat WHERE opgruppo = @p0 UNION SELECT ru_gruppo FROM ruoli WHERE ru_gruppo = @p0", _
                            CLE__APP.DBTIPO.DBPRC, nGruppo).Rows.Count > 0
  End Function

  ''' <summary>The group of operators that strFiltro names: its number, or a role code of RUOLI; -2 when neither.</summary>
  Public Overridable Function GetGruppo(ByVal strFiltro As String) As Integer
    Dim dtt As DataTable
    If IsNumeric(strFiltro) Then
      If EsisteGruppo(NTSCInt(strFiltro)) Then Return NTSCInt(strFiltro)
      Return -2
    End If
    dtt = OpenRecordsetPar("SELECT ru_gruppo FROM ruoli WHERE ru_codruol = @p0 AND ru_gruppo IS NOT NULL", CLE__APP.DBTIPO.DBPRC, strFiltro)
    If dtt.Rows.Count = 0 Then Return -2
    Return NTSCInt(dtt.Rows(0)!ru_gruppo)
  End Function

  ''' <summary>Writes the state strAbilit ('S'/'N') of program strProg for strChi, an operator (ACCOPEU) or a group code (ACCOPER).</summary>
  Public Overridable Function ScriviAccesso(ByVal strTabella As String, ByVal strProg As String, ByVal strChi As String, ByVal strAbilit As String) As Boolean
    If strTabella.ToUpper = "ACCOPER" Then
      If ExecutePar("UPDATE accoper SET mnop_abilit = @p2 WHERE mnop_gruppo = @p0 AND mnop_nomprog = @p1", CLE__APP.DBTIPO.DBPRC, NTSCInt(strChi), strProg, strAbilit) = 0 Then
        ExecutePar("INSERT INTO accoper (mnop_gruppo, mnop_nomprog, mnop_abilit) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBPRC, NTSCInt(strChi), strProg, strAbilit)
      End If
    Else
      If ExecutePar("UPDATE accopeu SET mnou_abilit = @p2 WHERE mnou_opnome = @p0 AND mnou_nomprog = @p1", CLE__APP.DBTIPO.DBPRC, strChi, strProg, strAbilit) = 0 Then
        ExecutePar("INSERT INTO accopeu (mnou_opnome, mnou_nomprog, mnou_abilit) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBPRC, strChi, strProg, strAbilit)
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' For program strProg, every operator (ACCOPEU: codice = opnome) or every group of operators and
  ''' roles (ACCOPER: codice = the group) with its state xx_abilit ('S' when it has no row).
  ''' </summary>
  Public Overridable Function GetAccessi(ByVal strTabella As String, ByVal strProg As String) As DataTable
    If strTabella.ToUpper = "ACCOPER" Then
      Return OpenRecordsetPar("SELECT g.codice, COALESCE((SELECT MAX(mnop_abilit) FROM accoper WHERE mnop_gruppo = g.codice AND mnop_nomprog = @p0), 'S') AS xx_abilit " & _
        " FROM (SELECT opgruppo AS codice FROM operat WHERE opgruppo IS NOT NULL UNION SELECT ru_gruppo FROM ruoli WHERE ru_gruppo IS NOT NULL) g ORDER BY g.codice", _
        CLE__APP.DBTIPO.DBPRC, strProg)
    End If
    Return OpenRecordsetPar("SELECT opnome AS codice, COALESCE((SELECT MAX(mnou_abilit) FROM accopeu WHERE mnou_opnome = operat.opnome AND mnou_nomprog = @p0), 'S') AS xx_abilit " & _
      " FROM operat ORDER BY opnome", CLE__APP.DBTIPO.DBPRC, strProg)
  End Function
End Class
