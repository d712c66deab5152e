/*
 * Runs the dialog that changes an operator's password. Init must run first: it chooses the
 * company, builds the controls and loads the CLE__CHGP entity, which does all the checking and
 * saving. When the form loads, InitControls sets up the toolbar and the three masked password
 * editors. On first activation, Apri asks the entity for the operator's description; if the entity
 * rejects the request, the form closes. The Cambia button and the Salva toolbar item both call
 * FileCambia, and two text-change handlers enable saving only while both new-password fields hold
 * text.
 */
namespace SytaVan
{
    using System;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using DevExpress.XtraEditors;
    using DevExpress.XtraEditors.Controls;
    using DevExpress.XtraEditors.Repository;
    using DevExpress.XtraBars;
    using SytaVan;

    [DesignerGenerated()]
    public partial class FRM__CHGP : FRM__CHIL
    {
        /// <summary>
        /// Backing fields for the read-only Moduli properties; only the constructor assigns them,
        /// so their values never change afterwards.
        /// </summary>
        private int Moduli_P;
        private int ModuliExt_P;
        private int ModuliSup_P;
        private int ModuliSupExt_P;
        private int ModuliPtn_P;
        private int ModuliPtnExt_P;
        [DebuggerNonUserCode()]
        public FRM__CHGP()
        {
            // The static __ENCList holds the form only through a WeakReference, so the list alone
            // does not keep a closed form alive.
            __ENCList.Add(new WeakReference(this));
            // Load leads to InitControls and ActivatedFirst leads to Apri, so editor setup and the
            // entity query each happen from their own event.
            this.Load += new EventHandler(this.FRM__CHGP_Load);
            this.ActivatedFirst += new EventHandler(this.FRM__CHGP_ActivatedFirst);

            // The two base values start equal and non-zero, while the Sup, SupExt, Ptn and PtnExt
            // values start at zero.
            this.Moduli_P = 1073741823;
            this.ModuliExt_P = 1073741823;
            this.ModuliSup_P = 0;
            this.ModuliSupExt_P = 0;
            this.ModuliPtn_P = 0;
            this.ModuliPtnExt_P = 0;
        }
        //Overrides dispose disposes the component list
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            // The component container is disposed only on an explicit dispose and only if it
            // exists; base.Dispose runs in every case.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        public int Moduli
        {
            get
            {
                return Moduli_P;
            }
        }
        public int ModuliExt
        {
            get
            {
                return ModuliExt_P;
            }
        }
        public int ModuliSup
        {
            get
            {
                return ModuliSup_P;
            }
        }
        public int ModuliSupExt
        {
            get
            {
                return ModuliSupExt_P;
            }
        }
        public int ModuliPtn
        {
            get
            {
                return ModuliPtn_P;
            }
        }
        public int ModuliPtnExt
        {
            get
            {
                return ModuliPtnExt_P;
            }
        }
        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// Assigned in Init from the dynamically created entity; Apri and FileCambia call through
        /// it, so Init must have succeeded before the form is shown.
        /// </summary>
        public CLE__CHGP oCleChgp;
        /// <summary>
        /// Caller parameters are stored exactly as passed to Init.
        /// </summary>
        public CLE__CLDP oCallParams;

