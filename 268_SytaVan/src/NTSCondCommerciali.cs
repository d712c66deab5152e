// CLN__STD.NTSIstanziaDll(..., "BN__STD.NTSCondCommerciali", ...) loads BN__STD.NTSCondCommerciali.dll and creates the class
// "SytaVan.CL" + "N__STD.NTSCondCommerciali". The type the entities use is SytaVan.NTSCondCommerciali (part 267, BELBMENU);
// this is the class of that name that the loader finds, an heir adding nothing.
namespace SytaVan.CLN__STD
{
  public class NTSCondCommerciali : global::SytaVan.NTSCondCommerciali
  {
  }
}
