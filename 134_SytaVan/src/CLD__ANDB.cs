/*
 * Replaces names, contact details and notes in the DBAZI database with generic numbered labels or
 * NULL, and empties the email tables. CLD__ANDB.Elabora opens the connection through its base
 * class, starts a transaction, runs a fixed sequence of UPDATE and TRUNCATE statements on that one
 * connection, then ends the transaction and closes the connection. On any exception it rolls back
 * if a transaction is open, closes the connection, and throws an NTSException built from the error
 * and the SQL text last assigned. The rest of the namespace is Visual Basic My-namespace support:
 * lazily created per-context objects for Computer, Application, User and WebServices, a
 * synchronized settings singleton, and a lazily built resource manager.
 */
namespace SytaVan
{
    using System;
    using System.CodeDom.Compiler;
    using System.Data.Common;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    using System.Configuration;
    using System.Diagnostics;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.ApplicationServices;
    using Microsoft.VisualBasic.CompilerServices;
    using Microsoft.VisualBasic.Devices;
    using Microsoft.VisualBasic.MyServices.Internal;

    namespace My
    {
        /// <summary>
        /// Static entry point for the My objects; each property delegates to its own
        /// ThreadSafeObjectProvider, so an object is created on the first read and the same
        /// instance is returned to later reads in that context.
        /// </summary>
        [StandardModule, HideModuleName, GeneratedCode("MyTemplate", "8.0.0.0")]
        internal sealed class MyProject
        {
            /// <summary>
            /// One static readonly provider per exposed object; the providers exist once per
            /// AppDomain, while the instances they hand out live in each provider's ContextValue.
            /// </summary>
            private static readonly ThreadSafeObjectProvider<MyComputer> m_ComputerObjectProvider = new ThreadSafeObjectProvider<MyComputer>();
            private static readonly ThreadSafeObjectProvider<MyApplication> m_AppObjectProvider = new ThreadSafeObjectProvider<MyApplication>();
            private static readonly ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User> m_UserObjectProvider = new ThreadSafeObjectProvider<Microsoft.VisualBasic.ApplicationServices.User>();
            private static readonly ThreadSafeObjectProvider<MyWebServices> m_MyWebServicesObjectProvider = new ThreadSafeObjectProvider<MyWebServices>();

            [HelpKeyword("My.Computer")]
            internal static MyComputer Computer
            {
                [DebuggerHidden]
                get
                {
                    // The first read creates a MyComputer with Activator.CreateInstance; later
                    // reads return the stored one.
                    return m_ComputerObjectProvider.GetInstance;
                }
            }

            [HelpKeyword("My.Application")]
            internal static MyApplication Application
            {
                [DebuggerHidden]
                get
                {
                    // Same lazy pattern: the MyApplication instance is created on the first read
                    // and then reused.
                    return m_AppObjectProvider.GetInstance;
                }
            }

            [HelpKeyword("My.User")]
            internal static Microsoft.VisualBasic.ApplicationServices.User User
            {
                [DebuggerHidden]
                get
                {
                    // Returns the ApplicationServices.User held by its provider, creating it on
                    // the first read.
                    return m_UserObjectProvider.GetInstance;
                }
            }

            [HelpKeyword("My.WebServices")]
            internal static MyWebServices WebServices
            {
                [DebuggerHidden]
                get
                {
                    // Returns the MyWebServices container, creating it on the first read in this
                    // context.
                    return m_MyWebServicesObjectProvider.GetInstance;
                }
            }

