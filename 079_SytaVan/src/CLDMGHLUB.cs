/*
 * Builds the stock of one article, phase and warehouse for a company, split by location, and
 * returns it as a DataSet table named UBICAZ. The work runs through the temporary table TTSTLOCS,
 * whose rows are tagged with the company and an instance id from GetTblInstId. Movement totals
 * after the tabanaz date tb_dtulap are inserted first. Then lotcdef quantities are added, lot-only
 * locations are appended, tt_qtacar is reduced by pending keyprb quantities, empty rows are
 * deleted and, on request, anaubic locations are added. The finally block resets that instance id
 * whether the call succeeds or fails.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data.Common;
using SytaVan;
namespace SytaVan
{
	/// <summary>
	/// Uses OpenRecordset, Execute, GetTblInstId, ResetTblInstId, CustomClass and oApp, which all
	/// come from CLD__BASE.
	/// </summary>
	public class CLDMGHLUB : CLD__BASE
	{
		
		
		[System.Diagnostics.DebuggerNonUserCode()]
		public CLDMGHLUB() : base()
		{
		}
		
		//Funzione per estrarre set dati di hlub
		public virtual bool GetData(string strDitta, string strCodart, int nFase, int nMagaz, string strDatreg, ref DataSet dsHlub)
		{
			
			try
			{
				// Runs the full query with bAnaubic false, so locations that appear only in
				// anaubic are not added.
				return GetData(strDitta, strCodart, nFase, nMagaz, strDatreg, ref dsHlub, false);
			}
			catch (Exception ex)
			{
				// GestError takes the caller by ref, so this is copied into a local object first.
				object tempRefParam = this;
				throw new NTSException(CLN__STD.GestError(ex, ref tempRefParam, "", oApp.InfoError, "", false));
			}
			
		}
		
		//Funzione per estrarre set dati di hlub
		public virtual bool GetData(string strDitta, string strCodart, int nFase, int nMagaz, string strDatreg, ref DataSet dsHlub, bool bAnaubic)
		{
			
			// Starts empty so the catch can pass it to GestError even when the failure comes
			// before the first query is built.
			string sqlString = "";
			// Stays 0 if anything throws before GetTblInstId returns, and the finally block then
			// resets instance 0.
			int ntInstId = 0;
			// Created before the try so the finally block can always call Clear on it.
			DataTable oDatafab = new DataTable();
			try
			{
				
				//********INIZIO ...CUSTOM***************
				
				ArrayList args = new ArrayList(new object[] {strDitta, strCodart, nFase, nMagaz, strDatreg, dsHlub, bAnaubic});
				object ret = null;
				// When the custom hook handles the call, its DataSet is read back from args[5],
				// the slot where dsHlub was placed, and its result is returned without running the
				// standard queries.
				if (CLN__STD.CheckInvokeCustomFunction(CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref args, ref ret))
				{
					dsHlub = (DataSet) args[5];
					return Conversions.ToBoolean(ret);
				}
				
				//********FINE ...CUSTOM***************
				
				// recupero data ultima lavorazione fabbisogni
				sqlString = "SELECT tb_dtulap FROM tabanaz WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
				
				// If tabanaz has no row for the company, Rows[0] in the next query throws, and the
				// catch wraps that in an NTSException.
				oDatafab = OpenRecordset(sqlString);
				// TT: Tabella Temporanea
				ntInstId = GetTblInstId("TTSTLOCS", false);
				
				// Costruisco il record da inserire nella tabella temporanea sommando il contenuto
				// attuale tutte le movimentazioni
				// Caricare i dati dei movimenti
				sqlString = @"INSERT INTO TTSTLOCS (codditt, instid, tt_codart, tt_magaz, tt_ubicaz, tt_quant, tt_valore, tt_qtacar, tt_valcar, tt_fase) 
                       SELECT " + CLN__STD.CStrSQL(strDitta) + ", " + ntInstId + @", km_codart, km_magaz, km_ubicaz, 
                              sum(mm_quant * km_carscar), 0, Sum(mm_quant * km_carscar), 0, km_fase 
  	                   FROM testmag INNER JOIN (artico INNER JOIN (movmag INNER JOIN keymag ON (movmag.codditt = keymag.codditt) AND 
                            (movmag.mm_riga = keymag.km_riga) AND (movmag.mm_numdoc = keymag.km_numdoc) AND (movmag.mm_serie = keymag.km_serie) AND 
                            (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_tipork = keymag.km_tipork))  ON artico.codditt = movmag.codditt AND 
                            artico.ar_codart = movmag.mm_codart)  ON (testmag.codditt = movmag.codditt) AND (testmag.tm_numdoc = movmag.mm_numdoc) AND 
  	                       (testmag.tm_serie = movmag.mm_serie) AND (testmag.tm_anno = movmag.mm_anno) AND  (testmag.tm_tipork = movmag.mm_tipork) 
                       WHERE keymag.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND keymag.km_magaz = " + nMagaz + @" 
                       AND keymag.km_codart = " + CLN__STD.CStrSQL(strCodart) + @" AND keymag.km_fase = " + nFase + @" 
                       AND keymag.km_aammgg > " + CLN__STD.CDataSQL(CLN__STD.NTSCDate(oDatafab.Rows[0]["tb_dtulap"])) + @" 
                       AND artico.ar_gesubic = 'S' 
                       GROUP BY km_codart, km_fase, km_magaz, km_ubicaz";
                       
				// 03/03/2009 - svuoto il datatable appena ne ho fatto uso
				oDatafab.Clear();
				// Only movements dated strictly after tb_dtulap are summed, with km_carscar giving
				// each quantity its sign, and only for articles whose ar_gesubic is 'S'. tt_quant
				// and tt_qtacar both start from that sum.
				Execute(sqlString);
				
				// Adds the lotcdef total for each company, article, warehouse, location and phase
				// to the matching rows of this instance. For example, 10 from movements plus 5
				// from lots gives tt_quant 15.
				sqlString = "UPDATE TTSTLOCS SET tt_quant = tt_quant + ld_quant FROM TTSTLOCS INNER JOIN (SELECT codditt, ld_codart, ld_magaz, ld_ubicaz, ld_fase, SUM(ld_quant) AS ld_quant FROM lotcdef GROUP BY codditt, ld_codart, ld_magaz, ld_ubicaz, ld_fase) lotcdef ON TTSTLOCS.codditt = lotcdef.codditt AND " + "TTSTLOCS.tt_codart = lotcdef.ld_codart AND TTSTLOCS.tt_magaz = lotcdef.ld_magaz AND " + "TTSTLOCS.tt_ubicaz = lotcdef.ld_ubicaz AND TTSTLOCS.tt_fase = lotcdef.ld_fase " + "WHERE lotcdef.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + ntInstId;
				Execute(sqlString);
				
				// carica gli eventuali lotti che non hanno movimenti (es.inventario)
				// ma ancora non esistono nella tabella temporanea
				sqlString = @"INSERT INTO TTSTLOCS (codditt, instid, tt_codart, tt_magaz, tt_ubicaz,  tt_quant, tt_valore, tt_qtacar, tt_valcar, tt_fase )
                            SELECT " + CLN__STD.CStrSQL(strDitta) + ", " + ntInstId + @", ld_codart, ld_magaz, ld_ubicaz, Sum(ld_quant), 0, 0, 0, ld_fase 
                            FROM lotcdef 
                            WHERE lotcdef.codditt = " + CLN__STD.CStrSQL(strDitta) + @" 
                            AND ld_ubicaz <> ' ' AND ld_codart = " + CLN__STD.CStrSQL(strCodart) + @" AND ld_magaz = " + nMagaz + @" AND ld_fase = " + nFase + @"
                            AND NOT EXISTS (SELECT TOP 1 ttstlocs.codditt FROM ttstlocs
                              WHERE lotcdef.codditt = ttstlocs.codditt 
                                AND tt_codart = ld_codart 
                                AND tt_fase = ld_fase 
                                AND tt_magaz = ld_magaz 
                                AND tt_ubicaz = ld_ubicaz 
                                AND instid = " + ntInstId + @")
                            GROUP BY ld_codart, ld_fase, ld_magaz, ld_ubicaz";
				// NOT EXISTS keeps a location that already came from movements from being inserted
				// twice, and the ld_ubicaz <> ' ' test leaves out lots that have a blank location.
				Execute(sqlString);
				// 03/03/09 aggiunto caricamento quantita caricabile
				// Inizializzazione del campo qta carica
				sqlString = "UPDATE TTSTLOCS SET tt_qtacar = tt_quant WHERE " + "codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + ntInstId;
				// Runs after the lot step, so tt_qtacar starts from the total that includes lots
				// (15 in the example), not from the first insert's movement-only sum.
				Execute(sqlString);
				// Subtracts pending quantities, (mm_quant - mm_nprquaeva) * km_carscar, for each
				// matching location. With 4 pending, the example's tt_qtacar goes from 15 to 11
				// while tt_quant stays 15.
				sqlString = "UPDATE TTSTLOCS SET tt_qtacar = tt_qtacar - keyprb.km_qtaprb FROM TTSTLOCS INNER JOIN " + "(SELECT keyprb.codditt, keyprb.km_codart, keyprb.km_magaz, keyprb.km_ubicaz, keyprb.km_fase, SUM((mm_quant - mm_nprquaeva) * km_carscar) AS km_qtaprb " + "FROM movprb INNER JOIN keyprb ON (movprb.codditt = keyprb.codditt) AND " + "(movprb.mm_riga = keyprb.km_riga) AND (movprb.mm_numdoc = keyprb.km_numdoc) AND " + "(movprb.mm_serie = keyprb.km_serie) AND (movprb.mm_anno = keyprb.km_anno) AND " + "(movprb.mm_tipork = keyprb.km_tipork) " + "GROUP BY keyprb.codditt, keyprb.km_codart, keyprb.km_magaz, keyprb.km_ubicaz, keyprb.km_fase) keyprb ON " + "TTSTLOCS.codditt = keyprb.codditt AND TTSTLOCS.tt_codart = keyprb.km_codart AND " + "TTSTLOCS.tt_magaz = keyprb.km_magaz AND TTSTLOCS.tt_ubicaz = keyprb.km_ubicaz AND " + "TTSTLOCS.tt_fase = keyprb.km_fase WHERE TTSTLOCS.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + ntInstId;
				Execute(sqlString);
				
				// Cancellazione temporanea dati vuoti
				sqlString = " DELETE FROM TTSTLOCS " + " WHERE instid = " + ntInstId + " And codditt = " + CLN__STD.CStrSQL(strDitta) + " AND Round(tt_qtacar, 3) = 0 " + " AND Round(tt_quant, 3) = 0";
				// Rounding to 3 decimals treats small leftovers as zero. For example, 0.0004
				// rounds to 0, so a row with that quantity on both fields is deleted.
				Execute(sqlString);
				
				// 07-07-2010 - Aggiungo le Ubicazioni non presenti in alcun lotto
				if (bAnaubic)
				{
					// Runs after the delete, so these all-zero rows are kept. A location is
					// skipped if any row of this instance in the same warehouse already uses it.
					sqlString = @"INSERT INTO ttstlocs (codditt, instid, tt_codart, tt_magaz, tt_ubicaz, tt_quant, tt_valore, tt_qtacar, tt_valcar, tt_fase) 
                                    SELECT " + CLN__STD.CStrSQL(strDitta) + ", " + ntInstId + ", " + CLN__STD.CStrSQL(strCodart) + ", " + nMagaz + @"
                                    ,au_ubicaz, 0,0,0,0, " + nFase + @"
                                    FROM anaubic 
                                    WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + @"
                                    AND au_magaz = " + nMagaz + @"
                                    AND NOT EXISTS (SELECT TOP 1 1 FROM ttstlocs 
                                                     WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + @" 
                                                       AND tt_magaz = " + nMagaz + @" 
                                                       AND instid = " + ntInstId + @" 
                                                       AND tt_ubicaz = au_ubicaz)";
                                                       
                                                       
					Execute(sqlString);
				}
				
				// Caricamento dati su dataSet
				// Aggiunto anche ubicazioni su anabic per identificare le bloccate
				sqlString = @"SELECT TTSTLOCS.*, au_bloccata FROM TTSTLOCS 
                                    LEFT JOIN anaubic ON TTSTLOCS.codditt = anaubic.codditt AND au_ubicaz	= tt_ubicaz 
                                       AND au_magaz = tt_magaz 
                                    WHERE TTSTLOCS.codditt = " + CLN__STD.CStrSQL(strDitta) + @"
                                      AND TTSTLOCS.instid = " + ntInstId;
                                      
				// The LEFT JOIN keeps locations that have no anaubic entry, with a null
				// au_bloccata.
				dsHlub = OpenRecordset(sqlString, CLE__APP.DBTIPO.DBAZI, "UBICAZ", null);
				//*************INIZIO RETURN **********************
				return true;
				//*************FINE RETURN **********************
			}
			catch (Exception ex)
			{
				object tempRefParam2 = this;
				// Passes the SQL text that was being built or run, so the error report shows the
				// failing statement.
				throw new NTSException(CLN__STD.GestError(ex, ref tempRefParam2, sqlString, oApp.InfoError, "", false));
			}
			finally
			{
				// Runs on both paths. On success dsHlub has already been loaded at the select
				// above.
				oDatafab.Clear();
				// Svuotare le tabelle temporanee se esistono
				ResetTblInstId("TTSTLOCS", false, ntInstId);
				
				
				
				
			}
			
		}
	}
	
}
