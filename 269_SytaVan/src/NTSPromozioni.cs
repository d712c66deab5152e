// CLN__STD.NTSIstanziaDll(..., "BN__STD.NTSPromozioni", ...) loads BN__STD.NTSPromozioni.dll and creates the class
// "SytaVan.CL" + "N__STD.NTSPromozioni". The type the entities use is SytaVan.NTSPromozioni (part 267, BELBMENU);
// this is the class of that name that the loader finds, an heir adding nothing.
namespace SytaVan.CLN__STD
{
  public class NTSPromozioni : global::SytaVan.NTSPromozioni
  {
  }
}
