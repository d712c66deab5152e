namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>GetSettingBus with no document type (" "), "" when the option is not set.</summary>
		public virtual string GetSettingBus(string strLiv1, string strLiv2, string strLiv3, string strNomprop)
		{
			return GetSettingBus(strLiv1, strLiv2, strLiv3, strNomprop, "", " ", "");
		}
	}
}
