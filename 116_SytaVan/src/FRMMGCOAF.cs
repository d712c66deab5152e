/*
 * Runs a fixed-size modal dialog that asks for an article code and a phase, checks both through
 * the CLEMGGSAL entity, and tells the caller through bAnnullato whether the user confirmed. The
 * caller calls Init, which builds the controls, then InitEntity, then shows the form. On load the
 * phase is set to 0 and focus goes to the article field. Validating a field fetches its
 * description from the entity. F5 opens a lookup, which for the phase is limited to the chosen
 * article. Confirm checks that the phase agrees with whether the article is managed by phases.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	public class FRMMGCOAF : FRM__CHIL
	{
		/// <summary>
		/// Set only by InitEntity; the validation handlers, the code button and Confirm all call
		/// into it, so it must be set before the user edits or confirms.
		/// </summary>
		public CLEMGGSAL oCleGsal;
		public CLE__CLDP oCallParams;

		/// <summary>
		/// Starts true in the constructor and only cmdOK_Click clears it, after every check passes;
		/// closing through Annulla or the window frame leaves it true for the caller to read.
		/// </summary>
		public bool bAnnullato;

		private System.ComponentModel.IContainer components;

		[DebuggerNonUserCode()]
		public FRMMGCOAF() : base()
		{
			Load += FRMMGCOAF_Load;
			KeyDown += FRMMGCOAF_KeyDown;

			bAnnullato = true;
		}
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private NTSButton _cmdCodarfo;

		public virtual NTSButton cmdCodarfo
		{
			[DebuggerNonUserCode()]
			get
			{
				return _cmdCodarfo;
			}
			[DebuggerNonUserCode()]
			set
			{
				// Each control setter detaches the handlers from the old control before attaching
				// them to the new one, so reassigning a control never leaves two subscriptions
				// firing.
				if (_cmdCodarfo != null)
				{
					_cmdCodarfo.Click -= cmdCodarfo_Click;
				}
				_cmdCodarfo = value;
				if (_cmdCodarfo != null)
				{
					_cmdCodarfo.Click += cmdCodarfo_Click;
				}
			}
		}
		private NTSButton _cmdAnnulla;

		public virtual NTSButton cmdAnnulla
		{
			[DebuggerNonUserCode()]
			get
			{
				return _cmdAnnulla;
			}
			[DebuggerNonUserCode()]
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
		private NTSButton _cmdOK;

		public virtual NTSButton cmdOK
		{
			[DebuggerNonUserCode()]
			get
			{
				return _cmdOK;
			}
			[DebuggerNonUserCode()]
			set
			{
				if (_cmdOK != null)
				{
					_cmdOK.Click -= cmdOK_Click;
				}
				_cmdOK = value;
				if (_cmdOK != null)
				{
					_cmdOK.Click += cmdOK_Click;
				}
			}
		}
		private NTSPanel _pbCoaf;

		public virtual NTSPanel pbCoaf
		{
			[DebuggerNonUserCode()]
			get
			{
				return _pbCoaf;
			}
			[DebuggerNonUserCode()]
			set
			{
				_pbCoaf = value;
			}
		}
		private NTSLabel _lbXx_fase;

		public virtual NTSLabel lbXx_fase
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbXx_fase;
			}
			[DebuggerNonUserCode()]
			set
			{
				_lbXx_fase = value;
			}
		}
		private NTSTextBoxNum _edAl_fase;

		public virtual NTSTextBoxNum edAl_fase
		{
			[DebuggerNonUserCode()]
			get
			{
				return _edAl_fase;
			}
			[DebuggerNonUserCode()]
			set
			{
				if (_edAl_fase != null)
				{
					_edAl_fase.Validated -= edAl_fase_Validated;
					_edAl_fase.NTSZoomGest -= edAl_fase_NTSZoomGest;
				}
				_edAl_fase = value;
				if (_edAl_fase != null)
				{
					_edAl_fase.Validated += edAl_fase_Validated;
					_edAl_fase.NTSZoomGest += edAl_fase_NTSZoomGest;
				}
			}
		}
		private NTSLabel _lbXx_codart;

		public virtual NTSLabel lbXx_codart
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbXx_codart;
			}
			[DebuggerNonUserCode()]
			set
			{
				_lbXx_codart = value;
			}
		}
		private NTSTextBoxStr _edAl_codart;

		public virtual NTSTextBoxStr edAl_codart
		{
			[DebuggerNonUserCode()]
			get
			{
				return _edAl_codart;
			}
			[DebuggerNonUserCode()]
			set
			{
				if (_edAl_codart != null)
				{
					_edAl_codart.Validated -= edAl_codart_Validated;
				}
				_edAl_codart = value;
				if (_edAl_codart != null)
				{
					_edAl_codart.Validated += edAl_codart_Validated;
				}
			}
		}
		private NTSLabel _lbAl_fase;

		public virtual NTSLabel lbAl_fase
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAl_fase;
			}
			[DebuggerNonUserCode()]
			set
			{
				_lbAl_fase = value;
			}
		}
		private NTSLabel _lbAl_codart;

		public virtual NTSLabel lbAl_codart
		{
			[DebuggerNonUserCode()]
			get
			{
				return _lbAl_codart;
			}
			[DebuggerNonUserCode()]
			set
			{
				_lbAl_codart = value;
			}
		}

		/// <summary>
		/// Controls are created here rather than in the constructor, so no control exists until
		/// Init has run. An empty Ditta falls back to the application's current company, e.g.
		/// Init(..., "") uses oApp.Ditta.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;
			if (Operators.CompareString(Ditta, "", false) != 0)
			{
				DittaCorrente = Ditta;
			}
			else
			{
				DittaCorrente = oApp.Ditta;
			}
			GctlTipoDoc = "";

			InitializeComponent();
			// Placed after InitializeComponent so the minimum size captures the designed size
			// instead of the default one.
			MinimumSize = Size;
			return true;
		}

		public virtual void InitEntity(ref CLEMGGSAL cleGsal)
		{
			oCleGsal = cleGsal;

			// Every call adds another handler to RemoteEvent, so calling InitEntity twice makes
			// GestisciEventiEntity run twice per event.
			oCleGsal.RemoteEvent += GestisciEventiEntity;
		}
		public virtual void InitializeComponent()
		{
			this.cmdCodarfo = new NTSButton();
			this.cmdAnnulla = new NTSButton();
			this.cmdOK = new NTSButton();
			this.pbCoaf = new NTSPanel();
			this.lbXx_fase = new NTSLabel();
			this.edAl_fase = new NTSTextBoxNum();
			this.lbXx_codart = new NTSLabel();
			this.edAl_codart = new NTSTextBoxStr();
			this.lbAl_fase = new NTSLabel();
			this.lbAl_codart = new NTSLabel();
			((System.ComponentModel.ISupportInitialize)(this.pbCoaf)).BeginInit();
			this.pbCoaf.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.edAl_fase.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.edAl_codart.Properties)).BeginInit();
			this.SuspendLayout();
			// frmPopup
			this.frmPopup.Appearance.BackColor = System.Drawing.SystemColors.Info;
			this.frmPopup.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmPopup.Appearance.Options.UseBackColor = true;
			this.frmPopup.Appearance.Options.UseImage = true;
			// frmAuto
			this.frmAuto.Appearance.BackColor = System.Drawing.Color.Black;
			this.frmAuto.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			this.frmAuto.Appearance.Options.UseBackColor = true;
			this.frmAuto.Appearance.Options.UseImage = true;
			// cmdCodarfo
			this.cmdCodarfo.ImageText = "";
			this.cmdCodarfo.Location = new System.Drawing.Point(529, 75);
			this.cmdCodarfo.Name = "cmdCodarfo";
			this.cmdCodarfo.Size = new System.Drawing.Size(129, 26);
			this.cmdCodarfo.TabIndex = 35;
			this.cmdCodarfo.Text = "Cod. Art./Cli.-For.";
			// cmdAnnulla
			this.cmdAnnulla.ImageText = "";
			this.cmdAnnulla.Location = new System.Drawing.Point(529, 43);
			this.cmdAnnulla.Name = "cmdAnnulla";
			this.cmdAnnulla.Size = new System.Drawing.Size(129, 26);
			this.cmdAnnulla.TabIndex = 34;
			this.cmdAnnulla.Text = "Annulla";
			// cmdOK
			this.cmdOK.ImageText = "";
			this.cmdOK.Location = new System.Drawing.Point(529, 12);
			this.cmdOK.Name = "cmdOK";
			this.cmdOK.Size = new System.Drawing.Size(129, 26);
			this.cmdOK.TabIndex = 33;
			this.cmdOK.Text = "Conferma";
			// pbCoaf
			this.pbCoaf.AllowDrop = true;
			this.pbCoaf.Appearance.BackColor = System.Drawing.Color.Transparent;
			this.pbCoaf.Appearance.Options.UseBackColor = true;
			this.pbCoaf.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder;
			this.pbCoaf.Controls.Add(this.lbXx_fase);
			this.pbCoaf.Controls.Add(this.edAl_fase);
			this.pbCoaf.Controls.Add(this.lbXx_codart);
			this.pbCoaf.Controls.Add(this.edAl_codart);
			this.pbCoaf.Controls.Add(this.lbAl_fase);
			this.pbCoaf.Controls.Add(this.lbAl_codart);
			this.pbCoaf.Cursor = System.Windows.Forms.Cursors.Default;
			this.pbCoaf.Location = new System.Drawing.Point(3, 11);
			this.pbCoaf.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat;
			this.pbCoaf.LookAndFeel.UseDefaultLookAndFeel = false;
			this.pbCoaf.Name = "pbCoaf";
			this.pbCoaf.NTSActiveTrasparency = true;
			this.pbCoaf.Size = new System.Drawing.Size(520, 73);
			this.pbCoaf.TabIndex = 42;
			this.pbCoaf.Text = "NtsPanel1";
			// lbXx_fase
			this.lbXx_fase.BackColor = System.Drawing.Color.Transparent;
			this.lbXx_fase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbXx_fase.Location = new System.Drawing.Point(124, 38);
			this.lbXx_fase.Name = "lbXx_fase";
			this.lbXx_fase.NTSDbField = "";
			this.lbXx_fase.Size = new System.Drawing.Size(387, 20);
			this.lbXx_fase.TabIndex = 47;
			this.lbXx_fase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.lbXx_fase.Tooltip = "";
			this.lbXx_fase.UseMnemonic = false;
			// edAl_fase
			this.edAl_fase.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAl_fase.Location = new System.Drawing.Point(56, 38);
			this.edAl_fase.Name = "edAl_fase";
			this.edAl_fase.NTSDbField = "";
			this.edAl_fase.NTSFormat = "0";
			this.edAl_fase.NTSForzaVisZoom = true;
			this.edAl_fase.NTSOldValue = "";
			this.edAl_fase.Properties.Appearance.Options.UseTextOptions = true;
			this.edAl_fase.Properties.Appearance.TextOptions.HAlignment = HorzAlignment.Far;
			this.edAl_fase.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAl_fase.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAl_fase.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAl_fase.Properties.MaxLength = 65536;
			this.edAl_fase.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAl_fase.Size = new System.Drawing.Size(62, 20);
			this.edAl_fase.TabIndex = 44;
			// lbXx_codart
			this.lbXx_codart.BackColor = System.Drawing.Color.Transparent;
			this.lbXx_codart.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbXx_codart.Location = new System.Drawing.Point(238, 13);
			this.lbXx_codart.Name = "lbXx_codart";
			this.lbXx_codart.NTSDbField = "";
			this.lbXx_codart.Size = new System.Drawing.Size(273, 20);
			this.lbXx_codart.TabIndex = 46;
			this.lbXx_codart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.lbXx_codart.Tooltip = "";
			this.lbXx_codart.UseMnemonic = false;
			// edAl_codart
			this.edAl_codart.Cursor = System.Windows.Forms.Cursors.Default;
			this.edAl_codart.Location = new System.Drawing.Point(56, 13);
			this.edAl_codart.Name = "edAl_codart";
			this.edAl_codart.NTSDbField = "";
			this.edAl_codart.NTSForzaVisZoom = true;
			this.edAl_codart.NTSOldValue = "";
			this.edAl_codart.Properties.AppearanceDisabled.ForeColor = System.Drawing.Color.Black;
			this.edAl_codart.Properties.AppearanceDisabled.Options.UseForeColor = true;
			this.edAl_codart.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] { new DevExpress.XtraEditors.Controls.EditorButton() });
			this.edAl_codart.Properties.MaxLength = 65536;
			this.edAl_codart.RightToLeft = System.Windows.Forms.RightToLeft.No;
			this.edAl_codart.Size = new System.Drawing.Size(176, 20);
			this.edAl_codart.TabIndex = 42;
			// lbAl_fase
			this.lbAl_fase.AutoSize = true;
			this.lbAl_fase.BackColor = System.Drawing.Color.Transparent;
			this.lbAl_fase.Location = new System.Drawing.Point(7, 42);
			this.lbAl_fase.Name = "lbAl_fase";
			this.lbAl_fase.NTSDbField = "";
			this.lbAl_fase.Size = new System.Drawing.Size(30, 13);
			this.lbAl_fase.TabIndex = 45;
			this.lbAl_fase.Text = "Fase";
			this.lbAl_fase.Tooltip = "";
			this.lbAl_fase.UseMnemonic = false;
			// lbAl_codart
			this.lbAl_codart.AutoSize = true;
			this.lbAl_codart.BackColor = System.Drawing.Color.Transparent;
			this.lbAl_codart.Location = new System.Drawing.Point(7, 17);
			this.lbAl_codart.Name = "lbAl_codart";
			this.lbAl_codart.NTSDbField = "";
			this.lbAl_codart.Size = new System.Drawing.Size(43, 13);
			this.lbAl_codart.TabIndex = 43;
			this.lbAl_codart.Text = "Articolo";
			this.lbAl_codart.Tooltip = "";
			this.lbAl_codart.UseMnemonic = false;
			// FRMMGCOAF
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.ClientSize = new System.Drawing.Size(670, 123);
			this.Controls.Add(this.pbCoaf);
			this.Controls.Add(this.cmdCodarfo);
			this.Controls.Add(this.cmdAnnulla);
			this.Controls.Add(this.cmdOK);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "FRMMGCOAF";
			this.Text = "";
			((System.ComponentModel.ISupportInitialize)(this.pbCoaf)).EndInit();
			this.pbCoaf.ResumeLayout(false);
			this.pbCoaf.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.edAl_fase.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.edAl_codart.Properties)).EndInit();
			this.ResumeLayout(false);

		}
		public void InitControls()
		{
			string sTmp;
			object oThis = this;

			// The false/true calls bracket the setup; because the catch swallows exceptions, the
			// closing call with true runs even when setup fails.
			InitControlsBeginEndInit(this, false);

			try
			{
				edAl_codart.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128559406511664568L, "Articolo"), 1, true);
				edAl_fase.NTSSetParamTabe(oMenu, oApp.Tr(ref oThis, 128559406652900460L, "Fase"), 2);
				edAl_fase.ArtiPerFase = edAl_codart;

				//HOOK - INIZIO - NON MODIFICARE RIGHE SEGUENTI
				NTSScriptExec("InitControls", oThis, null);
				//HOOK - FINE
			}
			catch (Exception ex)
			{
				// Same pattern in every handler: the error is passed to GestError for reporting
				// and logging, then cleared, so the method returns normally to the event source.
				ProjectData.SetProjectError(ex);

				sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}

			InitControlsBeginEndInit(this, true);
		}

		public virtual void FRMMGCOAF_Load(System.Object sender, System.EventArgs e)
		{
			object oThis = this;

			try
			{
				InitControls();
				// Starting at "0" matches what Confirm accepts for an article without phases.
				edAl_fase.Text = "0";
				GctlSetRoules();
				edAl_codart.Focus();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);

				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void FRMMGCOAF_KeyDown(System.Object sender, System.Windows.Forms.KeyEventArgs e)
		{
			object oThis = this;

			try
			{
				//TASTI FUNZIONE
				if (e.KeyCode == Keys.F5 && e.Control == false && e.Alt == false && e.Shift == false)
				{
					Zoom();

					e.Handled = true;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}
		public virtual void edAl_fase_NTSZoomGest(object sender, ref NTSEventArgs e)
		{
			object oThis = this;

			try
			{
				// Marks the editor's own zoom request as handled without opening anything; the
				// phase lookup this form offers is the one in Zoom, reached by F5.
				e.ZoomHandled = true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);

				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edAl_codart_Validated(object sender, System.EventArgs e)
		{
			bool bEsiste = false;
			object oThis = this;

			try
			{
				// Upper-cased before the lookup; blank or "." counts as no article and only clears
				// the description.
				edAl_codart.Text = edAl_codart.Text.ToUpper();

				if (edAl_codart.Text.Trim() == "" | edAl_codart.Text.Trim() == ".")
				{
					lbXx_codart.Text = "";
					return;
				}

				// The current label text is passed by ref as a seed; DesCodart overwrites it and
				// sets bEsiste. On a missing article the code is cleared, but the label keeps what
				// DesCodart returned.
				string sDescr = lbXx_codart.Text;
				oCleGsal.DesCodart(DittaCorrente, edAl_codart.Text, ref sDescr, ref bEsiste);
				lbXx_codart.Text = sDescr;

				if (bEsiste == false)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128560210589377855L, "Codice articolo inesistente."));
					edAl_codart.Text = "";
					return;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);

				// Restores the default cursor in case an exception interrupted an operation that
				// changed it.
				Cursor = Cursors.Default;
				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void edAl_fase_Validated(object sender, System.EventArgs e)
		{
			bool bEsiste = false;
			object oThis = this;

			try
			{
				// A non-zero phase needs an article first. For example, article "" with phase "3"
				// shows the error, while article "" with phase "0" falls through to DesFase with
				// an empty article.
				if ((edAl_codart.Text.Trim() == "" | edAl_codart.Text.Trim() == ".") & CLN__STD.NTSCInt(edAl_fase.Text) != 0)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128560075653768760L, "Indicare un codice articolo valido prima di passare alla selezione della fase"));
					return;
				}

				string sDescr = lbXx_fase.Text;
				oCleGsal.DesFase(DittaCorrente, edAl_codart.Text, CLN__STD.NTSCInt(edAl_fase.Text), ref sDescr, ref bEsiste);
				lbXx_fase.Text = sDescr;
				if (bEsiste == false)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128560251879071440L, "Codice fase inesistente per l'articolo indicato."));
					// An unknown phase resets the field to "0" rather than leaving the bad number.
					edAl_fase.Text = "0";
					return;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);

				Cursor = Cursors.Default;
				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

		public virtual void cmdAnnulla_Click(System.Object sender, System.EventArgs e)
		{
			// Leaves bAnnullato true, so the caller sees a cancellation.
			Close();
		}

		public virtual void cmdCodarfo_Click(System.Object sender, System.EventArgs e)
		{
			FRMMGSEC1 frmSec = null;
			object oThis = this;

			string sCodice = "";

			try
			{
				// The secondary form gets null call parameters and shared controls, but the same
				// menu and company. If it was cancelled nothing changes here; otherwise its code
				// is turned into an article code by DecodificaCodarfo, seeded with the current
				// article text.
				frmSec = (FRMMGSEC1)NTSNewFormModal("FRMMGSEC1");

				CLE__CLDP oParam = null;
				CLE__EVNT oShared = null;
				frmSec.Init(ref oMenu, ref oParam, DittaCorrente, ref oShared);
				frmSec.ShowDialog(this);

				if (frmSec.bAnnullato == true) return;

				sCodice = CLN__STD.NTSCStr(frmSec.edCodarfo.Text);

				string sCodart = edAl_codart.Text;
				oCleGsal.DecodificaCodarfo(DittaCorrente, sCodice, ref sCodart);
				edAl_codart.Text = sCodart;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);

				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
			finally
			{

				// Runs on the cancelled return, on success and after a caught exception, so the
				// secondary form is disposed on every path.
				if (!(frmSec == null))
					frmSec.Dispose();

				frmSec = null;
			}

		}

		public virtual void cmdOK_Click(System.Object sender, System.EventArgs e)
		{
			// ua is never changed, so the else-if branch below runs exactly when bArtConFasi is
			// true.
			bool ua = true;
			bool bArtConFasi = false;
			object oThis = this;

			if (edAl_codart.Text.Trim() == "" | edAl_codart.Text.Trim() == ".")
			{
				oApp.MsgBoxErr(oApp.Tr(ref oThis, 128560007619319760L, "Indicare un codice articolo valido."));
				return;
			}
			// Rule enforced here: an article managed by phases needs a non-zero phase, any other
			// article needs phase 0. For example, a phase-managed article with phase "0" shows the
			// error and keeps the form open with bAnnullato still true.
			oCleGsal.ArticoloAFasi(DittaCorrente, edAl_codart.Text.Trim(), ref bArtConFasi);
			if (!bArtConFasi)
			{
				if (CLN__STD.NTSCInt(edAl_fase.Text) != 0)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128980854191650540L, "Codice articolo NON gestito a fasi.\r\nIndicare la fase a zero."));
					return;
				}
			}
			else if (bArtConFasi == ua)
			{
				if (CLN__STD.NTSCInt(edAl_fase.Text) == 0)
				{
					oApp.MsgBoxErr(oApp.Tr(ref oThis, 128980854169150540L, "Codice articolo gestito a fasi.\r\nIndicare una fase valida."));
					return;
				}
			}
			bAnnullato = false;

			Close();
		}

		public virtual void Zoom()
		{
			Control oCtl = null;
			object oThis = this;

			CLE__PATB oPathB = new CLE__PATB();

			try
			{
				// With no focused control, F5 does nothing.
				oCtl = NTSFindControlFocused(this);

				if (oCtl == null)
				{
					return;
				}

				// Only the phase editor gets the custom lookup; every other control uses the
				// standard zoom.
				if (edAl_fase.Focused)
				{
					if (edAl_codart.Text.Trim() == "" | edAl_codart.Text.Trim() == ".")
					{
						oApp.MsgBoxErr(oApp.Tr(ref oThis, 128559992562719656L, "Indicare un codice articolo valido prima di passare alla selezione delle fasi"));
						return;
					}

					// Lo zoom mostra solo le fasi dell'articolo indicato
					string sFase = edAl_fase.Text;
					object oPatb = oPathB; // the zoom takes its parameters As Object
					// The phase text goes through SetFastZoom along with the boxed path object,
					// and the result is written back before being read as the starting value of
					// the lookup.
					SetFastZoom(sFase, ref oPatb);
					edAl_fase.Text = sFase;

					NTSZOOM.strIn = CLN__STD.NTSCStr(edAl_fase.Text);//Codice fase in entrata allo zoom

					oPathB.strTipo = edAl_codart.Text; //Codice articolo inerente la fase/i

					// Zoom
					NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, ref oPatb);

					// The field is updated only when the lookup returned a different code, and it
					// is written through NTSTextDB rather than Text.
					if (NTSZOOM.strIn != edAl_fase.Text)
						edAl_fase.NTSTextDB = NTSZOOM.strIn;
				}
				else
				{
					NTSCallStandardZoom();
				}

				//Rimetto il fuoco sul controllo di partenza
				oCtl.Focus();
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				string sTmp = CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				ProjectData.ClearProjectError();
			}
		}

	}
}
