/*
 * A modal dialog where the user enters an Abi code, a Cab code and a Comune, in one of two modes
 * chosen by flags on the CLE__ABIC entity: bAbicApri (select existing data) or bAbicNuovo (enter a
 * new pair). Init must run first because it builds the controls, then InitEntity supplies the
 * entity that Load, OK and Abi validation all read. Load resets the result fields and the editors.
 * OK runs the mode's checks through the entity, copies the values into the public result fields
 * and closes. Cancel only marks the dialog as cancelled. F5 or the Zoom button opens a lookup for
 * the focused field.
 */
using System;
using System.Data;
using System.Windows.Forms;

namespace SytaVan
{

	public class FRM__SABI : FRM__CHIL
	{

		[System.Diagnostics.DebuggerNonUserCode()]
		public FRM__SABI() : base()
		{
			// The controls are not built here; Init calls InitializeComponent, so the form must
			// not be shown before Init has run.
			Load += FRM__SABI_Load;
			KeyDown += FRM__SABI_KeyDown;
			// The list holds weak references, so registering here does not keep a closed form
			// alive.
			__ENCList.Add(new System.WeakReference(this));
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			// Only the designer container is disposed here, and only on an explicit Dispose; the
			// base class handles the rest.
			if (disposing && components is object)
			{
				components.Dispose();
			}

			base.Dispose(disposing);
		}

		// NOTA: La procedura che segue è richiesta da Progettazione Windows Form
		// Può essere modificata in Progettazione Windows Form.  
		// Non modificarla nell'editor del codice.
		private System.ComponentModel.IContainer components;
	    /// <summary>
	    /// Read by the caller after the dialog closes: Load sets it to true and only a fully
	    /// validated OK sets it to false, so every other way of closing reports a cancellation.
	    /// </summary>
	    public bool bSabiAnnullato;
		/// <summary>
		/// Together with lAbicCab and strAbicComune this is written only on a successful OK;
		/// otherwise it keeps the 0 (or "") that Load wrote.
		/// </summary>
		public int lAbicAbi;
		public int lAbicCab;
		public string strAbicComune;
	    private NTSButton _cmdOk;
	    private NTSButton _cmdZoom;
	    private NTSButton _cmdAnnulla;
	    private NTSPanel _pnSabi;
	    private NTSTextBoxNum _edAbcCab;
	    private NTSTextBoxNum _edAbcabi;
	    private NTSLabel _lbXx_Abcabi;
	    private NTSLabel _lbAbcCab;
	    private NTSLabel _lbAbcComune;
	    private NTSTextBoxStr _edAbcComune;
	    private NTSLabel _lbAbcabi;
	    public virtual NTSButton cmdOk
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _cmdOk;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    // Unhook the old button before storing the new one, so swapping the control leaves
			    // exactly one Click subscription and none on a discarded button.
			    if (_cmdOk != null)
			    {
				    _cmdOk.Click -= cmdOk_Click;
			    }

