/*
 * Shows a small fixed-size dialog that asks for a customer/supplier item code and reports whether
 * the user confirmed it. The caller calls Init with the session menu and call parameters, which
 * stores the session, chooses the company and builds the controls. When the form loads, the code
 * box is set up and the form's rules are applied. Confirm with a blank code shows an error and
 * keeps the dialog open. Otherwise bAnnullato is cleared and the form closes, so the caller reads
 * bAnnullato and edCodarfo.Text afterwards.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SytaVan;

namespace SytaVan
{
    public class FRMMGSEC1 : SytaVan.FRM__CHIL
    {
        public SytaVan.CLE__CLDP oCallParams;
        /// <summary>
        /// Starts true in the constructor and is set false only by a successful Confirm, so closing
        /// the form any other way leaves it true.
        /// </summary>
        public bool bAnnullato;

        // ENCAPSULATED CONTROLS
        private SytaVan.NTSPanel _pbSecf;
        public virtual SytaVan.NTSPanel pbSecf
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _pbSecf; }
            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _pbSecf = value; }
        }

        private SytaVan.NTSButton _cmdAnnulla;
        public virtual SytaVan.NTSButton cmdAnnulla
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _cmdAnnulla; }
            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { if (_cmdAnnulla != null) _cmdAnnulla.Click -= cmdAnnulla_Click; _cmdAnnulla = value; if (_cmdAnnulla != null) _cmdAnnulla.Click += cmdAnnulla_Click; }
        }

        private SytaVan.NTSButton _cmdOK;
        public virtual SytaVan.NTSButton cmdOK
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _cmdOK; }
            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { if (_cmdOK != null) _cmdOK.Click -= cmdOK_Click; _cmdOK = value; if (_cmdOK != null) _cmdOK.Click += cmdOK_Click; }
        }

        private SytaVan.NTSTextBoxStr _edCodarfo;
        public virtual SytaVan.NTSTextBoxStr edCodarfo
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _edCodarfo; }
            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { if (_edCodarfo != null) _edCodarfo.Validated -= edCodarfo_Validated; _edCodarfo = value; if (_edCodarfo != null) _edCodarfo.Validated += edCodarfo_Validated; }
        }

        private SytaVan.NTSLabel _lbCodarfo;
        public virtual SytaVan.NTSLabel lbCodarfo
        {
            [System.Diagnostics.DebuggerNonUserCode()]
            get { return _lbCodarfo; }
            [System.Diagnostics.DebuggerNonUserCode()]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set { _lbCodarfo = value; }
        }

        /// <summary>
        /// Shared by all instances; it holds weak references, so the list does not keep closed
        /// forms from being collected.
        /// </summary>
        private static ArrayList __ENCList = new ArrayList();
        [System.Diagnostics.DebuggerNonUserCode()]
        public FRMMGSEC1()
            : base()
        {
            this.Load += new System.EventHandler(this.FRMMGSECF_Load);
            __ENCList.Add(new WeakReference(this));
            // oggetto annullato
            bAnnullato = true;
        }

        /// <summary>
        /// Liberare le risorse in uso.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        public virtual void InitializeComponent()
        {
            this.cmdAnnulla = new SytaVan.NTSButton();
            this.cmdOK = new SytaVan.NTSButton();
            this.edCodarfo = new SytaVan.NTSTextBoxStr();
            this.lbCodarfo = new SytaVan.NTSLabel();
            this.pbSecf = new SytaVan.NTSPanel();
            this.edCodarfo.Properties.BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.pbSecf).BeginInit();
            this.pbSecf.SuspendLayout();
            this.SuspendLayout();
            // 
            // frmPopup
            // 
            this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
            this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
            this.frmPopup.Appearance.Options.UseBackColor = true;
            this.frmPopup.Appearance.Options.UseImage = true;
            // 
            // cmdAnnulla
            // 
            this.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cmdAnnulla.Location = new System.Drawing.Point(439, 49);
            this.cmdAnnulla.Name = "cmdAnnulla";
            this.cmdAnnulla.Size = new System.Drawing.Size(129, 23);
            this.cmdAnnulla.TabIndex = 11;
            this.cmdAnnulla.Text = "Annulla";
            // 
            // cmdOK
            // 
            this.cmdOK.Location = new System.Drawing.Point(439, 20);
            this.cmdOK.Name = "cmdOK";
            this.cmdOK.Size = new System.Drawing.Size(129, 23);
            this.cmdOK.TabIndex = 10;
            this.cmdOK.Text = "Conferma";
            // 
            // edCodarfo
            // 
            this.edCodarfo.Cursor = System.Windows.Forms.Cursors.Default;
            this.edCodarfo.Location = new System.Drawing.Point(178, 28);
            this.edCodarfo.Name = "edCodarfo";
            this.edCodarfo.NTSDbField = "";
            this.edCodarfo.NTSForzaVisZoom = true;
            this.edCodarfo.NTSOldValue = "";
            this.edCodarfo.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
            this.edCodarfo.Properties.MaxLength = 65536;
            this.edCodarfo.RightToLeft = System.Windows.Forms.RightToLeft.No;
            this.edCodarfo.Size = new System.Drawing.Size(240, 20);
            this.edCodarfo.TabIndex = 24;
            // 
            // lbCodarfo
            // 
            this.lbCodarfo.AutoSize = true;
            this.lbCodarfo.BackColor = System.Drawing.Color.Transparent;
            this.lbCodarfo.Location = new System.Drawing.Point(10, 31);
            this.lbCodarfo.Name = "lbCodarfo";
            this.lbCodarfo.NTSDbField = "";
            this.lbCodarfo.Size = new System.Drawing.Size(162, 13);
            this.lbCodarfo.TabIndex = 25;
            this.lbCodarfo.Text = "Codice Articolo Cliente/Fornitore";
            // 
            // pbSecf
            // 
            this.pbSecf.AllowDrop = true;
            this.pbSecf.Appearance.BackColor = System.Drawing.Color.Transparent;
            this.pbSecf.Appearance.Options.UseBackColor = true;
            this.pbSecf.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
            this.pbSecf.Controls.Add(this.edCodarfo);
            this.pbSecf.Controls.Add(this.lbCodarfo);
            this.pbSecf.Cursor = System.Windows.Forms.Cursors.Default;
            this.pbSecf.Location = new System.Drawing.Point(12, 8);
            this.pbSecf.Name = "pbSecf";
            this.pbSecf.Size = new System.Drawing.Size(421, 64);
            this.pbSecf.TabIndex = 26;
            this.pbSecf.Text = "NtsPanel1";
            // 
            // FRMMGSEC1
            // 
            this.AcceptButton = this.cmdOK;
            this.CancelButton = this.cmdAnnulla;
            this.ClientSize = new System.Drawing.Size(590, 97);
            this.Controls.Add(this.pbSecf);
            this.Controls.Add(this.cmdAnnulla);
            this.Controls.Add(this.cmdOK);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FRMMGSEC1";
            this.Text = "Selezione Articolo Cliente/Fornitore";
            this.edCodarfo.Properties.EndInit();
            ((System.ComponentModel.ISupportInitialize)pbSecf).EndInit();
            pbSecf.ResumeLayout(false);
            pbSecf.PerformLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Menu must not be null, because its App is read right away; Ditta and SharedControls may
        /// be left out.
        /// </summary>
        public bool Init(ref SytaVan.CLE__MENU Menu, ref SytaVan.CLE__CLDP Param, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue("")] string Ditta, [System.Runtime.InteropServices.Optional, System.Runtime.InteropServices.DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
        {
            //    'Dati della sessione atttuale
            oMenu = Menu;
            oApp = oMenu.App;

            //    ' parametri di chiamata
            oCallParams = Param;

            // A null or empty Ditta falls back to the application's current company, e.g.
            // Init(..., "") takes oApp.Ditta.
            if ((Ditta ?? "") != (""))
                DittaCorrente = Ditta;
            else
            {
                DittaCorrente = oApp.Ditta;
            }

            GctlTipoDoc = "";

            //   ' Inizializalizzazioni Visuali
            InitializeComponent();

            // Taken after InitializeComponent has sized the form, so the minimum equals the
            // designed size.
            MinimumSize = base.Size;
            return true;
        }

        public void InitControls()
        {
            //==================================================
            //INIZIALIZZAZIONE CONTROLLI e imposta attributi
            //==================================================
            // The false/true pair wraps the control setup; the closing call runs even when the
            // setup throws, because the catch swallows the exception.
            InitControlsBeginEndInit(this, false);
            try
            {
                object oThis = this;
                // The caption goes through oApp.Tr with the Italian text as its default, and the
                // result is passed with the menu to configure the code box.
                edCodarfo.NTSSetParam(oMenu, oApp.Tr(ref oThis, 128559425120760252L, "Codice Articolo Cliente/Fornitore"), 18);
                NTSScriptExec("InitControls", this, null);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oForm = this;
                string szMsg = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
            InitControlsBeginEndInit(this, true);
        }

        public virtual void FRMMGSECF_Load(object sender, System.EventArgs e)
        {
            try
            {
                InitControls();

                // Runs only after InitControls returns; an exception from either call is reported
                // through GestError and the form still opens.
                GctlSetRoules();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oForm = this;
                string szMsg = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Runs when focus leaves the box, so typed "ab12" becomes "AB12" before Confirm reads it;
        /// ToUpper uses the current culture.
        /// </summary>
        public virtual void edCodarfo_Validated(object sender, System.EventArgs e)
        {
            try
            {
                edCodarfo.Text = edCodarfo.Text.ToUpper();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Cursor = Cursors.Default;
                object oForm = this;
                string szMsg = CLN__STD.GestError(ex, ref oForm, "", oApp.InfoError, oApp.ErrorLogFile, true);
                ProjectData.ClearProjectError();
            }
        }

        public virtual void cmdOK_Click(object sender, System.EventArgs e)
        {
            // Only blanks count as empty here, e.g. "   " trims to "", so the message is shown,
            // bAnnullato stays true and the dialog stays open.
            if ((edCodarfo.Text.Trim() ?? "") == "")
            {
                object oThis = this;
                oApp.MsgBoxErr(oApp.Tr(ref oThis, 128559989400949300L, "Indicare un codice articolo cliente/fornitore valido."));
            }
            else
            {
                // Cleared before Close so the caller already sees the confirmed state once the
                // form has closed.
                bAnnullato = false;
                Close();
            }
        }

        /// <summary>
        /// Also reached through Escape, since the button is the form's CancelButton; bAnnullato is
        /// left true.
        /// </summary>
        public virtual void cmdAnnulla_Click(object sender, System.EventArgs e)
        {
            Close();
        }
    }
}