            /// <summary>
            /// The MyGroupCollection attribute names SoapHttpClientProtocol as the group's base
            /// type and names the create and dispose helpers below, which the Visual Basic compiler
            /// uses to build properties for web-service proxy classes in the project.
            /// </summary>
            [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", ""), EditorBrowsable(EditorBrowsableState.Never)]
            internal sealed class MyWebServices
            {
                [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
                public override bool Equals(object o)
                {
                    // RuntimeHelpers.GetObjectValue hands a boxed value type over as a copy and
                    // passes a reference type unchanged before the base reference comparison.
                    return base.Equals(RuntimeHelpers.GetObjectValue(o));
                }
                [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
                public override int GetHashCode()
                {
                    return base.GetHashCode();
                }
                [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
                internal new Type GetType()
                {
                    return typeof(MyWebServices);
                }
                [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
                public override string ToString()
                {
                    return base.ToString();
                }
                [DebuggerHidden]
                private static T Create__Instance__<T>(T instance) where T: new()
                {
                    // A null field means either nothing has been created yet or
                    // Dispose__Instance__ has cleared it.
                    if (instance == null)
                    {
                        return Activator.CreateInstance<T>();
                    }
                    return instance;
                }
                [DebuggerHidden]
                private void Dispose__Instance__<T>(ref T instance)
                {
                    instance = default(T);
                }
                [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
                public MyWebServices()
                {
                }
            }

            /// <summary>
            /// Generic lazy holder. T needs a public parameterless constructor because GetInstance
            /// builds it with Activator.CreateInstance&lt;T&gt;.
            /// </summary>
            [EditorBrowsable(EditorBrowsableState.Never), ComVisible(false)]
            internal sealed class ThreadSafeObjectProvider<T> where T: new()
            {
                /// <summary>
                /// Holds the current instance. It is assigned once in the constructor and only its
                /// Value changes afterwards.
                /// </summary>
                private readonly ContextValue<T> m_Context;

                internal T GetInstance
                {
                    [DebuggerHidden]
                    get
                    {
                        // Reads whatever this context has stored; that is null before the first
                        // creation.
                        T local = this.m_Context.Value;
                        // For a value-type T this null test never succeeds, so the stored value is
                        // returned as is and Activator is not called.
                        if (local == null)
                        {
                            local = Activator.CreateInstance<T>();
                            // Storing the new object back makes later reads in the same context
                            // return this same instance instead of creating another.
                            this.m_Context.Value = local;
                        }
                        return local;
                    }
                }

                [DebuggerHidden, EditorBrowsable(EditorBrowsableState.Never)]
                public ThreadSafeObjectProvider()
                {
                    // Creates the ContextValue container eagerly, so GetInstance can read
                    // m_Context without a null check.
                    this.m_Context = new ContextValue<T>();
                }
            }
        }

        /// <summary>
        /// Adds nothing to Microsoft.VisualBasic.Devices.Computer; it exists so the provider above
        /// has a concrete type with a public parameterless constructor.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never), GeneratedCode("MyTemplate", "8.0.0.0")]
        internal class MyComputer : Computer
        {
            [EditorBrowsable(EditorBrowsableState.Never), DebuggerHidden]
            public MyComputer()
            {
            }
        }

        /// <summary>
        /// An empty subclass of ApplicationBase, created on demand by m_AppObjectProvider.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never), GeneratedCode("MyTemplate", "8.0.0.0")]
        internal class MyApplication : ApplicationBase
        {
            [DebuggerNonUserCode]
            public MyApplication()
            {
            }
        }

        /// <summary>
        /// Exposes My.Settings, which simply returns the shared MySettings.Default instance.
        /// </summary>
        [StandardModule, HideModuleName, DebuggerNonUserCode]
        internal sealed class MySettingsProperty
        {
            [HelpKeyword("My.Settings")]
            internal static MySettings Settings
            {
                get
                {
                    return MySettings.Default;
                }
            }
        }

        [EditorBrowsable(EditorBrowsableState.Advanced), GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0")]
        internal sealed class MySettings : ApplicationSettingsBase
        {
            /// <summary>
            /// Created once by the static initializer and wrapped by
            /// ApplicationSettingsBase.Synchronized, so every caller of Default receives this same
            /// synchronized wrapper.
            /// </summary>
            private static MySettings defaultInstance = (MySettings) System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings());

            [DebuggerNonUserCode]
            public MySettings()
            {
            }

            /// <summary>
            /// Always returns the single instance built in the field initializer; it never creates
            /// another one.
            /// </summary>
            public static MySettings Default
            {
                get
                {
                    return defaultInstance;
                }
            }
        }
    }

    namespace My.Resources
    {
        using System.Globalization;
        using System.Resources;

        /// <summary>
        /// Strongly typed resource access. It keeps the culture override and a lazily built
        /// ResourceManager in static fields.
        /// </summary>
        [StandardModule, HideModuleName, GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), DebuggerNonUserCode]
        internal sealed class Resources
        {
            /// <summary>
            /// Null until a caller assigns Culture. The setter stores the value with no validation.
            /// </summary>
            private static CultureInfo resourceCulture;
            private static ResourceManager resourceMan;

            [EditorBrowsable(EditorBrowsableState.Advanced)]
            internal static CultureInfo Culture
            {
                get
                {
                    return resourceCulture;
                }
                set
                {
                    resourceCulture = value;
                }
            }

            [EditorBrowsable(EditorBrowsableState.Advanced)]
            internal static ResourceManager ResourceManager
            {
                get
                {
                    // The manager is built on the first read and cached in resourceMan; later
                    // reads return the cached object.
                    if (object.ReferenceEquals(resourceMan, null))
                    {
                        // Looks up resources under the base name "SytaVan.Resources" inside the
                        // assembly that contains this class.
                        ResourceManager manager = new ResourceManager("SytaVan.Resources", typeof(SytaVan.My.Resources.Resources).Assembly);
                        resourceMan = manager;
                    }
                    return resourceMan;
                }
            }
        }
    }

    /// <summary>
    /// Uses members from CLD__BASE: ApriDB, ApriTrans, Execute, ChiudiTrans, IsInTrans,
    /// AnnullaTrans and oApp. Its only behavior of its own is Elabora.
    /// </summary>
    public class CLD__ANDB : CLD__BASE
    {
        [DebuggerNonUserCode]
        public CLD__ANDB()
        {
        }

        /// <summary>
        /// Runs every statement below inside one transaction on one DBAZI connection. Statements
        /// that have a WHERE clause change only rows whose codditt matches strDitta, while the
        /// others change every row of their table. It returns true when all of them succeed and
        /// throws NTSException otherwise.
        /// </summary>
        public virtual bool Elabora(string strDitta)
        {
            DbConnection cn;
            string strSQL = "";
            // Stays null until ApriDB returns, which lets the catch block tell whether there is a
            // connection to close.
            cn = null;
            try
            {
                // Opens the connection for the DBAZI database type. Every Execute below receives
                // this same cn.
                cn = this.ApriDB(CLE__APP.DBTIPO.DBAZI);
                // The transaction must be open before the first Execute so that the whole series
                // can be rolled back together in the catch block.
                this.ApriTrans(cn);

                //TABANAZ
                strSQL = "UPDATE tabanaz " +
                        "SET tb_azrags1 = 'Ditta n° ' + CONVERT(varchar, tb_codanaz), " +
                        " tb_azrags2 = NULL, " +
                        " tb_azindir = NULL, " +
                        " tb_azcodf = NULL, " +
                        " tb_azpiva = NULL, " +
                        " tb_azcognome = NULL, " +
                        " tb_aznome = NULL, " +
                        " tb_aztelef = NULL, " +
                        " tb_azfaxtlx = NULL, " +
                        " tb_azemail = NULL, " +
                        " tb_azwebsite = NULL, " +
                        " tb_azwebuid = NULL, " +
                        " tb_azwebpwd = NULL, " +
                        " tb_azcodfisest = NULL, " +
                        " tb_azsiglaric = NULL, " +
                        " tb_azcell = NULL, " +
                        " tb_azestpariva = NULL, " +
                        " tb_azrifriba = NULL, " +
                        " tb_azcodcc = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabanaz: the company name becomes a label built from the row's code, so
                // tb_codanaz 5 gives 'Ditta n° 5'. CONVERT(varchar, n) without a length yields at
                // most 30 characters, and the other identity and contact columns are cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //ANAZUL
                strSQL = "UPDATE anazul " +
                        "SET ul_nomdest = 'Destinazione n° ' + CONVERT(varchar, ul_coddest), " +
                        " ul_nomdest2 = NULL, " +
                        " ul_inddest = NULL, " +
                        " ul_telef = NULL, " +
                        " ul_codfis =  NULL, " +
                        " ul_pariva = NULL, " +
                        " ul_faxtlx = NULL, " +
                        " ul_email = NULL, " +
                        " ul_codfisest = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // anazul: each row becomes 'Destinazione n° ' plus ul_coddest, and its address,
                // tax and contact columns are set to NULL for strDitta only.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //ANAGEN
                strSQL = "UPDATE anagen " +
                        "SET ag_descr1 = 'Anagrafica n° ' + CONVERT(varchar, ag_codanag), " +
                        " ag_descr2 = NULL, " +
                        " ag_indir = NULL, " +
                        " ag_codfis = NULL, " +
                        " ag_pariva = NULL, " +
                        " ag_telef = NULL, " +
                        " ag_faxtlx = NULL, " +
                        " ag_note = NULL, " +
                        " ag_note2 = NULL, " +
                        " ag_email = NULL, " +
                        " ag_website = NULL, " +
                        " ag_webuid = NULL, " +
                        " ag_webpwd = NULL, " +
                        " ag_codfisest = NULL, " +
                        " ag_cell = NULL, " +
                        " ag_cognome = NULL, " +
                        " ag_nome = NULL, " +
                        " ag_siglaric = NULL, " +
                        " ag_estpariva = NULL";
                // anagen has no WHERE clause, so every row in the table is relabelled as
                // 'Anagrafica n° ' plus ag_codanag, whatever strDitta is.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //ANASTO
                strSQL = "UPDATE anasto " +
                        "SET as_descr1 = 'Anagrafica n° ' + CONVERT(varchar, as_codanag), " +
                        " as_descr2 = NULL, " +
                        " as_indir = NULL, " +
                        " as_codfis = NULL, " +
                        " as_pariva = NULL, " +
                        " as_telef = NULL, " +
                        " as_faxtlx = NULL, " +
                        " as_note = NULL, " +
                        " as_note2 = NULL, " +
                        " as_email = NULL, " +
                        " as_website = NULL, " +
                        " as_webuid = NULL, " +
                        " as_webpwd = NULL, " +
                        " as_codfisest = NULL, " +
                        " as_cell = NULL, " +
                        " as_cognome = NULL, " +
                        " as_nome = NULL, " +
                        " as_siglaric = NULL, " +
                        " as_estpariva = NULL";
                // anasto is also unfiltered. It receives the same treatment as anagen, with the
                // label built from as_codanag on every row.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //DESTGEN
                strSQL = "UPDATE destgen " +
                        "SET dd_nomdest = 'Destinazione n° ' + CONVERT(varchar, dd_coddest), " +
                        " dd_nomdest2 = NULL, " +
                        " dd_inddest = NULL, " +
                        " dd_telef = NULL, " +
                        " dd_codfis = NULL, " +
                        " dd_pariva = NULL, " +
                        " dd_faxtlx = NULL, " +
                        " dd_email = NULL, " +
                        " dd_codfisest = NULL";
                // destgen is unfiltered: every row becomes 'Destinazione n° ' plus dd_coddest, and
                // its contact columns are cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //DESTSTO
                strSQL = "UPDATE deststo " +
                        "SET dd_nomdest = 'Destinazione n° ' + CONVERT(varchar, dd_coddest), " +
                        " dd_nomdest2 = NULL, " +
                        " dd_inddest = NULL, " +
                        " dd_telef = NULL, " +
                        " dd_codfis = NULL, " +
                        " dd_pariva = NULL, " +
                        " dd_faxtlx = NULL, " +
                        " dd_email = NULL, " +
                        " dd_codfisest = NULL";
                // deststo is unfiltered and gets the same column list and labels as destgen.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //ANAGRA
                strSQL = "UPDATE anagra " +
                        "SET an_descr1 = CASE WHEN an_tipo = 'C' THEN 'Cliente n° ' ELSE 'Fornitore n° ' END + CONVERT(varchar, an_conto), " +
                        " an_descr2 = NULL, " +
                        " an_indir = NULL, " +
                        " an_codfis = NULL, " +
                        " an_pariva = NULL, " +
                        " an_telef = NULL, " +
                        " an_faxtlx = NULL, " +
                        " an_rifriba = NULL, " +
                        " an_note = NULL, " +
                        " an_note2 = NULL, " +
                        " an_email = NULL, " +
                        " an_website = NULL, " +
                        " an_webuid = NULL, " +
                        " an_webpwd = NULL, " +
                        " an_cognome = NULL, " +
                        " an_nome = NULL, " +
                        " an_siglaric = NULL, " +
                        " an_cell = NULL, " +
                        " an_codfisest = NULL, " +
                        " an_estpariva = NULL, " +
                        " an_iban = NULL, " +
                        " an_cin = NULL, " +
                        " an_prefiban = NULL, " +
                        " an_swift = NULL, " +
                        " an_dtmandrid = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND an_tipo IN ('C', 'F')";
                // anagra: only rows of strDitta whose an_tipo is 'C' or 'F' change, so the ELSE
                // branch is reached only for 'F'. An example: an_tipo 'C' with an_conto 1001 gives
                // 'Cliente n° 1001', and 'F' with 2002 gives 'Fornitore n° 2002'. Rows of any
                // other type keep all their data, including the IBAN columns.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //DESTDIV
                strSQL = "UPDATE destdiv " +
                        "SET dd_nomdest = 'Destinazione n° ' + CONVERT(varchar, dd_coddest), " +
                        " dd_inddest = NULL, " +
                        " dd_telef = NULL, " +
                        " dd_codfis = NULL, " +
                        " dd_pariva = NULL, " +
                        " dd_faxtlx = NULL, " +
                        " dd_email = NULL, " +
                        " dd_nomdest2 = NULL, " +
                        " dd_note = NULL, " +
                        " dd_codfisest = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // destdiv: relabels by dd_coddest and clears the columns listed, including the
                // notes, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // LEADS
                strSQL = "UPDATE leads " +
                        "SET le_descr1 = 'Lead n° ' + CONVERT(varchar, le_codlead), " +
                        " le_descr2 = NULL, " +
                        " le_indir = NULL, " +
                        " le_codfis = NULL, " +
                        " le_pariva = NULL, " +
                        " le_telef = NULL, " +
                        " le_faxtlx = NULL, " +
                        " le_contatt = NULL, " +
                        " le_note = NULL, " +
                        " le_note2 = NULL, " +
                        " le_email = NULL, " +
                        " le_website = NULL, " +
                        " le_webuid = NULL, " +
                        " le_webpwd = NULL, " +
                        " le_cell = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // leads: the description becomes 'Lead n° ' plus le_codlead, and the contact and
                // web login columns are cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ORGANIG
                strSQL = "UPDATE organig " +
                        "SET og_telef = NULL, " +
                        "    og_fax = NULL, " +
                        "    og_email = NULL, " +
                        "    og_cell = NULL, " +
                        "    og_descont = CASE WHEN og_descont <> ' ' THEN 'Contatto n° ' + CONVERT(varchar, og_progr) ELSE og_descont END, " +
                        "    og_descont2 = NULL, " +
                        "    og_indir = NULL, " +
                        "    og_mansioni = NULL,  " +
                        "    og_fbuser = NULL,  " +
                        "    og_twitteruser = NULL,  " +
                        "    og_skypeuser = NULL,  " +
                        "    og_telefint = NULL,  " +
                        "    og_telefpers = NULL,  " +
                        "    og_faxpers = NULL,  " +
                        "    og_emailpers = NULL,  " +
                        "    og_cellpers = NULL  " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // organig: og_descont is relabelled only when it differs from a single space. In
                // SQL Server comparison trailing blanks are ignored, so an empty or blank value
                // stays as it was. A NULL makes the <> test unknown, so the ELSE branch keeps the
                // NULL. An example: 'Rossi' with og_progr 3 becomes 'Contatto n° 3'.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // CONTATTI
                strSQL = "UPDATE contatti " +
                        "SET co_descont = CASE WHEN co_descont <> ' ' THEN 'Contatto n° ' + CONVERT(varchar, co_progr) ELSE co_descont END, " + 
                        "    co_descont2 = NULL, " +
                        "    co_indir = NULL, " +
                        "    co_fbuser = NULL,  " +
                        "    co_twitteruser = NULL,  " +
                        "    co_skypeuser = NULL,  " +
                        "    co_telefpers = NULL,  " +
                        "    co_faxpers = NULL,  " +
                        "    co_emailpers = NULL,  " +
                        "    co_cellpers = NULL ";
                // contatti has no WHERE clause, so the same blank-preserving CASE and the clearing
                // of personal columns apply to every row in the table.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // REPRATRESI 
                strSQL = "UPDATE repratresi " +
                        "SET pr_cognome = 'Cognome', " +
                        "    pr_nome = 'Nome', " +
                        "    pr_ragsoc = 'Ragione Sociale', " +
                        "    pr_indir = NULL,  " +
                        "    pr_cap = NULL,  " +
                        "    pr_citta = NULL,  " +
                        "    pr_prov = NULL,  " +
                        "    pr_codfis = 'CODFIS',  " +
                        "    pr_pariva = 'PARIVA',  " +
                        "    pr_telef = NULL,  " +
                        "    pr_fax = NULL,  " +
                        "    pr_email = NULL  " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // repratresi gets fixed literals instead of numbered labels, so every affected row
                // ends up with identical values, for example pr_codfis 'CODFIS' and pr_pariva
                // 'PARIVA'.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ANACESP
                strSQL = "UPDATE anacesp " +
                        "SET ae_descr1 = 'Cespite n° ' + CONVERT(varchar, ae_codcesp), " +
                        " ae_descr2 = NULL, " +
                        " ae_descr3 = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // anacesp: the description becomes 'Cespite n° ' plus ae_codcesp, and the second
                // and third description lines are cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ARTICO 
                strSQL = "UPDATE artico " +
                        "SET ar_descr = 'Articolo ' + SUBSTRING(ar_codart, 0, 30), " +
                        " ar_desint = NULL, " +
                        " ar_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // artico: with a start of 0, SQL Server's SUBSTRING returns at most the first 29
                // characters of ar_codart. 'AB123' therefore gives 'Articolo AB123', and a
                // 40-character code contributes only its first 29 characters.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ARTROOT 
                strSQL = "UPDATE artroot " +
                        "SET arr_descr = 'Articolo ' + SUBSTRING(arr_codroot, 0, 30)  " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // artroot: builds the root description from arr_codroot using the same 'Articolo '
                // plus SUBSTRING pattern. No other column changes.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ARTVAL 
                strSQL = "UPDATE artval " +
                        "SET ax_descr = 'Articolo ' + SUBSTRING(ax_codart, 0, 30), " +
                        " ax_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // artval: same code-based description as artico, with ax_note cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // COMMESS 
                strSQL = "UPDATE commess " +
                        "SET co_descr1 = 'Commessa n° ' + CONVERT(varchar, co_comme), " +
                        " co_descr2 = NULL, " +
                        " co_note = NULL, " +
                        " co_notetecn = NULL, " +
                        " co_notegest = NULL, " +
                        " co_notecomm = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // commess: the description becomes 'Commessa n° ' plus co_comme, and all four note
                // columns are set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SUBCOMM 
                strSQL = "UPDATE subcomm " +
                        "SET sco_descr = 'Comm. ' + CONVERT(varchar, sco_commeca) + " +
                        " ' subc. ' + CONVERT(varchar, sco_subcommeca), " +
                        " sco_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // subcomm: combines both codes, so commessa 12 with subcommessa 3 gives 'Comm. 12
                // subc. 3'.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABCAGE 
                strSQL = "UPDATE tabcage " +
                        "SET tb_descage = 'Agente n° ' + CONVERT(varchar, tb_codcage) " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabcage: only the agent description changes, to 'Agente n° ' plus tb_codcage.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABCOPE 
                strSQL = "UPDATE tabcope " +
                        "SET tb_descope = 'Operaio n° ' + CONVERT(varchar, tb_codcope) " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabcope: only the description changes, to 'Operaio n° ' plus tb_codcope.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABCONT 
                strSQL = "UPDATE tabcont " +
                        "SET tb_descont = 'Contatto n° ' + CONVERT(varchar, tb_codcont), " +
                        " tb_descont2 = NULL, " +
                        " tb_telef = NULL, " +
                        " tb_fax = NULL, " +
                        " tb_email = NULL, " +
                        " tb_indir = NULL, " +
                        " tb_cell = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabcont: relabels by tb_codcont and clears the phone, fax, email, address and
                // mobile columns.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABAPPR 
                strSQL = "UPDATE tabappr " +
                        "SET tb_desappr = 'Approvv. n° ' + CONVERT(varchar, tb_codappr), " +
                        " tb_appremail = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabappr: relabels by tb_codappr and clears the approval email.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABVETT 
                strSQL = "UPDATE tabvett " +
                        "SET tb_desvett = 'Vettore n° ' + CONVERT(varchar, tb_codvett), " +
                        " tb_desvet2 = NULL, " +
                        " tb_ntelef = NULL, " +
                        " tb_nfax = NULL, " +
                        " tb_vettemail = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabvett: relabels by tb_codvett and clears the second description, phone, fax
                // and email.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ORDLIST
                strSQL = "UPDATE ordlist " +
                        "SET ol_descr = 'Articolo ' + SUBSTRING(ol_codart, 0, 30), " +
                        " ol_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // ordlist: the line description is rebuilt from ol_codart with the 29-character
                // SUBSTRING rule, and the note is cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TESTOFF
                strSQL = "UPDATE testoff " +
                        "SET td_note = NULL, " +
                        " td_riferim = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testoff header rows: the note and reference columns are set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVOFF
                strSQL = "UPDATE movoff " +
                        "SET mo_descr = 'Articolo ' + SUBSTRING(mo_codart, 0, 30), " +
                        " mo_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movoff lines: the description is rebuilt from mo_codart, and mo_note is cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TESTORD
                strSQL = "UPDATE testord " +
                        "SET td_note = NULL, " +
                        " td_riferim = NULL, " +
                        " td_aspetto = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testord: clears the note, reference and aspect columns for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVORD
                strSQL = "UPDATE movord " +
                        "SET mo_descr = 'Articolo ' + SUBSTRING(mo_codart, 0, 30), " +
                        " mo_desint = NULL, " +
                        " mo_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movord: the description is rebuilt from mo_codart, and the internal description
                // and note are cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //TESTMAG
                strSQL = "UPDATE testmag " +
                        "SET tm_note = NULL, " +
                        " tm_riferim = NULL, " +
                        " tm_aspetto = NULL, " +
                        " tm_andescr1 = NULL, " +
                        " tm_andescr2 = NULL, " +
                        " tm_anindir = NULL, " +
                        " tm_ancodfis = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testmag: besides the notes, it clears the copied customer description, address
                // and tax code columns held on each header.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVMAG 
                strSQL = "UPDATE movmag " +
                        "SET mm_descr = 'Articolo ' + SUBSTRING(mm_codart, 0, 30), " +
                        " mm_desint = NULL, " +
                        " mm_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movmag: code-based description, with the internal description and note cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                //TESTPRB
                strSQL = "UPDATE testprb " +
                        "SET tm_note = NULL, " +
                        " tm_riferim = NULL, " +
                        " tm_aspetto = NULL, " +
                        " tm_andescr1 = NULL, " +
                        " tm_andescr2 = NULL, " +
                        " tm_anindir = NULL, " +
                        " tm_ancodfis = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testprb uses the same column set as testmag.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVPRB 
                strSQL = "UPDATE movprb " +
                        "SET mm_descr = 'Articolo ' + SUBSTRING(mm_codart, 0, 30), " +
                        " mm_desint = NULL, " +
                        " mm_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movprb uses the same column set as movmag.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TESTRDA
                strSQL = "UPDATE testrda " +
                        "SET td_note = NULL, " +
                        " td_riferim = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testrda: the note and reference columns are set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TESTRDO
                strSQL = "UPDATE testrdo " +
                        "SET to_note = NULL, " +
                        " to_riferim = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // testrdo: the note and reference columns are set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVRDO 
                strSQL = "UPDATE movrdo " +
                        "SET rdo_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movrdo: only rdo_note is cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // PRINOT 
                strSQL = "UPDATE prinot " +
                        "SET pn_descr = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // prinot: the description is set to NULL rather than replaced with a label.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SCADEN 
                strSQL = "UPDATE scaden " +
                        "SET sc_descr = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // scaden: the description is set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // PNNOTE
                strSQL = "UPDATE pnnote " +
                        "SET py_note_1 = NULL, " +
                        " py_note_2 = NULL, " +
                        " py_note_3 = NULL, " +
                        " py_note_4 = NULL, " +
                        " py_note_5 = NULL, " +
                        " py_note_6 = NULL, " +
                        " py_note_7 = NULL, " +
                        " py_note_8 = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // pnnote: all eight note columns, py_note_1 to py_note_8, are set to NULL.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABNOTE 
                strSQL = "UPDATE tabnote " +
                        "SET tb_desnote = ' ', " +
                        " tb_testonot = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // tabnote: tb_desnote becomes a single space rather than NULL, while the note text
                // itself is cleared.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // PRIANA 
                strSQL = "UPDATE priana " +
                        "SET pa_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // priana: only pa_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // PRIANA2 
                strSQL = "UPDATE priana2 " +
                        "SET pa2_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // priana2: only pa2_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // LAVMANO 
                strSQL = "UPDATE lavmano " +
                        "SET lcm_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // lavmano: only lcm_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // MOVDIS 
                strSQL = "UPDATE movdis " +
                        "SET md_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // movdis: only md_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // CICLI 
                strSQL = "UPDATE cicli " +
                        "SET dd_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // cicli: only dd_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // ATTIVIT 
                strSQL = "UPDATE attivit " +
                        "SET at_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // attivit: only at_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // LAVCENT 
                strSQL = "UPDATE lavcent " +
                        "SET lce_note = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // lavcent: only lce_note is cleared, for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // CURIGHE 
                strSQL = "UPDATE curighe " +
                        "SET cu_acodfisforn = NULL,  " +
                        "    cu_bcognome = NULL,  " +
                        "    cu_bnome = NULL,  " +
                        "    cu_bdenom = NULL,  " +
                        "    cu_bemail = NULL,  " +
                        "    cu_btel = NULL,  " +
                        "    cu_bcodfisappr = NULL,  " +
                        "    cu_bcognrappr = NULL,  " +
                        "    cu_bnomerappr = NULL,  " +
                        "    cu_bcodfisentedich = NULL,  " +
                        "    cu_bcodfisinter = NULL,  " +
                        "    cu_dcodfis = NULL,  " +
                        "    cu_dnome = NULL,  " +
                        "    cu_dindir = NULL,  " +
                        "    cu_dtelef = NULL,  " +
                        "    cu_demail = NULL,  " +
                        "    cu_dsede = NULL,  " +
                        "    cu_dcodfisdip = NULL,  " +
                        "    cu_dcognomedip = NULL,  " +
                        "    cu_dnomedip = NULL,  " +
                        "    cu_dcitnasc = NULL,  " +
                        "    cu_dpronasc = NULL,  " +
                        "    cu_dcodfisrapp = NULL,  " +
                        "    cu_dcodfisest = NULL,  " +
                        "    cu_dcitest = NULL,  " +
                        "    cu_dindirest = NULL  " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // curighe: every listed name, tax code, address, phone and email column of the
                // declarer, recipient and representative parts of each row is set to NULL. No
                // column is relabelled.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SPTESTATE
                strSQL = "UPDATE sptestate " +
                        "SET spt_email = NULL,  " +
                        "    spt_tel = NULL,  " +
                        "    spt_fax = NULL,  " +
                        "    spt_cognome = NULL,  " +
                        "    spt_nome = NULL,  " +
                        "    spt_comune = NULL,  " +
                        "    spt_ragsoc = NULL,  " +
                        "    spt_codfisappr = NULL,  " +
                        "    spt_cognrappr = NULL,  " +
                        "    spt_nomerappr = NULL,  " +
                        "    spt_ragsocrappr = NULL,  " +
                        "    spt_codfisccaf = NULL " +
                        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
                // sptestate: clears the contact, name, municipality, company and representative
                // columns for strDitta.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SUPOSTT 
                strSQL = "UPDATE supostt " +
                        "SET spt_testo = 'Messaggio'";
                // supostt has no WHERE clause: every row's spt_testo becomes the fixed text
                // 'Messaggio'.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SUPOSTD 
                strSQL = "UPDATE supostd " +
                        "SET spd_path = NULL";
                // supostd is unfiltered: spd_path becomes NULL on every row.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // TABSULI 
                strSQL = "UPDATE tabsuli " +
                        "SET tb_dessuli = 'Lista ' + CONVERT(varchar, tb_codsuli)";
                // tabsuli is unfiltered: each description becomes 'Lista ' plus tb_codsuli on
                // every row.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // SUPOSTCO
                strSQL = "UPDATE supostco " +
                        "SET spc_testo = 'Messaggio'";
                // supostco is unfiltered: every spc_testo becomes 'Messaggio'.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILS
                strSQL = "TRUNCATE TABLE emails";
                // TRUNCATE removes every row of emails regardless of strDitta. The same holds for
                // the five email tables that follow.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILALL
                strSQL = "TRUNCATE TABLE emailall";
                // Removes every row of emailall.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILDES
                strSQL = "TRUNCATE TABLE emaildes";
                // Removes every row of emaildes.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILDIR
                strSQL = "TRUNCATE TABLE emaildir";
                // Removes every row of emaildir.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILDAC
                strSQL = "TRUNCATE TABLE emaildac";
                // Removes every row of emaildac.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // EMAILCONF
                strSQL = "TRUNCATE TABLE emailconf";
                // emailconf is the last table emptied before the transaction ends.
                this.Execute(strSQL, CLE__APP.DBTIPO.DBAZI, cn);

                // Reached only when every Execute above has returned without throwing, so the
                // changes are ended together here.
                this.ChiudiTrans();
                // On the success path the connection is closed after the commit so that the commit
                // is not lost.
                cn.Close();

                // This is the only return in the method, so the result is always true; every
                // failure leaves the method through the throw in the catch block.
                return true;
            }
            catch (Exception ex)
            {
                // Records the exception in the Visual Basic project error state before cleanup
                // runs.
                ProjectData.SetProjectError(ex);
                // IsInTrans is false when ApriDB or ApriTrans threw before a transaction existed,
                // and in that case no rollback is attempted.
                if (this.IsInTrans)
                    this.AnnullaTrans();
                // cn is still null if ApriDB itself threw, so Close is skipped.
                if (cn != null)
                    cn.Close();
                // GestError takes the caller by reference as an object, so this is first stored in
                // a local that can be passed with ref.
                object CompareString = this;
                // strSQL still holds the statement assigned before the failure, so the error
                // report names it. It is the empty string when the failure happened before the
                // first statement was built.
                throw new NTSException(CLN__STD.GestError(ex, ref CompareString, strSQL, this.oApp.InfoError, "", false));
            }
        }
    }
}
