// The data access of CLD__BASE that the data parts call: connections from the factory that
// GetFactory returns, queries into DataTables or DataSets, commands, and the simple table
// read/write of the table programs.
using System;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Runtime.InteropServices;
using System.Text;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		public virtual void Init(CLE__APP Applic)
		{
			this.oApp_P = Applic;
		}

		public virtual DbConnection ApriDB(CLE__APP.DBTIPO tipoDb = CLE__APP.DBTIPO.DBAZI)
		{
			DbConnection dbConn = GetFactory(tipoDb).CreateConnection();
			dbConn.ConnectionString = tipoDb == CLE__APP.DBTIPO.DBPRC ? this.oApp_P.DbAp.Connect : this.oApp_P.Db.Connect;
			dbConn.Open();
			return dbConn;
		}

		public virtual void ChiudiDB(DbConnection dbConn)
		{
			if (dbConn != null) dbConn.Close();
		}

		/// <summary>A command on dbConn, in the open transaction when the connection is the one that holds it.</summary>
		private DbCommand NuovoComando(string strSQL, DbConnection dbConn)
		{
			DbCommand cmd = dbConn.CreateCommand();
			cmd.CommandText = strSQL;
			if (this.oApp_P.Db.QueryTimeOut > 0) cmd.CommandTimeout = this.oApp_P.Db.QueryTimeOut;
			if (this.bInTrans && this.traDb != null && this.traDb.Connection == dbConn) cmd.Transaction = this.traDb;
			return cmd;
		}

		/// <summary>Runs strSQL on dbConn, or on a connection of its own that it closes after.</summary>
		private T SuConnessione<T>(CLE__APP.DBTIPO tipoDb, DbConnection dbConn, Func<DbConnection, T> azione)
		{
			bool bPropria = dbConn == null;
			if (bPropria) dbConn = ApriDB(tipoDb);
			try
			{
				return azione(dbConn);
			}
			finally
			{
				if (bPropria) dbConn.Close();
			}
		}

		private void Riempi(string strSQL, CLE__APP.DBTIPO tipoDb, DbConnection dbConn, DataTable dtt, params object[] valori)
		{
			SuConnessione(tipoDb, dbConn, conn =>
			{
				DbDataAdapter da = GetFactory(tipoDb).CreateDataAdapter();
				da.SelectCommand = ComandoPar(strSQL, conn, valori);
				return da.Fill(dtt);
			});
		}

		public virtual DataTable OpenRecordset(string strSQL, CLE__APP.DBTIPO dbTipo = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
		{
			DataTable dtt = new DataTable();
			Riempi(strSQL, dbTipo, dbConn, dtt);
			return dtt;
		}

		/// <summary>
		/// Fills the table strTabella of dsIn (a new DataSet when none is given) and returns the
		/// DataSet. strTabella is typed Object so that a third argument of Nothing picks the
		/// DataTable form above.
		/// </summary>
		public virtual DataSet OpenRecordset(string strSQL, [Optional, DefaultParameterValue(CLE__APP.DBTIPO.DBAZI)] CLE__APP.DBTIPO dbTipo, object strTable, DataSet dsIn = null, DbConnection dbConn = null)
		{
			string strTabella = Convert.ToString(strTable);
			DataSet ds = dsIn ?? new DataSet();
			DataTable dtt = ds.Tables.Contains(strTabella) ? ds.Tables[strTabella] : ds.Tables.Add(strTabella);
			Riempi(strSQL, dbTipo, dbConn, dtt);
			return ds;
		}

		public virtual int Execute(string strSQL, CLE__APP.DBTIPO tipoDb = CLE__APP.DBTIPO.DBAZI, DbConnection dbConn = null)
		{
			return SuConnessione(tipoDb, dbConn, conn => NuovoComando(strSQL, conn).ExecuteNonQuery());
		}

		/// <summary>Reads a whole table, of the company when it has the codditt column, into dsOut.</summary>
		public virtual bool LeggiTabellaSemplice(string strDitta, string strNomeTabella, ref DataSet dsOut)
		{
			string strSQL = "SELECT * FROM " + strNomeTabella;
			if (OpenRecordset(strSQL + " WHERE 1 = 0").Columns.Contains("codditt"))
				strSQL += " WHERE codditt = @p0";
			// As the DataSet form of OpenRecordset, with the company as parameter.
			string strTabella = strNomeTabella.ToUpper();
			if (dsOut == null) dsOut = new DataSet();
			Riempi(strSQL, CLE__APP.DBTIPO.DBAZI, null, dsOut.Tables.Contains(strTabella) ? dsOut.Tables[strTabella] : dsOut.Tables.Add(strTabella), strDitta);
			return true;
		}

		/// <summary>Writes the added, changed and deleted rows of dttTable back to strNomeTabella (a table with a primary key).</summary>
		public virtual bool ScriviTabellaSemplice(string strDitta, string strNomeTabella, ref DataTable dttTable, string strActLogProg, string strActLogNomOggLog, string strActLogDesLog)
		{
			return ScriviTabellaSemplice(strDitta, strNomeTabella, ref dttTable, strActLogProg, strActLogNomOggLog, strActLogDesLog, null);
		}

		public virtual bool ScriviTabellaSemplice(string strDitta, string strNomeTabella, ref DataTable dttTable, [Optional, DefaultParameterValue("")] string strActLogProg,
			[Optional, DefaultParameterValue("")] string strActLogNomOggLog, [Optional, DefaultParameterValue("")] string strActLogDesLog, DbConnection dbConn)
		{
			DataTable dtt = dttTable;
			SuConnessione(CLE__APP.DBTIPO.DBAZI, dbConn, conn =>
			{
				DbProviderFactory f = GetFactory(CLE__APP.DBTIPO.DBAZI);
				DbDataAdapter da = f.CreateDataAdapter();
				da.SelectCommand = NuovoComando("SELECT * FROM " + strNomeTabella, conn);
				DbCommandBuilder cb = f.CreateCommandBuilder();
				cb.DataAdapter = da;
				if (!string.IsNullOrEmpty(strActLogProg))
				{
					// One log line per deleted ("A") and changed ("M") row, keyed by the table's primary key
					// (original values), as 008 CLD__NUMG logs; the description leaves out the key's first
					// column when there are more.
					DataTable dttSchema = new DataTable();
					da.FillSchema(dttSchema, SchemaType.Source);
					foreach (DataRow dtr in dtt.Select(null, null, DataViewRowState.Deleted | DataViewRowState.ModifiedCurrent))
					{
						string strKey = "";
						foreach (DataColumn dc in dttSchema.PrimaryKey)
							strKey += (strKey == "" ? "" : ",") + ValoreSQL(dtr[dc.ColumnName, DataRowVersion.Original], dc.DataType);
						bool bDel = dtr.RowState == DataRowState.Deleted;
						ScriviActLog(strDitta, strActLogProg, strActLogNomOggLog, strNomeTabella.ToLower(), strKey, bDel ? "A" : "M", "D",
							(bDel ? "DELETE: " : "UPDATE: ") + strActLogDesLog + " (" + strKey.Substring(strKey.IndexOf(",") + 1) + ")", false, conn);
					}
				}
				return da.Update(dtt);
			});
			dttTable.AcceptChanges();
			return true;
		}
	
		public virtual int TrovaNdec(int nValuta = 0)
		{
			return nValuta == 0 ? this.oApp_P.NDecImporti : this.oApp_P.NDecImpVal;
		}

		public virtual int TrovaNdecSuPrzUn(int nValuta = 0)
		{
			return nValuta == 0 ? this.oApp_P.NDecPrzUn : this.oApp_P.NDecPrzUnVal;
		}

		public virtual DateTime DataGMT()
		{
			return DateTime.UtcNow;
		}

		/// <summary>The value of a column as an SQL literal of its type.</summary>
		public virtual string ValoreSQL(object oVal, Type tipo)
		{
			if (oVal == null || oVal is DBNull) return "NULL";
			if (tipo == typeof(string) || tipo == typeof(char)) return CLN__STD.CStrSQL(oVal);
			if (tipo == typeof(DateTime)) return CLN__STD.CDataOraSQL(oVal);
			if (tipo == typeof(bool)) return (bool)oVal ? "1" : "0";
			return CLN__STD.CDblSQL(oVal);
		}

		/// <summary>
		/// The columns that are written, each with the name it has in the table: codditt, instid
		/// and those with strPrefix, less the excluded ones ("col1|col2"). With strPrefixOrig the
		/// columns of dtt carry that prefix instead (ec_descr written as ol_descr); with dttDest
		/// only the columns that the destination table has are written.
		/// </summary>
		private System.Collections.Generic.List<System.Collections.Generic.KeyValuePair<string, DataColumn>> ColonneScrivibili(DataTable dtt, string strPrefix, string strEscludi, string strPrefixOrig, DataTable dttDest)
		{
			var lst = new System.Collections.Generic.List<System.Collections.Generic.KeyValuePair<string, DataColumn>>();
			string strEscl = "|" + (strEscludi ?? "").ToLower().Replace(",", "|").Replace(" ", "") + "|";
			string strOrig = string.IsNullOrEmpty(strPrefixOrig) ? strPrefix.ToLower() : strPrefixOrig.ToLower();
			foreach (DataColumn dc in dtt.Columns)
			{
				string strNome = dc.ColumnName.ToLower();
				if (dc.Expression != "") continue;
				if (strNome.StartsWith(strOrig)) strNome = strPrefix.ToLower() + strNome.Substring(strOrig.Length);
				else if (strNome != "codditt" && strNome != "instid") continue;
				// A dttDest of columns "datatable"/"database" is a table of names instead: a column of dtt named in it is written under the other name.
				bool bNomi = dttDest != null && dttDest.Columns.Contains("datatable") && dttDest.Columns.Contains("database");
				if (bNomi) foreach (DataRow r in dttDest.Rows) if (r["datatable"].ToString().ToLower() == dc.ColumnName.ToLower()) strNome = r["database"].ToString().ToLower();
				if (strEscl.Contains("|" + strNome + "|") || (dttDest != null && !bNomi && !dttDest.Columns.Contains(strNome))) continue;
				lst.Add(new System.Collections.Generic.KeyValuePair<string, DataColumn>(strNome, dc));
			}
			return lst;
		}

		public virtual string GetQueryInsertField(DataTable dtt, string strPrefix, string strEscludi = "", string strPrefixOrig = "", DataTable dttDest = null)
		{
			var sb = new StringBuilder();
			foreach (var c in ColonneScrivibili(dtt, strPrefix, strEscludi, strPrefixOrig, dttDest)) sb.Append(sb.Length == 0 ? "(" : ", ").Append(c.Key);
			return sb.Append(")").ToString();
		}

		public virtual string GetQueryInsertValue(DataTable dtt, DataRow dtr, string strPrefix, string strEscludi = "", string strPrefixOrig = "", DataTable dttDest = null)
		{
			var sb = new StringBuilder();
			foreach (var c in ColonneScrivibili(dtt, strPrefix, strEscludi, strPrefixOrig, dttDest)) sb.Append(sb.Length == 0 ? "(" : ", ").Append(ValoreSQL(dtr[c.Value], c.Value.DataType));
			return sb.Append(")").ToString();
		}

		public virtual string GetQueryUpdate(DataTable dtt, DataRow dtr, string strPrefix, string strEscludi = "", string strPrefixOrig = "", DataTable dttDest = null)
		{
			var sb = new StringBuilder();
			foreach (var c in ColonneScrivibili(dtt, strPrefix, strEscludi, strPrefixOrig, dttDest))
				if (c.Key != "codditt" && c.Key != "instid") sb.Append(sb.Length == 0 ? "" : ", ").Append(c.Key).Append(" = ").Append(ValoreSQL(dtr[c.Value], c.Value.DataType));
			return sb.ToString();
		}

		/// <summary>GetQueryInsertField and GetQueryInsertValue as one, the values as parameters: "(col, ...) VALUES (@pN, ...)", each value added to valori.</summary>
		public virtual string GetQueryInsertPar(DataTable dtt, DataRow dtr, string strPrefix, System.Collections.Generic.List<object> valori, string strEscludi = "", DataTable dttDest = null, string strPrefixOrig = "")
		{
			var lstCol = new System.Collections.Generic.List<string>();
			var lstPar = new System.Collections.Generic.List<string>();
			foreach (var c in ColonneScrivibili(dtt, strPrefix, strEscludi, strPrefixOrig, dttDest)) { lstCol.Add(c.Key); lstPar.Add("@p" + valori.Count); valori.Add(dtr[c.Value]); }
			return "(" + string.Join(", ", lstCol) + ") VALUES (" + string.Join(", ", lstPar) + ")";
		}

		/// <summary>GetQueryUpdate with the values as parameters: "col = @pN, ...", each value added to valori.</summary>
		public virtual string GetQueryUpdatePar(DataTable dtt, DataRow dtr, string strPrefix, System.Collections.Generic.List<object> valori, string strEscludi = "")
		{
			var lstSet = new System.Collections.Generic.List<string>();
			foreach (var c in ColonneScrivibili(dtt, strPrefix, strEscludi, "", null))
				if (c.Key != "codditt" && c.Key != "instid") { lstSet.Add(c.Key + " = @p" + valori.Count); valori.Add(dtr[c.Value]); }
			return string.Join(", ", lstSet);
		}

		/// <summary>
		/// Adds the filter strWhere to strSQL: after its WHERE with AND, or as its WHERE; a piece of
		/// a WHERE clause (no SELECT in it) gets AND.
		/// </summary>
		public virtual void TraduciWhere(string strWhere, ref string strSQL)
		{
			if ((strWhere ?? "").Trim() == "") return;
			string strCond = System.Text.RegularExpressions.Regex.Replace(strWhere.Trim(), "^(WHERE|AND)\\s+", "", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
			string strUp = (strSQL ?? "").ToUpper();
			strSQL += (strUp.Contains(" WHERE ") || !strUp.Contains("SELECT ") ? " AND " : " WHERE ") + strCond;
		}

		/// <summary>
		/// Checks that strCodice is in strTabella (its key by name, ValCodiceDbPerNome, else the last column of its
		/// primary key, else the first tb_cod column, of the company when the table has codditt) and returns its row,
		/// described by its tb_des column or its subject (_oggetto: a call's); strTipo "N" for a numeric
		/// code. A code of 0 or blank is valid with no row.
		/// </summary>
		public virtual bool ValCodiceDb(string strCodice, string strDitta, string strTabella, string strTipo, [Optional, DefaultParameterValue("")] ref string strDescr, [Optional, DefaultParameterValue(null)] ref DataTable dttOut, string strPar1 = "", string strPar2 = "", string strPar3 = "", DbConnection dbConn = null)
		{
			if ((strTipo == "N" && CLN__STD.NTSCDec(strCodice) == 0) || CLN__STD.NTSCStr(strCodice).Trim() == "")
			{
				dttOut = OpenRecordset("SELECT * FROM " + (strTabella.ToLower() == "cab" ? "abicab" : strTabella) + " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
				strDescr = "";
				return true;
			}
			// A table named short, as the entities' ValCodice pass it ("CIVA"), is its TAB table (tabciva).
			if (strTabella.ToLower() != "cab" && OpenRecordsetPar("SELECT 1 FROM information_schema.tables WHERE table_name = @p0", CLE__APP.DBTIPO.DBAZI, strTabella.ToLower()).Rows.Count == 0) strTabella = "TAB" + strTabella;
			bool? bPerNome = ValCodiceDbPerNome(strCodice, strDitta, strTabella, strTipo, ref strDescr, ref dttOut, dbConn, strPar1, strPar2);
			if (bPerNome.HasValue) return bPerNome.Value;
			DataTable dttStru = OpenRecordset("SELECT * FROM " + strTabella + " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
			DataColumn dcKey = null, dcDes = null;
			// The table's primary key, its last column but the company (as the zoom's ChiaveTabella: nnchiam op_codchia).
			DataTable dttKey = OpenRecordsetPar("SELECT k.column_name FROM information_schema.table_constraints c INNER JOIN information_schema.key_column_usage k" +
				" ON k.constraint_name = c.constraint_name AND k.table_name = c.table_name" +
				" WHERE c.constraint_type = 'PRIMARY KEY' AND c.table_name = @p0 AND k.column_name <> 'codditt' ORDER BY k.ordinal_position DESC", CLE__APP.DBTIPO.DBAZI, strTabella.ToLower());
			if (dttKey.Rows.Count > 0) dcKey = dttStru.Columns[CLN__STD.NTSCStr(dttKey.Rows[0][0])];
			foreach (DataColumn dc in dttStru.Columns)
			{
				string n = dc.ColumnName.ToLower();
				if (dcKey == null && n.StartsWith("tb_cod")) dcKey = dc;
				else if (dcDes == null && (n.StartsWith("tb_des") || n.EndsWith("_oggetto"))) dcDes = dc;
			}
			if (dcKey == null) dcKey = dttStru.Columns[dttStru.Columns.Contains("codditt") && dttStru.Columns.Count > 1 ? 1 : 0];
			object oVal = strTipo == "N" ? (object)CLN__STD.NTSCDec(strCodice) : strCodice;
			string strSQL = "SELECT * FROM " + strTabella + " WHERE " + dcKey.ColumnName + " = @p0";
			if (dttStru.Columns.Contains("codditt")) strSQL += " AND codditt = @p1";
			dttOut = OpenRecordsetParConn(strSQL, dbConn, oVal, strDitta);
			strDescr = dttOut.Rows.Count > 0 && dcDes != null ? CLN__STD.NTSCStr(dttOut.Rows[0][dcDes.ColumnName]) : "";
			return dttOut.Rows.Count > 0;
		}

		/// <summary>
		/// A program option from regprop: the row of the key that its folder gives (ChiaveOpzione, of the
		/// current company and the document type strIdut), else strDefault.
		/// </summary>
		public virtual string GetSettingBus(string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strDefault, string strIdut, string strDefaultUt)
		{
			return GetSettingBusDitt(this.oApp_P.Ditta, strLiv1, strLiv2, strLiv3, strNomprop, strDefault, strIdut, strDefaultUt);
		}

		/// <summary>GetSettingBus of company strDitta.</summary>
		public virtual string GetSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strDefault, string strIdut, string strDefaultUt)
		{
			string[] strChiave = ChiaveOpzione(strLiv1, strLiv2, strLiv3, strDitta, strIdut);
			string strSQL = "SELECT rp_valprop FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3" +
				" AND rp_idut = @p4 AND rp_idaz = @p5 AND rp_idtdoc = @p6";
			DataTable dtt = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBPRC, strLiv1, strLiv2, strLiv3, strNomprop, strChiave[0], strChiave[1], strChiave[2]);
			return dtt.Rows.Count > 0 ? CLN__STD.NTSCStr(dtt.Rows[0]["rp_valprop"]) : strDefault;
		}

		/// <summary>Writes one line of the activity log (actlog).</summary>
		public virtual bool ScriviActLog(string strDitta, string strProg, string strNomOgg, string strTabella, string strChiave, string strTipo, string strOper, string strDescr, bool bPar = false, DbConnection dbConn = null)
		{
			string strSQL = "INSERT INTO actlog (codditt, al_data, al_opnome, al_prog, al_nomogg, al_tabella, al_chiave, al_tipo, al_oper, al_descr)" +
				" VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)";
			object[] valori = { CLN__STD.NTSCStr(strDitta), DateTime.Now, CLN__STD.NTSCStr(this.oApp_P.User.Nome), CLN__STD.NTSCStr(strProg), CLN__STD.NTSCStr(strNomOgg),
				CLN__STD.NTSCStr(strTabella), CLN__STD.NTSCStr(strChiave), CLN__STD.NTSCStr(strTipo), CLN__STD.NTSCStr(strOper), CLN__STD.NTSCStr(strDescr) };
			SuConnessione(bPar ? CLE__APP.DBTIPO.DBPRC : CLE__APP.DBTIPO.DBAZI, dbConn, conn => ComandoPar(strSQL, conn, valori).ExecuteNonQuery());
			return true;
		}

		/// <summary>A new instance id for the work table strTabella: one past the highest in use.</summary>
		public virtual int GetTblInstId(string strTabella, bool bPar = false, DbConnection dbConn = null)
		{
			return CLN__STD.NTSCInt(OpenRecordset("SELECT MAX(instid) FROM " + strTabella, CLE__APP.DBTIPO.DBAZI, dbConn).Rows[0][0]) + 1;
		}

		/// <summary>Empties the rows of instance lInstId of the work table strTabella.</summary>
		public virtual bool ResetTblInstId(string strTabella, bool bPar = false, int lInstId = 0, DbConnection dbConn = null)
		{
			ExecuteParConn("DELETE FROM " + strTabella + " WHERE instid = @p0", dbConn, lInstId);
			return true;
		}

		/// <summary>The counter's row: company, type, series and year as @p0 to @p3.</summary>
		private const string WhereNuma = " WHERE codditt = @p0 AND tb_numtipo = @p1" +
			" AND tb_numserie = @p2 AND tb_numcodl = @p3";

		/// <summary>The counter of tabnuma: the last number given, or the next one when bProssimo.</summary>
		public virtual int LegNuma(string strDitta, string strTipo, string strSerie, int nAnno, bool bProssimo = true, DbConnection dbConn = null)
		{
			DataTable dtt = OpenRecordsetParConn("SELECT tb_numprog FROM tabnuma" + WhereNuma, dbConn, strDitta, strTipo, strSerie, nAnno);
			int nUltimo = dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0][0]) : 0;
			return bProssimo ? nUltimo + 1 : nUltimo;
		}

		/// <summary>
		/// Records lNumero as the last number of the counter (creating it), unless bSoloSeMaggiore
		/// and the counter is already past it. Returns the number recorded.
		/// </summary>
		public virtual int AggNuma(string strDitta, string strTipo, string strSerie, int nAnno, int lNumero, bool bSoloSeMaggiore, bool bCrea, [Optional, DefaultParameterValue("")] ref string strErr, [Optional, DefaultParameterValue(null)] DbConnection dbConn)
		{
			strErr = "";
			int nUltimo = LegNuma(strDitta, strTipo, strSerie, nAnno, false, dbConn);
			bool bEsiste = OpenRecordsetParConn("SELECT tb_numprog FROM tabnuma" + WhereNuma, dbConn, strDitta, strTipo, strSerie, nAnno).Rows.Count > 0;
			if (bSoloSeMaggiore && lNumero <= nUltimo) return nUltimo;
			if (bEsiste)
				ExecuteParConn("UPDATE tabnuma SET tb_numprog = @p4" + WhereNuma, dbConn, strDitta, strTipo, strSerie, nAnno, lNumero);
			else if (bCrea)
				ExecuteParConn("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (@p0, @p1, @p2, @p3, @p4)",
					dbConn, strDitta, strTipo, strSerie, nAnno, lNumero);
			else
			{
				strErr = "tabnuma: " + strTipo + "/" + strSerie + "/" + nAnno;
				return 0;
			}
			return lNumero;
		}

		/// <summary>Gives back number lNumero when it is the last one given.</summary>
		public virtual bool DelNuma(string strDitta, string strTipo, string strSerie, int nAnno, int lNumero, DbConnection dbConn = null)
		{
			ExecuteParConn("UPDATE tabnuma SET tb_numprog = tb_numprog - 1" + WhereNuma + " AND tb_numprog = @p4", dbConn, strDitta, strTipo, strSerie, nAnno, lNumero);
			return true;
		}

		/// <summary>
		/// The empty structure of a table, with the database's column types, within a DataSet of its
		/// own (the callers hand its DataSet to SetTableDefaultValueFromDB).
		/// </summary>
		public virtual bool GetTableStructure(string strTabella, bool bPar, ref DataTable dttOut, DbConnection dbConn = null)
		{
			dttOut = OpenRecordset("SELECT * FROM " + strTabella + " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
			dttOut.TableName = strTabella.ToUpper();
			if (dttOut.DataSet == null) new DataSet().Tables.Add(dttOut);
			return true;
		}

		/// <summary>
		/// Gives the columns of the table strTabella of ds the defaults that the database declares for
		/// them, and the others a default value of their type, so that a new row holds no DBNull where
		/// the database wants a value.
		/// </summary>
		public virtual bool SetTableDefaultValueFromDB(string strTabella, DataSet ds)
		{
			DataTable dtt = ds.Tables[strTabella];
			if (dtt == null) return false;
			DefaultDelDB(strTabella, dtt);
			DefaultDelTipo(dtt);
			return true;
		}

		/// <summary>
		/// The defaults that the database declares for the columns of its table strTabellaDb
		/// (information_schema.columns), given to the columns of dtt that have none yet; a default
		/// computed on insert (the time, a sequence) gives none.
		/// </summary>
		protected void DefaultDelDB(string strTabellaDb, DataTable dtt)
		{
			DataTable dttDef = OpenRecordsetPar("SELECT column_name, column_default FROM information_schema.columns " +
				"WHERE table_name = @p0 AND column_default IS NOT NULL", CLE__APP.DBTIPO.DBAZI, strTabellaDb.ToLower());
			foreach (DataRow dtrDef in dttDef.Rows)
			{
				DataColumn dc = dtt.Columns[CLN__STD.NTSCStr(dtrDef["column_name"])];
				if (dc == null || dc.DefaultValue != DBNull.Value || dc.AutoIncrement) continue;
				object oVal = ValoreDefault(CLN__STD.NTSCStr(dtrDef["column_default"]));
				if (oVal == null) continue;
				try
				{
					dc.DefaultValue = Convert.ChangeType(oVal, dc.DataType, CultureInfo.InvariantCulture);
				}
				catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException)
				{
				}
			}
		}

		/// <summary>
		/// The value of a default as the database writes it: a literal ('N'::character varying, 0,
		/// (-1), '0'::numeric, false); null for an expression (now(), nextval(...)).
		/// </summary>
		private static object ValoreDefault(string strDef)
		{
			strDef = strDef.Trim();
			while (strDef.StartsWith("(") && strDef.EndsWith(")")) strDef = strDef.Substring(1, strDef.Length - 2).Trim();
			if (strDef.StartsWith("'"))
			{
				// The literal runs to its last quote, its type may follow.
				int nFine = strDef.LastIndexOf('\'');
				string strResto = strDef.Substring(nFine + 1).Trim();
				if (nFine < 1 || (strResto != "" && !strResto.StartsWith("::"))) return null;
				return strDef.Substring(1, nFine - 1).Replace("''", "'");
			}
			if (strDef.Contains("::")) strDef = strDef.Substring(0, strDef.IndexOf("::")).Trim();
			while (strDef.StartsWith("(") && strDef.EndsWith(")")) strDef = strDef.Substring(1, strDef.Length - 2).Trim();
			decimal d;
			if (decimal.TryParse(strDef, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) return d;
			bool b;
			if (bool.TryParse(strDef, out b)) return b;
			return null;
		}

		/// <summary>The columns of dtt that have no default yet get one of their type: '' (the company for codditt), 0, false.</summary>
		private void DefaultDelTipo(DataTable dtt)
		{
			foreach (DataColumn dc in dtt.Columns)
			{
				if (dc.DefaultValue != DBNull.Value || dc.AutoIncrement) continue;
				if (dc.DataType == typeof(string)) dc.DefaultValue = dc.ColumnName.ToLower() == "codditt" ? this.oApp_P.Ditta : "";
				else if (dc.DataType == typeof(DateTime)) continue;
				else if (dc.DataType == typeof(bool)) dc.DefaultValue = false;
				else if (dc.DataType.IsPrimitive || dc.DataType == typeof(decimal)) dc.DefaultValue = Convert.ChangeType(0, dc.DataType);
			}
		}
	}
}