        public virtual void InitControls()
        {
            string StrErrore;
            // The begin call (false) is paired with the end call (true) after the try/catch, so
            // the end call still runs if setup throws.
            InitControlsBeginEndInit(this, false);
            try
            {
                object _oSender = this;
                try
                {
                    // Icon paths are built from the application's child image folder; a failure
                    // here is swallowed, so the editor setup below still runs.
                    tlbSalva.GlyphPath = oApp.ChildImageDir + "\\" + "save.gif";
                    tlbRipristina.GlyphPath = oApp.ChildImageDir + "\\" + "restore.gif";
                    tlbGuida.GlyphPath = oApp.ChildImageDir + "\\" + "help.gif";
                    tlbEsci.GlyphPath = oApp.ChildImageDir + "\\" + "exit.gif";
                }
                catch (Exception einner)
                {
                    ProjectData.SetProjectError(einner);
                    ProjectData.ClearProjectError();
                }
                tlbMain.NTSSetToolTip();

                // Each editor gets a caption translated by oApp.Tr from a numeric key with an
                // Italian default. _oSender is reset before each call because Tr takes it by ref
                // and could replace it.
                edConfermaPwd.NTSSetParam(oMenu, oApp.Tr(ref _oSender,
                128305405600342621, "Ripeti nuova Password"), 14, true);
                _oSender = this;
                edNuovaPwd.NTSSetParam(oMenu, oApp.Tr(ref _oSender,
                128305405600521625, "Nuova Password"), 14, true);
                _oSender = this;
                edOpPasswd.NTSSetParam(oMenu, oApp.Tr(ref _oSender,
                128305405600700629, "Password esistente"), 14, true);
                ((RepositoryItemTextEdit)edConfermaPwd.Properties).PasswordChar = '*';
                ((RepositoryItemTextEdit)edNuovaPwd.Properties).PasswordChar = '*';
                ((RepositoryItemTextEdit)edOpPasswd.Properties).PasswordChar = '*';
                // The form script runs after all defaults are set, including the '*' password
                // masking, so the script can override them.
                NTSScriptExec("InitControls", this, null);
            }
            catch (Exception eouter)
            {
                ProjectData.SetProjectError(eouter);
                object oThis = this;
                // Errors are logged and shown through GestError and then cleared; they are not
                // rethrown, and the end call below still runs.
                StrErrore = CLN__STD.GestError(eouter, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
            InitControlsBeginEndInit(this, true);
        }

        /// <summary>
        /// Returns false if the entity cannot be created or its own Init fails; otherwise true. An
        /// empty Ditta means the application's current company, so Init(..., "") uses oApp.Ditta,
        /// while Init(..., "X") uses "X".
        /// </summary>
        public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
        {
            oMenu = Menu;
            oApp = oMenu.App;
            oCallParams = Param;
            // The comparison is ordinal and case-sensitive against "". A null Ditta also compares
            // unequal and is assigned as is.
            if (string.Compare(Ditta, "", false) != 0)
            {
                DittaCorrente = Ditta;
            }
            else
            {
                DittaCorrente = oApp.Ditta;
            }
            GctlTipoDoc = "";
            // The designer controls, and the event wiring done in their property setters, exist
            // only from here on, not from the constructor.
            InitializeComponent();

            // The designed size becomes the minimum, so the form cannot be shrunk below its
            // layout.
            MinimumSize = Size;
            object oEntity = null;
            string sErrore = "";
            // The entity is created by name from the server and network folders. On failure the
            // error text is shown between pipes and Init returns false, leaving oCleChgp
            // unassigned.
            if (!CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BN__CHGP", "BE__CHGP", ref oEntity, ref sErrore, false, "", ""))
            {
                object argoSender = this;
                oApp.MsgBoxErr(oApp.Tr(ref argoSender, 128304534306564055, "ERRORE in fase di creazione Entity:\r\n|" + sErrore + "|"));
                return false;
            }
            oCleChgp = (CLE__CHGP)oEntity;

            // Remoting fills the server and port by ref; they are passed on to the entity's Init.
            bRemoting = Menu.Remoting("BN__CHGP", ref strRemoteServer, ref strRemotePort);
            // Subscribing before the entity's Init means events raised during that call already
            // reach GestisciEventiEntity.
            oCleChgp.RemoteEvent += GestisciEventiEntity;
            // NTSScript goes through a local because a property cannot be passed by ref; the
            // possibly replaced value is written back after the call.
            INT__SCRIPT argoScript = NTSScript;
            bool bInit = oCleChgp.Init(ref oApp, ref argoScript, ref oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort);
            NTSScript = argoScript;
            if (!bInit)
            {
                return false;
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Any exception from InitControls is logged, so the form still opens.
        /// </summary>
        public virtual void FRM__CHGP_Load(object sender, EventArgs e)
        {
            try
            {
                InitControls();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }
        /// <summary>
        /// Apri itself catches its own errors, so this catch only sees failures outside Apri's try
        /// block.
        /// </summary>
        public virtual void FRM__CHGP_ActivatedFirst(object sender, EventArgs e)
        {
            try
            {
                Apri();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Bound to F9 in the designer, this is the same path as the Cambia button.
        /// </summary>
        public virtual void tlbSalva_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                FileCambia();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Ripristina, Esci and Annulla all just close the form; nothing is sent to the entity.
        /// </summary>
        public virtual void tlbRipristina_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void tlbGuida_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Help is requested by simulating an F1 key press, so it goes through the normal F1
            // handling. This handler has no try/catch, so any error here propagates.
            System.Windows.Forms.SendKeys.SendWait("{F1}");
        }

        public virtual void tlbEsci_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Returns true only when the entity accepts the operator and the labels are set. An
        /// exception is logged and returns false without closing the form.
        /// </summary>
        public virtual bool Apri()
        {
            bool functionReturnValue = false;
            bool bTentativi = false;
            string strDescOpe = "";
            bTentativi = false;
            try
            {
                if (!oCleChgp.Apri(DittaCorrente, ref strDescOpe, ref bTentativi))
                {
                    // When the entity refuses, for example for an unknown operator, the dialog
                    // closes at once and the caller gets false.
                    Close();
                    return false;
                }
                // When the entity reports this flag as set, the existing-password label and field
                // are disabled.
                if (bTentativi)
                {
                    lbOpPasswd.Enabled = false;
                    edOpPasswd.Enabled = false;
                }
                lbOpNome.Text = strDescOpe;
                // Saving stays off until the text handlers see both new-password fields filled.
                cmdCambia.Enabled = false;
                tlbSalva.Enabled = false;

                functionReturnValue = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// The entity checks all three texts and reports which field failed through iCtrl.
        /// </summary>
        public virtual void FileCambia()
        {
            int iCtrl = 0;
            try
            {
                // On success the dialog closes. On failure, iCtrl 1, 2 or 3 focuses the existing,
                // new or confirmation field; for example iCtrl 3 after a mismatch focuses the
                // confirmation field. Any other value, including the starting 0, leaves focus
                // unchanged.
                if (oCleChgp.FileCambia(edOpPasswd.Text, edNuovaPwd.Text, edConfermaPwd.Text, ref iCtrl))
                {
                    Close();
                }
                else
                {
                    switch (iCtrl)
                    {
                        case 1:
                            edOpPasswd.Focus();
                            break;
                        case 2:
                            edNuovaPwd.Focus();
                            break;
                        case 3:
                            edConfermaPwd.Focus();
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void cmdCambia_Click(object sender, EventArgs e)
        {
            try
            {
                FileCambia();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void cmdAnnulla_Click(object sender, EventArgs e)
        {
            try
            {
                Close();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void edConfermaPwd_TextChanged(object sender, EventArgs e)
        {
            try
            {
                // The non-short-circuit & evaluates both tests. Saving is enabled only when
                // neither new-password field is empty: "abc" and "" disables it, "abc" and "x"
                // enables it. Whether the two match, and the old password, are left to the entity.
                if (!(string.Compare(edNuovaPwd.Text, "", false) == 0) & !(string.Compare(edConfermaPwd.Text, "", false) == 0))
                {
                    cmdCambia.Enabled = true;
                    tlbSalva.Enabled = true;
                }
                else
                {
                    cmdCambia.Enabled = false;
                    tlbSalva.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void edNuovaPwd_TextChanged(object sender, EventArgs e)
        {
            try
            {
                // This is the same rule as the confirmation handler, repeated so that editing
                // either field updates the buttons. Change both together.
                if (!(string.Compare(edNuovaPwd.Text, "", false) == 0) & !(string.Compare(edConfermaPwd.Text, "", false) == 0))
                {
                    cmdCambia.Enabled = true;
                    tlbSalva.Enabled = true;
                }
                else
                {
                    cmdCambia.Enabled = false;
                    tlbSalva.Enabled = false;
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                string StrErrore = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Backing fields for the toolbar dock controls and the bar manager, reached through the
        /// properties in the designer part of the class.
        /// </summary>
        [AccessedThroughProperty("barDockControlTop")]
        private DevExpress.XtraBars.BarDockControl _barDockControlTop;

        [AccessedThroughProperty("barDockControlBottom")]
        private DevExpress.XtraBars.BarDockControl _barDockControlBottom;

        [AccessedThroughProperty("barDockControlLeft")]
        private DevExpress.XtraBars.BarDockControl _barDockControlLeft;

        [AccessedThroughProperty("barDockControlRight")]
        private DevExpress.XtraBars.BarDockControl _barDockControlRight;

        [AccessedThroughProperty("NtsBarManager1")]
        private NTSBarManager _NtsBarManager1;
    }
}
