/*
 * Reads nnmatrics rows for a company, adds descriptions from joined tables, and then fills each
 * row with a decoded status and flags that show whether contract movements and renewable contracts
 * exist for it. The short GetData overload forwards to the full one with an empty strMatrprod. The
 * full overload first lets a custom function take over through CheckInvokeCustomFunction.
 * GetTabAext, GetDataHlco and GetComponenti each run one query filtered by company and return the
 * result through a ref DataSet. Each method wraps failures in NTSException via CLN__STD.GestError
 * and passes along any SQL text built so far.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.Common;
using Microsoft.VisualBasic;
using SytaVan;

namespace SytaVan
{
    /// <summary>
    /// The methods use members inherited from CLD__BASE (OpenRecordset, TraduciWhere, oApp and
    /// CustomClass), and each is virtual, so a subclass can replace it.
    /// </summary>
    public class CLDCSHLMA : CLD__BASE
    {
        // ''' <summary>
        // ''' GetData [procedura standard]
        // ''' Metodo che estrae i dati richiesti dal programma principale
        // ''' </summary>
        public virtual bool GetData(string strDitta, string strHlmaCodart, int lHlmaConto, string strHlmaQuery,
            bool bckCoddest, string stredCoddest, bool bckPadre, string stredPadre, string stredMatricolaP, string strDescr,
            string strFxaxWhere, ref DataSet dsHlma)
        {
            bool argretGetData = false;
            try
            {
                // Passing an empty strMatrprod means the rl_matrprod filter in the full overload
                // is never applied through this entry point.
                argretGetData = GetData(strDitta, strHlmaCodart, lHlmaConto, strHlmaQuery, bckCoddest, stredCoddest, bckPadre, stredPadre, stredMatricolaP, strDescr, strFxaxWhere, "", ref dsHlma);
            }
            catch (Exception ex)
            {
                object oThis = this;
                // An NTSException thrown by the full overload is caught here as well and passed
                // through GestError again, with no SQL text available at this level.
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
            }

            return argretGetData;
        }


        // ''' <summary>
        // ''' GetData [procedura standard]
        // ''' Metodo che estrae i dati richiesti dal programma principale
        // ''' </summary>
        public virtual bool GetData(string strDitta, string strHlmaCodart, int lHlmaConto, string strHlmaQuery,
            bool bckCoddest, string stredCoddest, bool bckPadre, string stredPadre, string stredMatricolaP, string strDescr,
            string strFxaxWhere, string strMatrprod, ref DataSet dsHlma)
        {
            string strSQL = string.Empty;
            string strTplStatus = string.Empty;
            // Args follows the parameter order so a custom function can read and change the
            // values; index 12 holds dsHlma.
            ArrayList Args = new ArrayList(new object[] { strDitta, strHlmaCodart, lHlmaConto, strHlmaQuery, bckCoddest, stredCoddest, bckPadre, stredPadre, stredMatricolaP, strDescr, strFxaxWhere, strMatrprod, dsHlma });
            object oResult = null;

            try
            {
                // When a custom function handles the call, its DataSet is taken back from Args[12]
                // and its result becomes the return value, and the built-in query is skipped.
                if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref Args, ref oResult))
                {
                    dsHlma = (DataSet)Args[12];
                    return Convert.ToBoolean(oResult);
                }

                // The query only seeds xx_status, xx_esistecontr and xx_rinnovo, and the row loop
                // below fills them in; xx_seleziona stays 'N'.
                strSQL = "SELECT nnmatrics.*, a1.ar_descr as xx_codart, an_descr1 as xx_conto, ";
                strSQL = strSQL + "       dd_nomdest as xx_coddest, a2.ar_descr as xx_codartp, 'N' as xx_seleziona,";
                strSQL = strSQL + "       og_descont + ' ' + og_descont2 as xx_incarass, '' AS xx_status,";
                strSQL = strSQL + "       'N' AS xx_esistecontr, 'N' AS xx_rinnovo FROM nnmatrics ";
                strSQL = strSQL + "  LEFT JOIN artico a1 ON nnmatrics.codditt = a1.codditt AND nnmatrics.rl_codart = a1.ar_codart";
                strSQL = strSQL + "  LEFT JOIN anagra ON nnmatrics.codditt = anagra.codditt AND nnmatrics.rl_conto = anagra.an_conto";
                strSQL = strSQL + "  LEFT JOIN destdiv ON nnmatrics.codditt = destdiv.codditt AND nnmatrics.rl_conto = destdiv.dd_conto AND nnmatrics.rl_coddest = destdiv.dd_coddest";
                strSQL = strSQL + "  LEFT JOIN anaext ON nnmatrics.codditt = anaext.codditt AND nnmatrics.rl_codart = anaext.ax_codart AND nnmatrics.rl_matric = anaext.ax_matric";
                strSQL = strSQL + "  LEFT JOIN artico a2 ON nnmatrics.codditt = a2.codditt AND nnmatrics.rl_codartp = a2.ar_codart";
                strSQL = strSQL + "  LEFT JOIN organig ON nnmatrics.codditt = organig.codditt AND nnmatrics.rl_incarass = organig.og_progr";
                strSQL = strSQL + " AND og_tipork <> 'L' AND og_conto = 0 AND og_codlead = 0";
                // strHlmaQuery is inserted as the first predicate, so it must be a complete
                // condition; every filter added after it starts with AND.
                strSQL = strSQL + " WHERE " + strHlmaQuery;
                // Interaction.IIf receives both branches already evaluated, so the coddest text is
                // built even when bckCoddest is false, but only the chosen branch is appended.
                strSQL = strSQL + "  AND nnmatrics.codditt = " + CLN__STD.CStrSQL(strDitta) + Interaction.IIf(bckCoddest, " AND rl_coddest = " + Convert.ToString(CLN__STD.NTSCInt(stredCoddest)), "");
                strSQL = strSQL + Interaction.IIf(string.IsNullOrEmpty(strDescr) ? false : true, " AND a1.ar_descr LIKE " + CLN__STD.CStrSQL(strDescr), "");

                // The parent filters, strMatrprod included, apply only when bckPadre is set;
                // otherwise stredPadre, stredMatricolaP and strMatrprod have no effect.
                if (bckPadre)
                {
                    strSQL = strSQL + " AND nnmatrics.rl_codartp = " + CLN__STD.CStrSQL(stredPadre);
                    strSQL = strSQL + Interaction.IIf(string.IsNullOrEmpty(stredMatricolaP) ? false : true, " AND nnmatrics.rl_matricp = " + CLN__STD.CStrSQL(stredMatricolaP), "");
                    // A value made only of blanks counts as empty here and adds no filter.
                    if (!string.IsNullOrEmpty(strMatrprod.Trim()))
                    {
                        // A value under 30 characters without a trailing % becomes a prefix match,
                        // so 'AB12' turns into 'AB12%'; 'AB12%' or a 30-character value is used
                        // unchanged.
                        if (strMatrprod.Length < 30 && Strings.Right(strMatrprod, 1) != "%")
                            strMatrprod = strMatrprod + "%";
                        strSQL = strSQL + " AND rl_matrprod LIKE " + CLN__STD.CStrSQL(strMatrprod);
                    }
                }
                // Zero means no account filter.
                if (lHlmaConto != 0)
                    strSQL = strSQL + " AND rl_conto = " + CLN__STD.CStrSQL(lHlmaConto);
                if (!string.IsNullOrEmpty(strFxaxWhere))
                    TraduciWhere(strFxaxWhere, ref strSQL);

                dsHlma = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMATRICS", null, null);
                // Each returned row triggers up to two more lookups against nnmovctra, so the
                // query count grows with the row count: 50 rows mean up to 101 statements.
                for (int n = 0; n <= dsHlma.Tables["NNMATRICS"].Rows.Count - 1; n++)
                {
                    DataRow rowHlma = dsHlma.Tables["NNMATRICS"].Rows[n];
                    // A status other than a blank or A to D leaves xx_status at the empty string
                    // set by the query.
                    strTplStatus = CLN__STD.NTSCStr(rowHlma["rl_status"]);
                    //Decodifico lo stato
                    switch (strTplStatus)
                    {
                        case " ":
                            rowHlma["xx_status"] = "In uso";         //Attivo
                            break;
                        case "A":
                            rowHlma["xx_status"] = "Disinstallata";  //Disactive
                            break;
                        case "B":
                            rowHlma["xx_status"] = "Persa";          //Lost
                            break;
                        case "C":
                            rowHlma["xx_status"] = "In uso no servizi"; //NoSvc
                            break;
                        case "D":
                            rowHlma["xx_status"] = "Altro";
                            break;
                    }
                    //Verifica se nei movimenti ci sono righe di contratto
                    strSQL = "SELECT TOP 1 nnr_codart FROM nnmovctra WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                    strSQL = strSQL + "   AND nnr_codart = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowHlma["rl_codart"]));
                    strSQL = strSQL + "   AND nnr_matric = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowHlma["rl_matric"]));
                    // TOP 1 is enough because the check only needs to know whether any movement
                    // exists for the same rl_codart and rl_matric.
                    if (OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, null).Rows.Count > 0)
                    {
                        rowHlma["xx_esistecontr"] = "S";
                        //Verifico se è rinnoviabile
                        strSQL = "SELECT TOP 1 nnr_codart " + " FROM nnmovctra " +
                                     "  INNER JOIN nnrinnovi ON nnmovctra.codditt = nnrinnovi.codditt AND nnmovctra.nnr_numcontr = nnrinnovi.nnr_numcontr AND nnmovctra.nnr_rinnid = nnrinnovi.nnr_rinnid" +
                                      "  WHERE nnmovctra.codditt = " + CLN__STD.CStrSQL(strDitta);
                        strSQL = strSQL + "   AND nnmovctra.nnr_codart = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowHlma["rl_codart"]));
                        strSQL = strSQL + "   AND nnmovctra.nnr_matric = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(rowHlma["rl_matric"]));
                        strSQL = strSQL + "   AND nnrinnovi.nnr_statusp = 'C'";
                        // The renewal check runs only after a contract movement is found, so
                        // xx_rinnovo is 'S' only when xx_esistecontr is also 'S'. It also needs a
                        // joined nnrinnovi row with nnr_statusp 'C'.
                        if (OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, null).Rows.Count > 0)
                            rowHlma["xx_rinnovo"] = "S";
                    }
                }
                // AcceptChanges marks the edited rows Unchanged, so the computed xx_ values do not
                // show up as pending modifications.
                dsHlma.Tables["NNMATRICS"].AcceptChanges();
                return true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                // strSQL is reused inside the loop, so a failure there reports that per-row
                // statement rather than the main query.
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, oApp.InfoError, "", false));
            }
        }


        // ''' <summary>
        // ''' GetTabAext [procedura standard]
        // ''' Recuperare le anagrafiche per visualizzare le informazioni ripetitive del'anagrafica di magazzino
        // ''' </summary>
        public virtual bool GetTabAext(string strDitta, string strTipoConto, ref DataSet dsTabaext)
        {
            bool bolRetVal = false;
            string strSQL = string.Empty;

            try
            {
                strSQL = "SELECT * FROM tabaext WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND tb_tipork = " + CLN__STD.CStrSQL(strTipoConto);
                dsTabaext = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABAEXT", null, null);
                // The DataSet is returned through dsTabaext even when it is empty; the return
                // value only says whether any row matched both the company and strTipoConto.
                if (dsTabaext.Tables["TABAEXT"].Rows.Count > 0)
                    bolRetVal = true;
                return bolRetVal;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, oApp.InfoError, "", false));
            }
        }


        // ''' <summary>
        // ''' GetDataHlco [procedura standard]
        // ''' Metodo che estrae i componenti
        // ''' </summary>
        public virtual bool GetDataHlco(string strDitta, string strMtcoCodart, string strMtcoMatric, ref DataSet ds)
        {
            string strSQL = string.Empty;

            try
            {
                strSQL = "SELECT * FROM nnmatrcom WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                strSQL = strSQL + " AND rlc_codart = " + CLN__STD.CStrSQL(strMtcoCodart);
                strSQL = strSQL + " AND rlc_matric = " + CLN__STD.CStrSQL(strMtcoMatric);
                strSQL = strSQL + " ORDER BY codditt, rlc_codart, rlc_matric, rlc_riga";

                // Rows come back ordered by rlc_riga within the article and matric, in a table
                // named NNMATRCOM.
                ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMATRCOM", null, null);
                // The method returns true whenever the query succeeds, even when no rows match, so
                // callers must check the row count themselves.
                return true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, oApp.InfoError, "", false));
            }
        }


        // ''' <summary>
        // ''' GetComponenti [procedura standard]
        // ''' Metodo che estrae i componenti
        // ''' </summary>
        public virtual bool GetComponenti(string strDitta, string strCodart, string strMatric, ref DataSet ds)
        {
            string strSQL = string.Empty;

            try
            {
                strSQL = "SELECT * FROM nnmatrcom WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                strSQL = strSQL + " AND rlc_codart = " + CLN__STD.CStrSQL(strCodart);
                strSQL = strSQL + " AND rlc_matric = " + CLN__STD.CStrSQL(strMatric);
                strSQL = strSQL + " ORDER BY codditt, rlc_codart, rlc_matric, rlc_riga";

                // The query is identical to GetDataHlco's, but the result table is named
                // NNMATRICS, so callers must read ds.Tables["NNMATRICS"].
                ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "NNMATRICS", null, null);
                return true;
            }
            catch (Exception ex)
            {
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, oApp.InfoError, "", false));
            }
        }
    }
}
