// CLD__BASE members that the data classes are called with (233 CLECRMAIM on CLDCRMAIM).
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>ScriviTabellaSemplice with no activity log and a connection of its own.</summary>
		public virtual bool ScriviTabellaSemplice(string strDitta, string strNomeTabella, ref DataTable dttTable)
		{
			return ScriviTabellaSemplice(strDitta, strNomeTabella, ref dttTable, "", "", "", null);
		}
	}
}
