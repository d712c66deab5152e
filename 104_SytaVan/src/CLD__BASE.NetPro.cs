// The Net@Pro exchange that CLDMGDOCU (part 024) and the documents built on it reach through
// MyBase: Net@Pro is an outside production system with a database and a socket service of its
// own, not part of this product. These members stand where its exchange would: with no Net@Pro
// database named there is nothing to exchange (the delete of a document calls them regardless);
// when one is named, they report that the exchange is not to be had here.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		private NTSException NetProNonDisponibile(string strOperazione)
		{
			return new NTSException("Net@Pro: " + strOperazione + " not available: the Net@Pro exchange is not part of this installation.");
		}

		/// <summary>Updates the Net@Pro production orders linked to the document in ds.</summary>
		public virtual bool SalvaOrdineAggNetPro(ref DataSet ds, string strState, string strNetProDB, ref string strErr, ref DbConnection dbConn)
		{
			if (string.IsNullOrEmpty(strNetProDB)) return true;
			strErr = "Net@Pro (" + strNetProDB + ")";
			throw NetProNonDisponibile("SalvaOrdineAggNetPro");
		}

		/// <summary>Loads from the document's movmag rows the orders, commitments, activities and assignments sent to Net@Pro.</summary>
		public virtual bool SalvaOrdineAggNetPro_CaricaOrDaMovmag(ref DataSet ds, ref DbConnection dbConn, ref DataTable dttOrd, ref DataTable dttOrdImp, ref DataTable dttOrdAtt, ref DataTable dttOrdAss)
		{
			throw NetProNonDisponibile("SalvaOrdineAggNetPro_CaricaOrDaMovmag");
		}

		/// <summary>Takes back from Net@Pro the orders of a deleted document.</summary>
		public virtual bool DeleteDocAggNetPro(ref DataSet ds, string strState, string strNetProDB, ref DbConnection dbConn)
		{
			if (string.IsNullOrEmpty(strNetProDB)) return true;
			throw NetProNonDisponibile("DeleteDocAggNetPro");
		}

		/// <summary>True when the order line is in execution (status EXE) on Net@Pro.</summary>
		public virtual bool GetStatusEXEOrdineNetpro(string strDitta, string strTipork, int nAnno, string strSerie, int lNumord, int nRiga)
		{
			throw NetProNonDisponibile("GetStatusEXEOrdineNetpro");
		}

		/// <summary>Sends operation strOperaz to the Net@Pro service.</summary>
		public virtual bool NetProCallSocket(string strDitta, string strOperaz, string strBatch)
		{
			throw NetProNonDisponibile("NetProCallSocket");
		}
	}
}