			    _cmdOk = value;
			    if (_cmdOk != null)
			    {
				    _cmdOk.Click += cmdOk_Click;
			    }
		    }
	    }

	    public virtual NTSButton cmdZoom
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _cmdZoom;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    if (_cmdZoom != null)
			    {
				    _cmdZoom.Click -= cmdZoom_Click;
			    }

			    _cmdZoom = value;
			    if (_cmdZoom != null)
			    {
				    _cmdZoom.Click += cmdZoom_Click;
			    }
		    }
	    }

	    public virtual NTSButton cmdAnnulla
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _cmdAnnulla;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    if (_cmdAnnulla != null)
			    {
				    _cmdAnnulla.Click -= cmdAnnulla_Click;
			    }

			    _cmdAnnulla = value;
			    if (_cmdAnnulla != null)
			    {
				    _cmdAnnulla.Click += cmdAnnulla_Click;
			    }
		    }
	    }

	    public virtual NTSPanel pnSabi
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _pnSabi;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _pnSabi = value;
		    }
	    }

	    public virtual NTSTextBoxNum edAbcCab
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _edAbcCab;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _edAbcCab = value;
		    }
	    }

	    public virtual NTSTextBoxNum edAbcabi
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _edAbcabi;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    // Same rewiring pattern as the buttons, but for Validated, which refreshes the Abi
			    // description label.
			    if (_edAbcabi != null)
			    {
				    _edAbcabi.Validated -= edAbcabi_Validated;
			    }

			    _edAbcabi = value;
			    if (_edAbcabi != null)
			    {
				    _edAbcabi.Validated += edAbcabi_Validated;
			    }
		    }
	    }

	    public virtual NTSLabel lbXx_Abcabi
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _lbXx_Abcabi;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _lbXx_Abcabi = value;
		    }
	    }

	    public virtual NTSLabel lbAbcCab
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _lbAbcCab;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _lbAbcCab = value;
		    }
	    }

	    public virtual NTSLabel lbAbcComune
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _lbAbcComune;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _lbAbcComune = value;
		    }
	    }

	    public virtual NTSTextBoxStr edAbcComune
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _edAbcComune;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _edAbcComune = value;
		    }
	    }

	    public virtual NTSLabel lbAbcabi
	    {
		    [System.Diagnostics.DebuggerNonUserCode()]
		    get
		    {
			    return _lbAbcabi;
		    }

		    [System.Diagnostics.DebuggerNonUserCode()]
		    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
		    set
		    {
			    _lbAbcabi = value;
		    }
	    }

		private void InitializeComponent()
		{
			cmdOk = new NTSButton();
			cmdZoom = new NTSButton();
			cmdAnnulla = new NTSButton();
			pnSabi = new NTSPanel();
			lbAbcComune = new NTSLabel();
			edAbcComune = new NTSTextBoxStr();
			edAbcCab = new NTSTextBoxNum();
			edAbcabi = new NTSTextBoxNum();
			lbXx_Abcabi = new NTSLabel();
			lbAbcCab = new NTSLabel();
			lbAbcabi = new NTSLabel();
			((System.ComponentModel.ISupportInitialize)pnSabi).BeginInit();
			pnSabi.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)edAbcComune.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)edAbcCab.Properties).BeginInit();
			((System.ComponentModel.ISupportInitialize)edAbcabi.Properties).BeginInit();
			SuspendLayout();
			// 
			// frmPopup
			// 
			this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			// 
			// frmAuto
			// 
			this.frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
			this.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmAuto.Appearance.Options.UseBackColor = true;
			this.frmAuto.Appearance.Options.UseImage = true;
			// 
			// cmdOk
			// 
			this.cmdOk.ImageText = "";
			this.cmdOk.Location = new System.Drawing.Point(420, 3);
			this.cmdOk.Name = "cmdOk";
			this.cmdOk.Size = new System.Drawing.Size(128, 24);
			this.cmdOk.TabIndex = 9;
			this.cmdOk.Text = "&Ok";
			// 
			// cmdZoom
			// 
			this.cmdZoom.ImageText = "";
			this.cmdZoom.Location = new System.Drawing.Point(420, 28);
			this.cmdZoom.Name = "cmdZoom";
			this.cmdZoom.Size = new System.Drawing.Size(128, 24);
			this.cmdZoom.TabIndex = 10;
			this.cmdZoom.Text = "&Zoom";
			// 
			// cmdAnnulla
			// 
			this.cmdAnnulla.ImageText = "";
			this.cmdAnnulla.Location = new System.Drawing.Point(420, 57);
			this.cmdAnnulla.Name = "cmdAnnulla";
			this.cmdAnnulla.Size = new System.Drawing.Size(128, 24);
			this.cmdAnnulla.TabIndex = 11;
			this.cmdAnnulla.Text = "&Annulla";
			// 
			// pnSabi
			// 
			this.pnSabi.AllowDrop = true;
			this.pnSabi.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pnSabi.Appearance.Options.UseBackColor = true;
			this.pnSabi.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pnSabi.Controls.Add(this.lbAbcComune);
			this.pnSabi.Controls.Add(this.edAbcComune);
			this.pnSabi.Controls.Add(this.edAbcCab);
			this.pnSabi.Controls.Add(this.edAbcabi);
			this.pnSabi.Controls.Add(this.lbXx_Abcabi);
			this.pnSabi.Controls.Add(this.lbAbcCab);
			this.pnSabi.Controls.Add(this.lbAbcabi);
			this.pnSabi.Cursor = System.Windows.Forms.Cursors.Default;
			this.pnSabi.Location = new System.Drawing.Point(12, 3);
			this.pnSabi.Name = "pnSabi";
			this.pnSabi.NTSActiveTrasparency = true;
			this.pnSabi.Size = new System.Drawing.Size(393, 76);
			this.pnSabi.TabIndex = 12;
			this.pnSabi.Text = "NtsPanel1";
			// 
			// lbAbcComune
			// 
			this.lbAbcComune.AutoSize = true;
			this.lbAbcComune.BackColor = System.Drawing.Color.Transparent;
			this.lbAbcComune.Location = new System.Drawing.Point(3, 54);
			this.lbAbcComune.Name = "lbAbcComune";
			this.lbAbcComune.NTSDbField = "";
			this.lbAbcComune.Size = new System.Drawing.Size(46, 13);
			this.lbAbcComune.TabIndex = 17;
			this.lbAbcComune.Text = "Comune";
			this.lbAbcComune.Tooltip = "";
			this.lbAbcComune.UseMnemonic = false;
			// 
			// edAbcComune
			// 
			this.edAbcComune.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAbcComune.Location = new System.Drawing.Point(73, 51);
			this.edAbcComune.Name = "edAbcComune";
			this.edAbcComune.NTSDbField = "";
			this.edAbcComune.NTSForzaVisZoom = false;
			this.edAbcComune.NTSOldValue = "";
			this.edAbcComune.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAbcComune.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAbcComune.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAbcComune.Properties.MaxLength = 65536;
			this.edAbcComune.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAbcComune.Size = new System.Drawing.Size(308, 20);
			this.edAbcComune.TabIndex = 16;
			// 
			// edAbcCab
			// 
			this.edAbcCab.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAbcCab.Location = new System.Drawing.Point(74, 25);
			this.edAbcCab.Name = "edAbcCab";
			this.edAbcCab.NTSDbField = "";
			this.edAbcCab.NTSFormat = "0";
			this.edAbcCab.NTSForzaVisZoom = false;
			this.edAbcCab.NTSOldValue = "";
			this.edAbcCab.Properties.Appearance.Options.UseTextOptions = true;
			this.edAbcCab.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edAbcCab.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAbcCab.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAbcCab.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAbcCab.Properties.MaxLength = 65536;
			this.edAbcCab.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAbcCab.Size = new System.Drawing.Size(83, 20);
			this.edAbcCab.TabIndex = 15;
			// 
			// edAbcabi
			// 
			this.edAbcabi.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAbcabi.Location = new System.Drawing.Point(74, 0);
			this.edAbcabi.Name = "edAbcabi";
			this.edAbcabi.NTSDbField = "";
			this.edAbcabi.NTSFormat = "0";
			this.edAbcabi.NTSForzaVisZoom = false;
			this.edAbcabi.NTSOldValue = "";
			this.edAbcabi.Properties.Appearance.Options.UseTextOptions = true;
			this.edAbcabi.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far;
			this.edAbcabi.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAbcabi.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAbcabi.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAbcabi.Properties.MaxLength = 65536;
			this.edAbcabi.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAbcabi.Size = new System.Drawing.Size(83, 20);
			this.edAbcabi.TabIndex = 14;
			// 
			// lbXx_Abcabi
			// 
			this.lbXx_Abcabi.BackColor = System.Drawing.Color.Transparent;
			this.lbXx_Abcabi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbXx_Abcabi.Location = new System.Drawing.Point(163, 0);
			this.lbXx_Abcabi.Name = "lbXx_Abcabi";
			this.lbXx_Abcabi.NTSDbField = "";
			this.lbXx_Abcabi.Size = new System.Drawing.Size(218, 20);
			this.lbXx_Abcabi.TabIndex = 13;
			this.lbXx_Abcabi.Tooltip = "";
			this.lbXx_Abcabi.UseMnemonic = false;
			// 
			// lbAbcCab
			// 
			this.lbAbcCab.AutoSize = true;
			this.lbAbcCab.BackColor = System.Drawing.Color.Transparent;
			this.lbAbcCab.Location = new System.Drawing.Point(2, 28);
			this.lbAbcCab.Name = "lbAbcCab";
			this.lbAbcCab.NTSDbField = "";
			this.lbAbcCab.Size = new System.Drawing.Size(61, 13);
			this.lbAbcCab.TabIndex = 10;
			this.lbAbcCab.Text = "Codice Cab";
			this.lbAbcCab.Tooltip = "";
			this.lbAbcCab.UseMnemonic = false;
			// 
			// lbAbcabi
			// 
			this.lbAbcabi.AutoSize = true;
			this.lbAbcabi.BackColor = System.Drawing.Color.Transparent;
			this.lbAbcabi.Location = new System.Drawing.Point(2, 3);
			this.lbAbcabi.Name = "lbAbcabi";
			this.lbAbcabi.NTSDbField = "";
			this.lbAbcabi.Size = new System.Drawing.Size(57, 13);
			this.lbAbcabi.TabIndex = 9;
			this.lbAbcabi.Text = "Codice Abi";
			this.lbAbcabi.Tooltip = "";
			this.lbAbcabi.UseMnemonic = false;
			// 
			// FRM__SABI
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
			this.ClientSize = new System.Drawing.Size(559, 84);
			this.Controls.Add(this.pnSabi);
			this.Controls.Add(this.cmdAnnulla);
			this.Controls.Add(this.cmdZoom);
			this.Controls.Add(this.cmdOk);
			this.Name = "FRM__SABI";
			this.Text = "";
			((System.ComponentModel.ISupportInitialize)pnSabi).EndInit();
			this.pnSabi.ResumeLayout(false);
			this.pnSabi.PerformLayout();
			((System.ComponentModel.ISupportInitialize)edAbcComune.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)edAbcCab.Properties).EndInit();
			((System.ComponentModel.ISupportInitialize)edAbcabi.Properties).EndInit();
			ResumeLayout(false);

		}

        /// <summary>
        /// Set by InitEntity, and its bAbicApri and bAbicNuovo flags choose the mode. If it is
        /// still null, Load and OK fail inside their try blocks and the error is only logged.
        /// </summary>
        public CLE__ABIC oCleAbic;
        public CLE__CLDP oCallParams;
        /// <summary>
        /// Static, so one list is shared by every instance of this form.
        /// </summary>
        private static System.Collections.ArrayList __ENCList = new System.Collections.ArrayList();
        public virtual void InitControls()
        {
            object oThis = this;
            // Opens the init bracket that the call with true closes at the end; errors are caught
            // in between, so the closing call always runs.
            base.InitControlsBeginEndInit(this, false);
            try       // ERR
            {
                // INIZIALIZZO I CONTROLLI
                edAbcComune.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128867052101421401L, "Comune"), 50);
                // Cab and Abi use the table variant of the parameter setup, unlike Comune; the
                // trailing numbers are passed on as they stand.
                edAbcCab.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128867052125062466L, "Codice Cab"), 49);
                edAbcabi.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128867052142551581L, "Codice Abi"), 48);
                // Both code fields are flagged with NTSSetRichiesto; OK still checks their values
                // itself.
                edAbcCab.NTSSetRichiesto();
                edAbcabi.NTSSetRichiesto();
                // Runs the script hook only after every control has been configured.
                NTSScriptExec("InitControls", oThis, null);
            }
            catch (Exception ex)
            {
                // The error is logged and shown, but not rethrown, so the end of the init bracket
                // below still runs.
                string sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
            base.InitControlsBeginEndInit(this, true);
        }

        public virtual void InitEntity(ref CLE__ABIC cleAbic)
        {
            oCleAbic = cleAbic;
            // Each call adds another subscription, so calling InitEntity twice with the same
            // entity makes GestisciEventiEntity run twice per event.
            oCleAbic.RemoteEvent += this.GestisciEventiEntity;
        }

        public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
        {
            oMenu = Menu;
            oApp = oMenu.App;
            oCallParams = Param;
            // A null or empty Ditta falls back to the application's company, so Init(ref m, ref p)
            // and Init(ref m, ref p, "") both use oApp.Ditta.
            if ((Ditta ?? "") != (""))
                DittaCorrente = Ditta;
            else
            {
                DittaCorrente = oApp.Ditta;
            }

            // griglie vive
            GctlTipoDoc = "";

            // The controls are created here, so oMenu and oApp are already set when later code
            // uses them.
            InitializeComponent();
            // Locking the minimum to the designed size stops the user from shrinking the dialog
            // below its layout.
            MinimumSize = Size;

            // The result is always true; failures inside InitializeComponent propagate as
            // exceptions.
            return true;
        }

        public virtual void cmdOk_Click(object sender, EventArgs e)
        {
            DataSet dsABICAB = null;
            DataSet dsA = null;
            DataSet dsB = null;
            object oThis = this;

            try           // ERR
            {
                // controllo input
                if (oCleAbic.bAbicApri)
                {
                     
                    // In select mode the check fails only when both inputs are blank: Abi "0" with
                    // Comune "" is rejected, while Abi "0" with Comune "Roma" passes. Cab may stay
                    // 0.
                    if (CLN__STD.NTSCInt(edAbcabi.Text) == 0 & (edAbcComune.Text ?? "") == (""))
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052169805696L, "Digitare almeno il Codice abi o il Comune."));
                        return;
                    }

                    // The label goes through a local copy because DesAbi takes the description by
                    // ref.
                    string argX_Desc = lbXx_Abcabi.Text;
                    oCleAbic.DesAbi(edAbcabi.Text, ref argX_Desc);
                    lbXx_Abcabi.Text = argX_Desc;
                    // The lookup combines all three inputs; if the ABICAB table comes back empty,
                    // the dialog stays open with the inputs unchanged.
                    oCleAbic.CheckAbiCab(CLN__STD.NTSCInt(edAbcabi.Text), CLN__STD.NTSCInt(edAbcCab.Text), CLN__STD.NTSCStr(edAbcComune.Text), ref dsA);
                    if (dsA.Tables["ABICAB"].Rows.Count == 0)
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052195184931L, "Non esistono dati con queste caratteristiche."));
                        return;
                    }
                }

                // Tested separately from bAbicApri, so if both flags were set both groups of
                // checks would run.
                if (oCleAbic.bAbicNuovo)
                {
                     
                    // Unlike select mode, new mode needs both codes; non-numeric text ends up here
                    // too if NTSCInt turns it into 0.
                    if (CLN__STD.NTSCInt(edAbcabi.Text) == 0)
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052221794556L, "Il codice abi non può essere nullo."));
                        return;
                    }

                    if (CLN__STD.NTSCInt(edAbcCab.Text) == 0)
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052246910136L, "Il codice cab non può essere nullo."));
                        return;
                    }
                     
                    oCleAbic.CheckAbiCabNuovo(CLN__STD.NTSCInt(edAbcabi.Text), CLN__STD.NTSCInt(edAbcCab.Text), ref dsB);
                    // Any existing row for the Abi/Cab pair counts as a duplicate and blocks the
                    // entry.
                    if (dsB.Tables["ABICAB"].Rows.Count > 0)
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052271869476L, "Esistono già dati con queste caratterisctiche."));
                        return;
                    }
                     
                    oCleAbic.CheckAbi(CLN__STD.NTSCInt(edAbcabi.Text), ref dsABICAB);
                    // Even a unique pair is refused unless the Abi itself exists in TABABI.
                    if (dsABICAB.Tables["TABABI"].Rows.Count == 0)
                    {
                        oApp.MsgBoxErr(oApp.Tr(ref oThis, 128867052294612161L, "Codice Abi inesistente."));
                        return;
                    }
                }

                // Reached only when every check for the active mode has passed; each early return
                // above leaves the results as Load set them.
                bSabiAnnullato = false;
                lAbicAbi = CLN__STD.NTSCInt(edAbcabi.Text);
                lAbicCab = CLN__STD.NTSCInt(edAbcCab.Text);
                strAbicComune = CLN__STD.NTSCStr(edAbcComune.Text);
                Close();
            }
            catch (Exception ex)
            {
                // The error is logged and the dialog stays open, so the result fields keep their
                // previous values.
                Cursor = Cursors.Default;
                oThis = this;
                string sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        public virtual void cmdZoom_Click(object sender, EventArgs e)
        {
            Zoom();
        }

        public virtual void cmdAnnulla_Click(object sender, EventArgs e)
        {
            // Only the flag changes; the result fields keep their Load defaults.
            bSabiAnnullato = true;
            Close();
        }

        public virtual void FRM__SABI_Load(object sender, EventArgs e)
        {
            object oThis = this;
            try      // ERR
            {
                InitControls();
                // Defaulting to cancelled means closing with the window's own close button counts
                // as a cancellation.
                bSabiAnnullato = true;
                lAbicAbi = 0;
                lAbicCab = 0;
                strAbicComune = "";
                // The numeric editors start at "0" rather than empty, which matches the zero tests
                // in cmdOk_Click.
                edAbcabi.Text = "0";
                edAbcCab.Text = "0";
                edAbcComune.Text = "";
                // New mode hides Comune because its checks use only the two codes; strAbicComune
                // still gets whatever the hidden field holds, which is "" after this reset.
                if (oCleAbic.bAbicNuovo)
                {
                    lbAbcComune.Visible = false;
                    edAbcComune.Visible = false;
                    Text = oApp.Tr(ref oThis, 130420502568193148L, "Nuovo Abi/Cab");
                }

                // When both flags are set, this caption is applied last and wins.
                if (oCleAbic.bAbicApri)
                {
                    Text = oApp.Tr(ref oThis, 130420502648506162L, "Seleziona Abi/Cab");
                }

                GctlSetRoules();
                Cursor = Cursors.Default;
            }
            catch (Exception ex)
            {
                Cursor = Cursors.Default;
                oThis = this;
                string sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        public virtual void FRM__SABI_KeyDown(object sender, KeyEventArgs e)
        {
            try      // ERR
            {
                // su tasto funzione
                if (e.KeyCode == Keys.F5 & e.Control == false & e.Alt == false & e.Shift == false)
                {
                    Zoom();
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                object oThis = this;
                string sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        public virtual void Zoom()
        {
            Control ctlX;
            CLE__PATB oPatx;
            string sErr;
            // With no control eligible for zoom nothing happens, not even the lookup object is
            // created.
            ctlX = NTSFindControlForZoom();
            if (ctlX is null)
            {
                return;
            }

            oPatx = new CLE__PATB();
            // init parametri comuni
            try     // ERR
            {
                // The Cab field gets its own lookup if it has focus or was the last focused
                // control, since pressing the Zoom button moves focus away from it.
                if (edAbcCab == NTSLastControlFocussed | edAbcCab.Focused)
                {
                    {
                        string argstrIn = edAbcCab.Text;
                        object argoPatx = oPatx;
                        NTSZOOM.SetFastZoom(argstrIn, ref argoPatx);
                        edAbcCab.Text = argstrIn;
                        NTSZOOM.strIn = edAbcCab.Text;
                        // The current Abi text goes into strDescr, so the ZOOMABICAB lookup for
                        // the company in DittaCorrente receives it alongside the Cab text.
                        oPatx.strDescr = CLN__STD.NTSCStr(edAbcabi.Text);
                        NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, ref argoPatx);
                        // The field is written back only when the lookup returned a different
                        // value.
                        if (NTSZOOM.strIn != edAbcCab.Text)
                            edAbcCab.NTSTextDB = NTSZOOM.strIn;
                    }
                }
                else
                {
                    // Every other field uses the standard zoom for the control found above.
                    NTSCallStandardZoom();
                }
            }
            catch (Exception ex)
            {
                object oThis = this;
                sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }

        public virtual void edAbcabi_Validated(object sender, EventArgs e)
        {
            try    // ERR
            {
                string argX_Desc = lbXx_Abcabi.Text;
                // Refreshes the Abi description each time the field is validated, so it follows
                // the code the user just typed; failures are logged and the old label text stays.
                oCleAbic.DesAbi(edAbcabi.Text, ref argX_Desc);
                lbXx_Abcabi.Text = argX_Desc;
                return;
            }
            catch (Exception ex)
            {
                Cursor = Cursors.Default;
                object oThis = this;
                string sErr = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
            }
        }
    }
}
