// Members of CLD__BASE that the settings registry (043 CLE__GREG) calls on its data class.
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>As SetTableDefaultValueFromDB(strTabellaDb, strTabellaDs, ds); the flag (a cached read of the defaults) changes nothing here.</summary>
		public virtual bool SetTableDefaultValueFromDB(string strTabellaDb, string strTabellaDs, DataSet ds, bool bDaCache)
		{
			return SetTableDefaultValueFromDB(strTabellaDb, strTabellaDs, ds);
		}
	}
}
