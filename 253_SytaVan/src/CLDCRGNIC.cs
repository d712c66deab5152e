namespace SytaVan
#region "Database class"
{
	using System;
	
	using System.Collections;
	using System.Collections.Generic;
	using System.Data;
	using System.Data.Common;
	using System.Diagnostics;
	using System.Reflection;
	using System.Runtime.CompilerServices;
	using Microsoft.VisualBasic;
	using Microsoft.VisualBasic.CompilerServices;
	
	
	public partial class CLDCRGNIC
		: CLD__BASE
	{
		[DebuggerNonUserCode()]
		public CLDCRGNIC()
		{
		}
		
		///' <summary>
		///' Controlla se ci sono righe valide su un OFFERTA
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nAnno">Anno OFFERTA</param>
		///' <param name="strSerie">Serie OFFERTA</param>
		///' <param name="lNumord">Numero OFFERTA</param>
		///' <param name="lVers">Versione</param>
		///' <returns>True se ci sono righe valide, false se non ci sono</returns>
		public virtual bool CheckEsistenzaRigheValide(string strDitta, int nAnno, string strSerie, int lNumord, int lVers)
		{
			DataTable dttTemp;
			string strSQL = "";
			dttTemp = new DataTable();
			try
			{
				//
				//costruisco la query
				strSQL = "SELECT TOP 1 mo_tipork FROM MOVOFF" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND mo_tipork = '!'" +
							" AND mo_anno = " + Conversions.ToString(nAnno) +
							" AND mo_serie = " + CLN__STD.CStrSQL(strSerie) +
							" AND mo_numord = " + Conversions.ToString(lNumord) +
							" AND mo_vers = " + Conversions.ToString(lVers) +
							" AND mo_abband = 'N'" +
							" ORDER BY codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga";
				dttTemp = this.OpenRecordset(strSQL);
				//se trovo almeno un report restituisco true
				if (dttTemp.Rows.Count != 0)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			finally
			{
				dttTemp.Clear();
				dttTemp.Dispose();
			}
			//
		}
		
		///' <summary>
		///' Crea Anagrafica Cliente da Lead
		///' </summary>
		///' <param name="strDitta">Ditta modificata (se necessario)</param>
		///' <param name="lCodlead">Codice Lead da passare</param>
		///' <param name="nCodmast">Mastro cliente da passare</param>
		///' <param name="nCodpaga">Codice Pagamento da passare</param>
		///' <param name="nListino">Listino da passare</param>
		///' <param name="bGestAnaext">True effettua controlli su eventuali anagrafiche extra di tipo L</param>
		///' <param name="lContoOut">out Codice Conto appena creato(tornato per riferimento)</param>
		///' <returns>True in tutti i casi (se fallisce va eccezione)</returns>
		public virtual bool CreaAnagraC(string strDitta, int lCodlead, int nCodmast, int nCodpaga, int nListino, bool bGestAnaext, ref int lContoOut)
		{
			try
			{
				return this.CreaAnagraC(strDitta, lCodlead, nCodmast, nCodpaga, nListino, bGestAnaext, ref lContoOut, false);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
		}
		
		///' <summary>
		///' Crea Anagrafica Cliente da Lead
		///' </summary>
		///' <param name="strDitta">Ditta modificata (se necessario)</param>
		///' <param name="lCodlead">Codice Lead da passare</param>
		///' <param name="nCodmast">Mastro cliente da passare</param>
		///' <param name="nCodpaga">Codice Pagamento da passare</param>
		///' <param name="nListino">Listino da passare</param>
		///' <param name="bGestAnaext">True effettua controlli su eventuali anagrafiche extra di tipo L</param>
		///' <param name="lContoOut">out Codice Conto appena creato(tornato per riferimento)</param>
		///' <param name="bCreaAnagen">True crea su ANAGEN se la ditta lo prevede</param>
		///' <returns>True in tutti i casi (se fallisce va eccezione)</returns>
		public virtual bool CreaAnagraC(string strDitta, int lCodlead, int nCodmast, int nCodpaga, int nListino, bool bGestAnaext, ref int lContoOut, bool bCreaAnagen)
		{
			DbConnection dbConnection = default;
			DataTable dttTemp;
			DataTable dttUpdate;
			DataTable dttUpdate1;
			DataTable dttUpdate2;
			DataRow drLead;
			int lCodanag = 0;
			int lCodanagen = 10000;
			int lConto = 0;
			int nCodagen;
			string strAzcodpcon;
			string strErrorMess = "";
			// per segnalazione errori
			string strErrValCod;
			string strSQL = "";
			string strVentil = "";
			string strStrpiano = "";
			string strFlriccf = "S";
			//
			// parametri per ANAGRA
			//
			string strScaden;
			string strRifceed;
			string strRifceea;
			string strRifricd;
			string strRifrica;
			//
			dttTemp = new DataTable();
			dttUpdate = new DataTable();
			dttUpdate1 = new DataTable();
			dttUpdate2 = new DataTable();
			dbConnection = null;
			try
			{
				object p;
				ArrayList pars;
				p = null;
				//
				// MODIFICA TURISTA
				//
				// array con i parametri della routine
				pars = new ArrayList(new object[] {strDitta, lCodlead, nCodmast, nCodpaga, nListino, bGestAnaext, lContoOut, bCreaAnagen});
				// codice che verifica se esiste un custom della funzione, se esiste la esegue
				if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, MethodInfo.GetCurrentMethod(), ref pars, ref p))
				{
					// vedo se la funzione del figlio restituisce un codice conto
					lContoOut = CLN__STD.NTSCInt(pars[6]);
					return Conversions.ToBoolean(p);
				}
				//
				// FINE MODIFICA TURISTA
				//
				// controlla se esiste gia' un conto per questo lead
				strSQL = "SELECT TOP 1 le_conto FROM leads WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND le_codlead = " + Conversions.ToString(lCodlead) + " AND le_conto <> 0";
				dttTemp = this.OpenRecordset(strSQL);
				// A lead that already has a non-zero le_conto is treated as converted. Its account
				// is returned and nothing is written, so calling the method again for the same
				// lead does no harm.
				if (dttTemp.Rows.Count != 0)
				{
					// c'è già un conto associato
					lContoOut = CLN__STD.NTSCInt(dttTemp.Rows[0]["le_conto"]);
					return true;
				}
				dttTemp.Clear();
				dttTemp.Dispose();
				// recupero dati da tabanaz
				strSQL = "SELECT tb_azcodpcon, tb_ventil, tb_azgestscad, tb_struttura FROM tabanaz INNER JOIN tabpcon ON tabanaz.tb_azcodpcon = tabpcon.tb_codpcon WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
				dttTemp = this.OpenRecordset(strSQL);
				// If no tabanaz row joins tabpcon for this company, Rows[0] throws and the outer
				// catch rethrows it.
				strAzcodpcon = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_azcodpcon"]);
				// Only "C" or "S" map to "S". Every other value, blank included, gives "N".
				// strScaden follows the same rule.
				strVentil = Conversions.ToString(Interaction.IIf(Operators.CompareString(dttTemp.Rows[0]["tb_ventil"].ToString(), "C", false) == 0 | Operators.CompareString(dttTemp.Rows[0]["tb_ventil"].ToString(), "S", false) == 0, "S", "N"));
				strScaden = Conversions.ToString(Interaction.IIf(Operators.CompareString(dttTemp.Rows[0]["tb_azgestscad"].ToString(), "C", false) == 0 | Operators.CompareString(dttTemp.Rows[0]["tb_azgestscad"].ToString(), "S", false) == 0, "S", "N"));
				strStrpiano = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_struttura"]);
				// The multiplier depends on tb_struttura: "A" or "D" gives 100000, "B" or "C"
				// gives 1000000, and "S" or any other value gives 10000. It fixes how many digits
				// the sequence part of the account code has.
				lCodanagen = Conversions.ToInteger(Interaction.IIf(Operators.CompareString(strStrpiano, "A", false) == 0 | Operators.CompareString(strStrpiano, "D", false) == 0, 100000, Interaction.IIf(Operators.CompareString(strStrpiano, "B", false) == 0 | Operators.CompareString(strStrpiano, "C", false) == 0, 1000000, Interaction.IIf(Operators.CompareString(strStrpiano, "S", false) == 0, 10000, 10000))));
				dttTemp.Clear();
				dttTemp.Dispose();
				// recupero dati da tabmast
				strErrValCod = "";
				// ValCodiceDb refills dttTemp with the group's row from tabmast. That row supplies
				// the EEC and reclassification references copied into anagra.
				this.ValCodiceDb(nCodmast.ToString(), strDitta, "TABMAST", "N", ref strErrValCod, ref dttTemp, strAzcodpcon);
				strRifceed = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_rifceed"]);
				strRifceea = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_rifceea"]);
				strRifrica = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_rifrica"]);
				strRifricd = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_rifricd"]);
				dttTemp.Clear();
				dttTemp.Dispose();
				strErrValCod = "";
				// The lead row is loaded into dttUpdate here, before the transaction. It is read
				// only after the counter update succeeds.
				this.ValCodiceDb(lCodlead.ToString(), strDitta, "LEADS", "N", ref strErrValCod, ref dttUpdate);
				nCodagen = this.LegNuma(strDitta, "CC", "", nCodmast, true);
				// This loop starts from the next number in the "CC" counter for this ledger group
				// and moves past any account code already in anagra until it finds a free one. It
				// runs before the transaction opens, with dbConnection still null.
				do
				{
					// The account code is the ledger group times the structure multiplier plus a
					// sequence number. For example, group 101 with structure "A" (multiplier
					// 100000) and sequence 5 gives 101 * 100000 + 5 = 10100005. Because of
					// checked, a product beyond Int32 raises OverflowException, which the outer
					// catch rethrows as NTSException.
					lConto = checked(nCodmast * lCodanagen + nCodagen);
					strSQL = "SELECT an_conto FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND an_conto = " + Conversions.ToString(lConto);
					dttTemp = this.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
					if (dttTemp.Rows.Count == 0)
						break;
					dttTemp.Clear();
					dttTemp.Dispose();
					nCodagen = checked(nCodagen + 1);
				}
				while (true);
				dttTemp.Clear();
				dttTemp.Dispose();
				// recupero il codanag
				if (bCreaAnagen)
				{
					// recupero valore flag da TABANAZ se devo creare anche su ANAGEN
					strErrValCod = "";
					// strFlriccf starts at "S". If the company row is not found, the general
					// registry code still comes from the "AG" counter rather than from the account
					// code.
					if (this.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", ref strErrValCod, ref dttTemp))
						strFlriccf = CLN__STD.NTSCStr(dttTemp.Rows[0]["tb_flriccf"]);
					// "FLAG RICERCA CODICE ANAGEN DA CODANAG SE DIVERSO DA CODICE CONTO"
					dttTemp.Clear();
					dttTemp.Dispose();
				}
				//
				// apro la connessione
				dbConnection = this.ApriDB();
				// apro la transazione
				this.ApriTrans(dbConnection);
				// The counter is advanced only after the transaction is open and on the same
				// connection. A later failure rolls back the counter together with the inserts, so
				// no sequence number is used up.
				this.AggNuma(strDitta, "CC", "", nCodmast, nCodagen, false, true, ref strErrorMess, dbConnection);
				// A non-blank strErrorMess is treated as failure. The transaction is rolled back
				// and false is returned instead of throwing, so callers must check the return
				// value as well as catch exceptions.
				if (!(Operators.CompareString(strErrorMess.Trim(), "", false) == 0))
				{
					//errore nel NUMA
					if (this.IsInTrans)
						this.AnnullaTrans();
					return false;
				}
				// leggo i dati del lead
				drLead = dttUpdate.Rows[0];
				if (bCreaAnagen)
				{
					// Obligatorio creazione anche di ANAGEN (tab. azienda)
					// se il flag su tabanaz e' su 'N' imposto uguale al conto
					if (!(Operators.CompareString(strFlriccf, "S", false) == 0))
					{
						// imposto CODANAG = CONTO
						lCodanag = lConto;
					}
					else
					{
						// recupero dalla PARAZI IDENTIANAG per ANAGEN
						lCodanag = this.LegNumg("AG", " ", 0, true, ref dbConnection);
						this.AggNumg("AG", "", 0, lCodanag, true, true, ref strErrorMess, dbConnection);
						// aggiorno
						if (!(Operators.CompareString(strErrorMess.Trim(), "", false) == 0))
						{
							// campo aggiornamento valorizzato, errore
							if (this.IsInTrans)
								this.AnnullaTrans();
							return false;
						}
					}
				}
				//
				// creo il record su anagra
				//
				strSQL = "INSERT INTO anagra (codditt, an_codpcon, an_tipo, an_conto, an_codmast," +
							" an_opnome, an_status, an_dtaper, an_partite, an_scaden, an_listino," +
							" an_codpag, an_kpccee, an_kpccee2, an_rifricd, an_rifrica, an_descr1," +
							" an_descr2, an_indir, an_citta, an_codfis, an_cap, an_prov," +
							" an_pariva, an_telef, an_faxtlx, an_contatt, an_zona, an_categ," +
							" an_agente, an_banc1, an_banc2, an_abi, an_cab, an_clascon," +
							" an_note, an_stato, an_agente2, an_note2, an_email, an_website," +
							" an_webuid, an_webpwd, an_usaem, an_codling, an_privacy, an_codcana," +
							" an_siglaric, an_cell, an_titolo, an_codanag) " + "VALUES (" + CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(strAzcodpcon) + ", 'C', " + Conversions.ToString(lConto) + ", " + Conversions.ToString(nCodmast) + ", " + CLN__STD.CStrSQL(this.oApp.User.Nome) + ", 'A', " + CLN__STD.CDataSQL(DateTime.Now.ToShortDateString()) + ", " + CLN__STD.CStrSQL(strVentil) + ", " + CLN__STD.CStrSQL(strScaden) + ", " + Conversions.ToString(CLN__STD.NTSCInt(Interaction.IIf(CLN__STD.NTSCInt(drLead["le_listino"]) == 0, nListino, CLN__STD.NTSCInt(drLead["le_listino"])))) + ", " + Conversions.ToString(nCodpaga) + ", " + CLN__STD.CStrSQL(strRifceed) + ", " + CLN__STD.CStrSQL(strRifceea) + ", " + CLN__STD.CStrSQL(strRifricd) + ", " + CLN__STD.CStrSQL(strRifrica) + ", " + CLN__STD.CStrSQL(drLead["le_descr1"]) + ", " + CLN__STD.CStrSQL(drLead["le_descr2"]) + ", " + CLN__STD.CStrSQL(drLead["le_indir"]) + ", " + CLN__STD.CStrSQL(drLead["le_citta"]) + ", " + CLN__STD.CStrSQL(drLead["le_codfis"]) + ", " + CLN__STD.CStrSQL(drLead["le_cap"]) + ", " + CLN__STD.CStrSQL(drLead["le_prov"]) + ", " + CLN__STD.CStrSQL(drLead["le_pariva"]) + ", " + CLN__STD.CStrSQL(drLead["le_telef"]) + ", " + CLN__STD.CStrSQL(drLead["le_faxtlx"]) + ", " + CLN__STD.CStrSQL(drLead["le_contatt"]) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_zona"])) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_categ"])) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_agente"])) + ", " + CLN__STD.CStrSQL(drLead["le_banc1"]) + ", " + CLN__STD.CStrSQL(drLead["le_banc2"]) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_abi"])) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_cab"])) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_clascon"])) + ", " + CLN__STD.CStrSQL(drLead["le_note"]) + ", " + CLN__STD.CStrSQL(drLead["le_stato"]) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_agente2"])) + ", " + CLN__STD.CStrSQL(drLead["le_note2"]) + ", " + CLN__STD.CStrSQL(drLead["le_email"]) + ", " + CLN__STD.CStrSQL(drLead["le_website"]) + ", " + CLN__STD.CStrSQL(drLead["le_webuid"]) + ", " + CLN__STD.CStrSQL(drLead["le_webpwd"]) + ", " + CLN__STD.CStrSQL(drLead["le_usaem"]) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_codling"])) + ", " + CLN__STD.CStrSQL(drLead["le_privacy"]) + ", " + Conversions.ToString(CLN__STD.NTSCInt(drLead["le_codcana"])) + ", " + CLN__STD.CStrSQL(drLead["le_siglaric"]) + ", " + CLN__STD.CStrSQL(drLead["le_cell"]) + ", " + CLN__STD.CStrSQL(drLead["le_titolo"]) + "," + Conversions.ToString(lCodanag) + ")";
				//
				drLead = null;
				dttUpdate.Clear();
				dttUpdate.Dispose();
				//
				this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
				//
				if (bGestAnaext)
				{
					//aggiungo un'anagra extra di tipo fornitore (L)
					//solo se arrivo da una creazione da lead andata a buon fine
					strSQL = "INSERT INTO anaext (" + "codditt, ax_conto, ax_coddest, ax_codlead, ax_tipork, ax_tipo1, ax_tipo2, ax_tipo3," + " ax_descr1, ax_descr2, ax_descr3, ax_descr4, ax_descr5, ax_descr6, ax_descr7, ax_descr8, ax_descr9, ax_descr10," + " ax_desext1, ax_desext2, ax_desext3, ax_memo1, ax_memo2," + " ax_data1, ax_data2, ax_data3, ax_data4, ax_data5," + " ax_num1, ax_num2, ax_num3, ax_num4, ax_num5, ax_num6, ax_num7, ax_num8, ax_num9, ax_num10," + " ax_check1, ax_check2, ax_check3, ax_check4, ax_check5, ax_check6, ax_check7, ax_check8, ax_check9, ax_check10," + " ax_combo1, ax_combo2, ax_combo3," + " ax_ultagg, ax_opnome, ax_codart, ax_matric" + ") " + "SELECT codditt, " + Conversions.ToString(lConto) + ", 0, 0, 'C', ax_tipo1, ax_tipo2, ax_tipo3," + " ax_descr1, ax_descr2, ax_descr3, ax_descr4, ax_descr5, ax_descr6, ax_descr7, ax_descr8, ax_descr9, ax_descr10," + " ax_desext1, ax_desext2, ax_desext3, ax_memo1, ax_memo2," + " ax_data1, ax_data2, ax_data3, ax_data4, ax_data5," + " ax_num1, ax_num2, ax_num3, ax_num4, ax_num5, ax_num6, ax_num7, ax_num8, ax_num9, ax_num10," + " ax_check1, ax_check2, ax_check3, ax_check4, ax_check5, ax_check6, ax_check7, ax_check8, ax_check9, ax_check10," + " ax_combo1, ax_combo2, ax_combo3," + CLN__STD.CDataSQL(DateTime.Now.ToShortDateString()) + "," + CLN__STD.CStrSQL(this.oApp.User.Nome) + ", ' ', ' ' " + "FROM anaext " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " " + "AND ax_conto = 0 " + "AND ax_coddest = 0 " + "AND ax_codlead = " + Conversions.ToString(lCodlead) + " " + "AND ax_tipork = 'L'";
					this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
				}
				//
				// aggiorno l'organigramma con il nuovo conto
				strSQL = "UPDATE organig SET og_conto = " + Conversions.ToString(lConto) +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							"   AND og_codlead = " + Conversions.ToString(lCodlead);
				this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
				// aggiorno il lead con il nuovo conto
				strSQL = "UPDATE leads SET le_conto = " + Conversions.ToString(lConto) +
							", le_status = 'A'" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND le_codlead = " + Conversions.ToString(lCodlead);
				this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
				//
				if (bCreaAnagen)
				{
					// creo il record su ANAGEN
					strSQL = "INSERT INTO anagen (ag_codanag, ag_descr1, ag_descr2, ag_indir, ag_cap, ag_citta, ag_prov, ag_stato, ag_codfis, ag_pariva, ag_telef, ag_faxtlx, ag_valuta, ag_codling, ag_ultagg, ag_destin, ag_destpag, ag_note, ag_note2, ag_email, ag_website, ag_usaem, ag_opnome, ag_webuid, ag_webpwd, ag_sesso, ag_datnasc, ag_citnasc, ag_pronasc, ag_stanasc, ag_codfisest, ag_cell, ag_titolo, ag_persfg, ag_profes, ag_condom, ag_tpsogiva, ag_codcomu, ag_destcorr, ag_destsedel, ag_destdomf, ag_destresan, ag_siglaric, ag_cognome, ag_nome, ag_codcomn, ag_nazion1, ag_nazion2, ag_statofed, ag_soggresi, ag_omocodice, ag_estcodiso, ag_estpariva, ag_codrtac) SELECT an_codanag, an_descr1, an_descr2, an_indir, an_cap, an_citta, an_prov, an_stato, an_codfis, an_pariva, an_telef, an_faxtlx, an_valuta, an_codling, an_ultagg, an_destin, an_destpag, an_note, an_note2, an_email, an_website, an_usaem, an_opnome, an_webuid, an_webpwd, an_sesso, an_datnasc, an_citnasc, an_pronasc, an_stanasc, an_codfisest, an_cell, an_titolo, an_persfg, an_profes, an_condom, an_tpsogiva, an_codcomu, an_destcorr, an_destsedel, an_destdomf, an_destresan, an_siglaric, an_cognome, an_nome, an_codcomn, an_nazion1, an_nazion2, an_statofed, an_soggresi, an_omocodice, an_estcodiso, an_estpariva, an_codrtac FROM anagra WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND an_conto = " + Conversions.ToString(lConto);
					this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
					//
					//su ANASTO
					//
					strSQL = " INSERT INTO anasto (as_codanag, as_datini, as_datfin, as_descr1, as_descr2, as_indir, as_cap, as_citta, as_prov, as_stato, as_codfis, as_pariva, as_telef, as_faxtlx, as_valuta, as_codling, as_destin, as_destpag, as_note, as_note2, as_email, as_website, as_usaem, as_webuid, as_webpwd, as_sesso, as_datnasc, as_citnasc, as_pronasc, as_stanasc, as_codfisest, as_cell, as_titolo, as_persfg, as_profes, as_condom, as_tpsogiva, as_codcomu, as_destcorr, as_destsedel, as_destdomf, as_destresan, as_siglaric, as_cognome, as_nome, as_codcomn, as_nazion1, as_nazion2, as_intgen, as_statofed, as_soggresi, as_omocodice, as_estcodiso, as_estpariva, as_codrtac) SELECT ag_codanag, " + CLN__STD.CDataSQL(DateTime.Now.ToShortDateString()) + ", " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("31/12/2099")) + ", ag_descr1, ag_descr2, ag_indir, ag_cap, ag_citta, ag_prov, ag_stato, ag_codfis, ag_pariva, ag_telef, ag_faxtlx, ag_valuta, ag_codling, ag_destin, ag_destpag, ag_note, ag_note2, ag_email, ag_website, ag_usaem, ag_webuid, ag_webpwd, ag_sesso, ag_datnasc, ag_citnasc, ag_pronasc, ag_stanasc, ag_codfisest, ag_cell, ag_titolo, ag_persfg, ag_profes, ag_condom, ag_tpsogiva, ag_codcomu, ag_destcorr, ag_destsedel, ag_destdomf, ag_destresan, ag_siglaric, ag_cognome, ag_nome, ag_codcomn, ag_nazion1, ag_nazion2, ag_intgen, ag_statofed, ag_soggresi, ag_omocodice, ag_estcodiso, ag_estpariva, ag_codrtac FROM anagen WHERE ag_codanag = " + Conversions.ToString(lCodanag);
					this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConnection);
				}
				//chiudo la transazione
				this.ChiudiTrans();
				dbConnection.Close();
				lContoOut = lConto;
				return true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				//se c'è una transazione aperta la rollo
				if (this.IsInTrans)
					this.AnnullaTrans();
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			finally
			{
				// The finally block clears all four tables on every exit path, including the early
				// returns.
				dttTemp.Clear();
				dttTemp.Dispose();
				dttUpdate.Clear();
				dttUpdate.Dispose();
				dttUpdate1.Clear();
				dttUpdate1.Dispose();
				dttUpdate2.Clear();
				dttUpdate2.Dispose();
			}
			//
		}
		
		///' <summary>
		///' Controlla se un ordine esiste
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="strTipork">Tipo Ordine</param>
		///' <param name="nAnno">Anno</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="lNumord">Numero</param>
		///' <returns>True se ci sono righe valide, false se non ci sono</returns>
		public virtual bool EsisteOrdine(string strDitta, string strTipork, int nAnno, string strSerie, int lNumord)
		{
			DataTable dttTemp;
			string strSQL = "";
			dttTemp = new DataTable();
			try
			{
				//
				//costruisco la query
				strSQL = "SELECT TOP 1 td_TIPORK FROM testord" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND td_tipork = " + CLN__STD.CStrSQL(strTipork) +
							" AND td_anno = " + Conversions.ToString(nAnno) +
							" AND td_serie = " + CLN__STD.CStrSQL(strSerie) +
							" AND td_numord = " + Conversions.ToString(lNumord);
				dttTemp = this.OpenRecordset(strSQL);
				//se trovo almeno un report restituisco true
				if (dttTemp.Rows.Count > 0)
				{
					return true;
				}
				else
				{
					return false;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
			finally
			{
				dttTemp.Clear();
				dttTemp.Dispose();
			}
			//
		}
		
		///' <summary>
		///' Fa una query sull'ordine passato e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nAnno">Anno</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="lNumord">Numero</param>
		///' <param name="lVers">Versione</param>
		///' <param name="dttOut">Datatable torno per riferimento (ritorna datatable filtrato)</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetDataMOVOFF(string strDitta, int nAnno, string strSerie, int lNumord, int lVers, ref DataTable dttOut)
		{
			try
			{
				// "0" keeps every non-abandoned row, whether or not it is confirmed.
				return this.GetDataMOVOFF(strDitta, nAnno, strSerie, lNumord, lVers, ref dttOut, "0");
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
			
		}
		
		///' <summary>
		///' Fa una query sull'ordine passato e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nAnno">Anno</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="lNumord">Numero</param>
		///' <param name="lVers">Versione</param>
		///' <param name="dttOut">Datatable torno per riferimento (ritorna datatable filtrato)</param>
		///' <param name="strSoloConfermate">Solo linee confermate</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetDataMOVOFF(string strDitta, int nAnno, string strSerie, int lNumord, int lVers, ref DataTable dttOut, string strSoloConfermate)
		{
			IEnumerator tmpEnum = null;
			string strSQL = "";
			ArrayList pars;
			object p;
			object objThis;
			DataRow drOut;
			DataRow[] dri;
			int lRiga;
			DataRow drTemp;
			try
			{
				//
				//MODIFICA TURISTA
				//
				p = null;
				// array con i parametri della routine
				pars = new ArrayList(new object[] {strDitta, nAnno, strSerie, lNumord, lVers, dttOut, strSoloConfermate});
				// codice che verifica se esiste un custom della funzione, se esiste la esegue
				if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, MethodInfo.GetCurrentMethod(), ref pars, ref p))
				{
					// passo i parametri al ritorno
					dttOut = (DataTable)pars[5];
					return Conversions.ToBoolean(p);
				}
				//
				//fine modifica turista
				//
				//costruisco la query
				strSQL = "SELECT * FROM movoff" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							"   AND mo_tipork = '!'" +
							"   AND mo_anno = " + Conversions.ToString(nAnno) +
							"   AND mo_serie = " + CLN__STD.CStrSQL(strSerie) +
							"   AND mo_numord = " + Conversions.ToString(lNumord) +
							"   AND mo_vers = " + Conversions.ToString(lVers) +
							" ORDER BY codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga";
				dttOut = this.OpenRecordset(strSQL);
				//
				try
				{
					tmpEnum = dttOut.Rows.GetEnumerator();
					while (tmpEnum.MoveNext())
					{
						drOut = (DataRow)tmpEnum.Current;
						//le righe già cancellate non vengono considerate
						if (drOut.RowState != DataRowState.Deleted)
						{
							//
							//  AGGIUNTO IL CONTROLLO SUL FLAG CONFERMATO SULLA RIGA
							//
							if ((Operators.CompareString(strSoloConfermate, "0", false) == 0) && (Operators.CompareString(CLN__STD.NTSCStr(drOut["mo_abband"]), "N", false) != 0))
							{
								// riga abbandonata: la elimino
							}
							else if ((Operators.CompareString(strSoloConfermate, "0", false) == 0) || (Operators.CompareString(CLN__STD.NTSCStr(drOut["mo_confermato"]), "S", false) == 0))
							{
								// riga da mantenere
								continue;
							}
							//
							if (!(Operators.CompareString(CLN__STD.NTSCStr(drOut["mo_flkit"]).Trim(), "", false) == 0))
							{
								lRiga = 0;
								if (CLN__STD.NTSCInt(drOut["mo_ktriga"]) == 0)
								{
									lRiga = CLN__STD.NTSCInt(drOut["mo_riga"]);
									drOut.Delete();
								}
								else
								{
									lRiga = CLN__STD.NTSCInt(drOut["mo_ktriga"]);
									dri = dttOut.Select("mo_riga = " + Conversions.ToString(lRiga));
									if (dri.Length > 0)
										dri[0].Delete();
								}
								dri = dttOut.Select("mo_ktriga = " + Conversions.ToString(lRiga));
								foreach (DataRow drTemp_loopVariable in dri)
								{
									drTemp = drTemp_loopVariable;
									drTemp.Delete();
								}
							}
							else
							{
								// A dropped row that is not part of a kit is removed on its own.
								drOut.Delete();
							}
						}
					}
				}
				finally
				{
					if (tmpEnum is IDisposable)
						(tmpEnum as IDisposable).Dispose();
				}
				//
				dttOut.AcceptChanges();
				//la funzione torna true se il datatable non è vuoto
				return dttOut.Rows.Count > 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			
		}
		
		#region "CMDSMART-559"
		///' <summary>
		///' Controlla se ci sono articoli kit non completi
		///' </summary>
		public virtual bool CheckArticoliKitIncompleti(string strDitta, int nAnno, string strSerie, int lNumOrd, int lVers, string strSoloConfermate)
		{
			IEnumerator tmpEnum = null;
			string strSQL = "";
			bool blnFlag;
			DataTable dttOut;
			int lrigaKit;
			DataRow drOut;
			//
			try
			{
				//costruisco la query
				strSQL = "SELECT CASE WHEN mo_ktriga = 0 THEN mo_riga ELSE mo_ktriga END AS kit, mo_abband, mo_confermato FROM movoff" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							"   AND mo_tipork = '!'" +
							"   AND mo_anno = " + Conversions.ToString(nAnno) +
							"   AND mo_serie = " + CLN__STD.CStrSQL(strSerie) +
							"   AND mo_numord = " + Conversions.ToString(lNumOrd) +
							"   AND mo_vers = " + Conversions.ToString(lVers) +
							"   AND mo_flkit <> ' ' " +
							" ORDER BY CASE WHEN mo_ktriga = 0 THEN mo_riga ELSE mo_ktriga END ";
				dttOut = this.OpenRecordset(strSQL);
				//
				if ((dttOut.Rows.Count == 0))
					return false; //non ci sono articoli kit nell'ordine
				//
				//------------
				blnFlag = false;
				// For the current kit, blnFlag records whether its first row was kept (true) or
				// dropped (false). A later row of the same kit with the opposite outcome means the
				// kit would be only partly kept, and true is returned at once.
				lrigaKit = 0;
				//
				try
				{
					tmpEnum = dttOut.Rows.GetEnumerator();
					while (tmpEnum.MoveNext())
					{
						drOut = (DataRow)tmpEnum.Current;
						//
						// righe da eliminare (abbandonate o non confermate)
						if ((Operators.CompareString(strSoloConfermate, "0", false) == 0 && (Operators.CompareString(CLN__STD.NTSCStr(drOut["mo_abband"]), "N", false) != 0)) || !((Operators.CompareString(strSoloConfermate, "0", false) == 0) || (Operators.CompareString(CLN__STD.NTSCStr(drOut["mo_confermato"]), "S", false) == 0)))
						{
							if (lrigaKit == CLN__STD.NTSCInt(drOut["kit"]))
							{
								if (blnFlag)
									return true;
							}
							else
							{
								blnFlag = false;
								lrigaKit = CLN__STD.NTSCInt(drOut["kit"]);
							}
						}
						else
						{
							//---
							if (lrigaKit == CLN__STD.NTSCInt(drOut["kit"]))
							{
								if (!blnFlag)
									return true;
							}
							else
							{
								blnFlag = true;
								lrigaKit = CLN__STD.NTSCInt(drOut["kit"]);
							}
						}
					}
				}
				finally
				{
					if (tmpEnum is IDisposable)
						(tmpEnum as IDisposable).Dispose();
				}
				//
				return false;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
		}
		#endregion
		///' <summary>
		///' Fa una query sull'ordine passato e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="bSerie">Filtro Serie</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="strDatordini">Datordini</param>
		///' <param name="strDatordfin">Datordfin</param>
		///' <param name="strDatrilaini">Datrilaini</param>
		///' <param name="strDatrilafin">DatrilaFin</param>
		///' <param name="nCodlead">Codlead</param>
		///' <param name="nCodagen">Codagen</param>
		///' <param name="dttOut">Datatable</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetDataTESTOFF(string strDitta, bool bSerie, string strSerie, string strDatordini, string strDatordfin, string strDatrilaini, string strDatrilafin, int nCodlead, int nCodagen, ref DataTable dttOut)
		{
			try
			{
				// Zeros for year, number and revision leave those filters off.
				return this.GetDataTESTOFF(strDitta, bSerie, strSerie, strDatordini, strDatordfin, strDatrilaini, strDatrilafin, nCodlead, nCodagen, ref dttOut, 0, 0, 0);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
			
		}
		
		///' <summary>
		///' Fa una query sull'ordine passato e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="bSerie">Filtro Serie</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="strDatordini">Datordini</param>
		///' <param name="strDatordfin">Datordfin</param>
		///' <param name="strDatrilaini">Datrilaini</param>
		///' <param name="strDatrilafin">DatrilaFin</param>
		///' <param name="nCodlead">Codlead</param>
		///' <param name="nCodagen">Codagen</param>
		///' <param name="dttOut">Datatable</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetDataTESTOFF(string strDitta, bool bSerie, string strSerie, string strDatordini, string strDatordfin, string strDatrilaini, string strDatrilafin, int nCodlead, int nCodagen, ref DataTable dttOut, int nAnno, int lNumoff, int nRevis)
		{
			string strSQL = "";
			ArrayList pars;
			object p;
			object objThis;
			//
			try
			{
				p = null;
				pars = new ArrayList(new object[] {strDitta, bSerie, strSerie, strDatordini, strDatordfin, strDatrilaini, strDatrilafin, nCodlead, nCodagen, dttOut, nAnno, lNumoff, nRevis});
				if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, MethodInfo.GetCurrentMethod(), ref pars, ref p))
				{
					dttOut = (DataTable)pars[9];
					return Conversions.ToBoolean(p);
				}
				//
				//costruisco la query

				strSQL = "SELECT testoff.* FROM testoff INNER JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead " +
							"WHERE testoff.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND td_rilasciato = 'S' AND td_confermato = 'S' AND td_annull = 'N' AND td_flevas = 'N' AND td_abband = 'N'";
				if (bSerie)
					strSQL += " AND td_serie = " + CLN__STD.CStrSQL(Interaction.IIf(Operators.CompareString(strSerie, "", false) == 0, "", strSerie));
				//
				if (!(nAnno == 0))
					strSQL += " AND td_anno = " + nAnno.ToString();
				//
				//>>>gestione max num
				if (!(lNumoff == 0))
					strSQL += " AND td_numord = " + lNumoff.ToString() + " AND td_vers = " + nRevis.ToString();
				//
				if ((!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatordini), CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) == 0)) | (!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatordfin), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099"))) == 0)))
					strSQL += " AND td_datord BETWEEN " + CLN__STD.CDataSQL(strDatordini) + " AND " + CLN__STD.CDataSQL(strDatordfin);
				if ((!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatrilaini), CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) == 0)) | (!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatrilafin), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099"))) == 0)))
					strSQL += " AND td_datrila BETWEEN " + CLN__STD.CDataSQL(strDatrilaini) + " AND " + CLN__STD.CDataSQL(strDatrilafin);
				if (!(nCodlead == 0))
					strSQL += " AND td_codlead = " + Conversions.ToString(nCodlead);
				if (!(nCodagen == 0))
					strSQL += " AND td_codagen = " + Conversions.ToString(nCodagen);
				// Offers are also limited to leads returned by the visibility subquery for this
				// company.
				strSQL += " AND leads.le_codlead IN " + this.SubQueryFiltroLeadVis(strDitta);

				strSQL += " ORDER BY testoff.codditt, td_tipork, td_anno, td_serie, td_numord, td_vers";
				dttOut = this.OpenRecordset(strSQL);
				//la funzione torna true se il datatable non è vuoto
				return dttOut.Rows.Count != 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			//
		}
		
		///' <summary>
		///' Fa una LEADS di un conto passato e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nConto">Conto</param>
		///' <param name="dttOut">Datatable</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetDataLEADS(string strDitta, int nConto, ref DataTable dttOut)
		{
			string strSQL = "";
			try
			{
				//costruisco la query
				strSQL = "SELECT TOP 1 * FROM leads" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND le_conto = " + Conversions.ToString(nConto) +
							" AND le_coddest = 0 ORDER BY codditt, le_codlead";
				dttOut = this.OpenRecordset(strSQL);
				//la funzione torna true se il datatable non è vuoto
				return dttOut.Rows.Count != 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			
			
		}
		
		///' <summary>
		///' Fa una query su leads e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nCodlead">Codlead</param>
		///' <param name="dttOut">Datatable</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetLEADS(string strDitta, int nCodlead, ref DataTable dttOut)
		{
			string strSQL = "";
			try
			{
				//costruisco la query
				strSQL = "SELECT * FROM leads" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND le_codlead = " + Conversions.ToString(nCodlead) +
							" ORDER BY codditt, le_codlead";
				dttOut = this.OpenRecordset(strSQL);
				//la funzione torna true se il datatable non è vuoto
				return dttOut.Rows.Count != 0;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			
		}
		
		///' <summary>
		///' Fa una query su testoff e torna il datatable
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nAnno">Anno</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="lNumord">Numord</param>
		///' <param name="lVers">Versione</param>
		///' <param name="dttOut">Datatable</param>
		///' <returns>False se non trova nulla</returns>
		public virtual bool GetTESTOFF(string strDitta, int nAnno, string strSerie, int lNumord, int lVers, ref DataTable dttOut)
		{
			string strSQL = "";
			try
			{
				//costruisco la query
				strSQL = "SELECT * FROM testoff" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND td_tipork = '!' AND td_anno = " + Conversions.ToString(nAnno) +
							" AND td_serie = " + CLN__STD.CStrSQL(strSerie) +
							" AND td_numord = " + Conversions.ToString(lNumord) +
							" AND td_vers = " + Conversions.ToString(lVers) +
							" ORDER BY codditt, td_tipork, td_anno, td_serie, td_numord, td_vers";
				// True is returned even when no offer matches, so callers must check
				// dttOut.Rows.Count.
				dttOut = this.OpenRecordset(strSQL);
				//la funzione torna true se tutto è andato bene
				return true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			
		}
		
		///' <summary>
		///' Controlla se un codice di leads è valido (torna la descrizione se lo è)
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="nCodlead">Codice Lead</param>
		///' <param name="strDescr1">Per riferimento torno la descrizione</param>
		///' <returns>True se il lead è valido</returns>
		public virtual bool CheckCodlead(string strDitta, int nCodlead, ref string strDescr1)
		{
			bool blnCheckCodlead;
			DataTable dttTemp = new DataTable();
			string strSQL = "";
			blnCheckCodlead = false;
			
			try
			{
				//
				//costruisco la query
				strSQL = "SELECT le_descr1 FROM leads" +
							" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
							" AND le_codlead = " + Conversions.ToString(nCodlead);
				dttTemp = this.OpenRecordset(strSQL);
				//se trovo il codice torno true e passo anche la descrizione
				if (dttTemp.Rows.Count == 0)
					return false;
				strDescr1 = CLN__STD.NTSCStr(dttTemp.Rows[0]["le_descr1"]);
				return true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
			finally
			{
				dttTemp.Clear();
				dttTemp.Dispose();
			}
			//
		}
		
		///' <summary>
		///' Controlla se ci sono dati per i criteri passati
		///' </summary>
		///' <param name="strDitta">Ditta</param>
		///' <param name="bSerie">Filtro Serie</param>
		///' <param name="strSerie">Serie</param>
		///' <param name="strDatordini">Datordini</param>
		///' <param name="strDatordfin">Datordfin</param>
		///' <param name="strDatrilaini">Datrilaini</param>
		///' <param name="strDatrilafin">DatrilaFin</param>
		///' <param name="nCodlead">Codlead</param>
		///' <param name="nCodagen">Codagen</param>
		///' <returns>True se ci sono dati nella query, False se non ce ne sono</returns>
		public virtual bool CherckEsistezaDati(string strDitta, bool bSerie, string strSerie, string strDatordini, string strDatordfin, string strDatrilaini, string strDatrilafin, int nCodlead, int nCodagen)
		{
			DataTable dttTemp;
			string strSQL = "";
			dttTemp = new DataTable();
			try
			{
				//
				//costruisco la query
				strSQL = "SELECT TOP 1 td_tipork FROM testoff INNER JOIN leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead " +
							"WHERE testoff.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND td_rilasciato = 'S' AND td_annull = 'N' AND td_flevas = 'N' AND td_abband = 'N'";
				if (bSerie)
					strSQL += " AND td_serie = " + CLN__STD.CStrSQL(Interaction.IIf(Operators.CompareString(strSerie, "", false) == 0, "", strSerie));
				if ((!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatordini), CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) == 0)) | (!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatordfin), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099"))) == 0)))
					strSQL += " AND td_datord BETWEEN " + CLN__STD.CDataSQL(strDatordini) + " AND " + CLN__STD.CDataSQL(strDatordfin);
				if ((!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatrilaini), CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) == 0)) | (!(System.DateTime.Compare(CLN__STD.NTSCDate(strDatrilafin), CLN__STD.NTSCDate(CLN__STD.IntSetDate("31/12/2099"))) == 0)))
					strSQL += " AND td_datrila BETWEEN " + CLN__STD.CDataSQL(strDatrilaini) + " AND " + CLN__STD.CDataSQL(strDatrilafin);
				if (!(nCodlead == 0))
					strSQL += " AND td_codlead = " + Conversions.ToString(nCodlead);
				if (!(nCodagen == 0))
					strSQL += " AND td_codagen = " + Conversions.ToString(nCodagen);
				strSQL += " AND leads.le_codlead IN " + this.SubQueryFiltroLeadVis(strDitta);
				strSQL += " ORDER BY testoff.codditt, td_tipork, td_anno, td_serie, td_numord, td_vers";
				dttTemp = this.OpenRecordset(strSQL);
				//
				//se la query non torna nulla esco senza fare l'update
				if (dttTemp.Rows.Count == 0)
					return false;
				return true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object objThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSQL, this.oApp.InfoError, "", false));
			}
			finally
			{
				dttTemp.Clear();
				dttTemp.Dispose();
			}
			//
		}
		
	}
	
	
}

#endregion
