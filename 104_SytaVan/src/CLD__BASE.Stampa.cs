// The queries a company configures for a print program, run before it prints: one copy for every
// data class (216 CLDRMPICK's picking lists, 500 CLEMGDOCU's documents through CLDMGDOCU, 132's quotations).
using System;
using Microsoft.VisualBasic.CompilerServices;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Runs the queries defined by the user before a print of program strChild: the company options
		/// Opzioni/QueryStampa1 to QueryStampa20, stopping at the first empty one, so a gap hides every
		/// later query. A failing query is ignored and the next one still runs.
		/// </summary>
		public virtual void RunQueryBeforePrint(string strDitta, string strChild)
		{
			try
			{
				for (int i = 1; i <= 20; i++)
				{
					string strQuery = GetSettingBusDitt(strDitta, strChild, "Opzioni", ".", "QueryStampa" + i, " ", " ", "").Trim();
					if (strQuery == "") break;
					try
					{
						Execute(strQuery);
					}
					catch (Exception)
					{
						// niente, un po' brutale ma pazienza
					}
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", this.oApp_P.InfoError, "", false));
			}
		}
	}
}
