using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Globalization;
using System.Resources;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan.My.Resources
{
    // Questa classe è stata generata automaticamente dalla classe StronglyTypedResourceBuilder
    // tramite uno strumento quale ResGen o Visual Studio.
    // Per aggiungere o rimuovere un membro, modificare il file con estensione ResX ed eseguire nuovamente ResGen
    // con l'opzione /str oppure ricompilare il progetto VS.
    /// <summary>
    ///   Una classe di risorsa fortemente tipizzata per la ricerca delle stringhe localizzate e così via.
    ///</summary>
    [global::Microsoft.VisualBasic.HideModuleNameAttribute(), global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), global::Microsoft.VisualBasic.CompilerServices.StandardModuleAttribute(), global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal sealed class Resources
    {
        // Memorizza nella cache l'istanza di ResourceManager restituita dalla classe.

        private static global::System.Resources.ResourceManager resourceMan;

        // Memorizza nella cache specifiche delle impostazioni locali per questa classe di risorsa fortemente tipizzata.

        private static global::System.Globalization.CultureInfo resourceCulture;

        /// <summary>
        ///   Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        ///</summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // Created lazily on first access and then reused; this check is not locked, so two
                // threads arriving together can each build a ResourceManager, with the last one
                // assigned being kept.
                if (object.ReferenceEquals(resourceMan, null))
                {
                    // The base name must match the embedded resource name in this assembly, or
                    // every lookup will fail at run time.
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("SytaVan.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        /// <summary>
        ///   Esegue l'override della proprietà CurrentUICulture del thread corrente per tutte le
        ///   ricerche di risorse che utilizzano questa classe di risorsa fortemente tipizzata.
        ///</summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture
        {
            get
            {
                // Null means lookups use the current thread's CurrentUICulture.
                return resourceCulture;
            }
            set
            {
                // Changing this affects every later lookup through this class, in every thread,
                // because the field is static.
                resourceCulture = value;
            }
        }
    }
}
