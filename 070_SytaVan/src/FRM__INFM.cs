/*
 * A small confirmation dialog shows an account code and its description and records whether the
 * user confirms, skips or cancels. The caller calls Init, which builds the controls, and sets
 * strInfmConto and strInfmDescr1 before showing the form. The Load handler then copies those
 * strings into the two bordered labels. Each button stores its choice in nInfmRichiesta and closes
 * the form, and the caller reads that field afterwards. The button property setters are what
 * connect each Click event to its handler.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using System.Drawing;
using Microsoft.VisualBasic;
using System.Collections;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace SytaVan
{
	public class FRM__INFM : FRM__CHIL
	{
		
		public CLE__VAAN oCleVaan;
		public CLE__CLDP oCallParams;
		
		
		#region  Codice generato dalla Procedura guidata per Windows Form 
		
		private IContainer components;
		/// <summary>
		/// Result read by the caller after closing: 2 means confirm, 1 skip, 0 cancel. It starts at
		/// 0, so a form closed before any button is pressed reads as cancel.
		/// </summary>
		public int nInfmRichiesta = 0;
		/// <summary>
		/// Shown in lbConto when the form loads, so it must be assigned before the form is shown; a
		/// later change does not update the label.
		/// </summary>
		public string strInfmConto;
		/// <summary>
		/// Shown in lbDesconto on load, under the same timing rule as strInfmConto.
		/// </summary>
		public string strInfmDescr1;
		private NTSButton _cmdAnnulla;
		
		public virtual NTSButton cmdAnnulla
		{
			get
			{
				return _cmdAnnulla;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// The handler is unhooked from the button being replaced so it cannot still fire
				// cmdAnnulla_Click. Assigning null leaves the button with no handler.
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
		
		
		private NTSButton _cmdSalta;
		
		public virtual NTSButton cmdSalta
		{
			get
			{
				return _cmdSalta;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Same swap as cmdAnnulla: only the current cmdSalta raises cmdSalta_Click.
				if (_cmdSalta != null)
				{
					_cmdSalta.Click -= cmdSalta_Click;
				}
				
				_cmdSalta = value;
				if (_cmdSalta != null)
				{
					_cmdSalta.Click += cmdSalta_Click;
				}
			}
		}
		
		
		private NTSButton _cmdOk;
		
		public virtual NTSButton cmdOk
		{
			get
			{
				return _cmdOk;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				// Same swap for cmdOk; the assignment in InitializeComponent is what wires the
				// Confirm button.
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
		
		
		/// <summary>
		/// Display labels have no events, so their setters only store the control.
		/// </summary>
		private NTSLabel _lbConto;
		
		public virtual NTSLabel lbConto
		{
			get
			{
				return _lbConto;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbConto = value;
			}
		}
		
		
		private NTSLabel _lbDescrizione;
		
		public virtual NTSLabel lbDescrizione
		{
			get
			{
				return _lbDescrizione;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbDescrizione = value;
			}
		}
		
		
		private NTSLabel _lbDesconto;
		
		public virtual NTSLabel lbDesconto
		{
			get
			{
				return _lbDesconto;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbDesconto = value;
			}
		}
		
		
		private NTSLabel _lbContoLabel;
		
		public virtual NTSLabel lbContoLabel
		{
			get
			{
				return _lbContoLabel;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			set
			{
				_lbContoLabel = value;
			}
		}
		
		
		//Nota: la procedura seguente è richiesta da Progettazione Windows Form
		//Può essere modificata in Progettazione Windows Form.  
		//Non modificarla nell'editor del codice.
		private void InitializeComponent()
		{
			this.cmdAnnulla = new NTSButton();
			this.cmdSalta = new NTSButton();
			this.cmdOk = new NTSButton();
			this.lbConto = new NTSLabel();
			this.lbContoLabel = new NTSLabel();
			this.lbDescrizione = new NTSLabel();
			this.lbDesconto = new NTSLabel();
			this.SuspendLayout();
			((DevExpress.XtraEditors.PanelControl) this.frmPopup).Appearance.BackColor = System.Drawing.SystemColors.Info;
			((DevExpress.XtraEditors.PanelControl) this.frmPopup).Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical;
			((DevExpress.XtraEditors.PanelControl) this.frmPopup).Appearance.Options.UseBackColor = true;
			((DevExpress.XtraEditors.PanelControl) this.frmPopup).Appearance.Options.UseImage = true;
			// 
			// cmdAnnulla
			// 
			this.cmdAnnulla.Location = new System.Drawing.Point(318, 95);
			this.cmdAnnulla.Name = "cmdAnnulla";
			this.cmdAnnulla.Size = new System.Drawing.Size(92, 20);
			this.cmdAnnulla.TabIndex = 14;
			this.cmdAnnulla.Text = "&Annulla";
			// 
			// cmdSalta
			// 
			this.cmdSalta.Location = new System.Drawing.Point(112, 95);
			this.cmdSalta.Name = "cmdSalta";
			this.cmdSalta.Size = new System.Drawing.Size(92, 20);
			this.cmdSalta.TabIndex = 13;
			this.cmdSalta.Text = "&Salta";
			// 
			// cmdOk
			// 
			this.cmdOk.Location = new System.Drawing.Point(14, 95);
			this.cmdOk.Name = "cmdOk";
			this.cmdOk.Size = new System.Drawing.Size(92, 20);
			this.cmdOk.TabIndex = 12;
			this.cmdOk.Text = "&Conferma";
			// 
			// lbConto
			// 
			this.lbConto.BackColor = System.Drawing.Color.Transparent;
			this.lbConto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbConto.Location = new System.Drawing.Point(81, 25);
			this.lbConto.Name = "lbConto";
			this.lbConto.NTSDbField = "";
			this.lbConto.Size = new System.Drawing.Size(268, 20);
			this.lbConto.TabIndex = 20;
			// 
			// lbContoLabel
			// 
			this.lbContoLabel.AutoSize = true;
			this.lbContoLabel.BackColor = System.Drawing.Color.Transparent;
			this.lbContoLabel.Location = new System.Drawing.Point(11, 26);
			this.lbContoLabel.Name = "lbContoLabel";
			this.lbContoLabel.NTSDbField = "";
			this.lbContoLabel.Size = new System.Drawing.Size(36, 13);
			this.lbContoLabel.TabIndex = 19;
			this.lbContoLabel.Text = "Conto";
			// 
			// lbDescrizione
			// 
			this.lbDescrizione.AutoSize = true;
			this.lbDescrizione.BackColor = System.Drawing.Color.Transparent;
			this.lbDescrizione.Location = new System.Drawing.Point(11, 55);
			this.lbDescrizione.Name = "lbDescrizione";
			this.lbDescrizione.NTSDbField = "";
			this.lbDescrizione.Size = new System.Drawing.Size(61, 13);
			this.lbDescrizione.TabIndex = 21;
			this.lbDescrizione.Text = "Descrizione";
			// 
			// lbDesconto
			// 
			this.lbDesconto.BackColor = System.Drawing.Color.Transparent;
			this.lbDesconto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.lbDesconto.Location = new System.Drawing.Point(81, 54);
			this.lbDesconto.Name = "lbDesconto";
			this.lbDesconto.NTSDbField = "";
			this.lbDesconto.Size = new System.Drawing.Size(329, 20);
			this.lbDesconto.TabIndex = 22;
			// 
			// FRM__INFM
			// 
			this.ClientSize = new System.Drawing.Size(423, 127);
			this.Controls.Add(this.lbDescrizione);
			this.Controls.Add(this.lbDesconto);
			this.Controls.Add(this.lbContoLabel);
			this.Controls.Add(this.lbConto);
			this.Controls.Add(this.cmdAnnulla);
			this.Controls.Add(this.cmdSalta);
			this.Controls.Add(this.cmdOk);
			this.Name = "FRM__INFM";
			this.Text = "Conferma modifica articolo";
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Each constructed instance adds a weak reference here under a lock on SyncRoot, so the
		/// list does not keep closed forms alive.
		/// </summary>
		private static ArrayList __ENCList = new ArrayList();
		[DebuggerNonUserCode]
		public FRM__INFM () : base()
		{
			// Load is hooked before Init creates the controls. Init must therefore run before the
			// form is shown, or the Load handler finds lbConto null.
			Load += FRM__INFM_Load;
		    lock(__ENCList.SyncRoot)
		        {
		            __ENCList.Add(new WeakReference(this));
		        }
		}
		
		//Form overrides
		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		public void  InitControls()
		{
			// The script call sits between the begin and end init calls. A script exception is
			// logged and swallowed, so the closing call at the end still runs.
			this.InitControlsBeginEndInit(this, false);
			try
			{
				this.NTSScriptExec("InitControls", this, null);
			}
			catch (System.Exception excep)
			{
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);
				object oThis = this;
				string eLog = CLN__STD.GestError(excep, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			this.InitControlsBeginEndInit(this, true);
		}
		
		public virtual void  InitEntity(ref CLE__VAAN cleVaan)
		{
			
			oCleVaan = cleVaan;
			// Each call adds another subscription to the given entity's RemoteEvent, routed to
			// GestisciEventiEntity.
			oCleVaan.RemoteEvent += new NTSEventHandler(this.GestisciEventiEntity);
		}
		
		/// <summary>
		/// A null or empty Ditta falls back to the application's company, for example "" gives
		/// oApp.Ditta.
		/// </summary>
		public bool Init(ref CLE__MENU Menu, ref CLE__CLDP Param, [Optional, DefaultParameterValue("")] string Ditta, [Optional, DefaultParameterValue(null)] ref CLE__EVNT SharedControls)
		{
			oMenu = Menu;
			oApp = oMenu.App;
			oCallParams = Param;
			if (!string.IsNullOrEmpty(Ditta))
				DittaCorrente = Ditta;
			else
				DittaCorrente = oApp.Ditta;
			GctlTipoDoc = "";
			
			InitializeComponent();
			// Set after InitializeComponent so the minimum equals the designed size, with a client
			// area of 423 by 127, and the dialog cannot shrink below its layout.
			this.MinimumSize = this.Size;
			return true;
		}

		#region <Gestori degli eventi di controllo>
		public virtual void  cmdOk_Click(Object eventSender, System.EventArgs eventArgs)
		{
			try
			{
				// The value is stored before Close, so it is already set when the caller resumes.
				nInfmRichiesta = 2;
				this.Close();
			}
			catch (System.Exception excep)
			{
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);
				object oThis = this;
				string eLog = CLN__STD.GestError(excep, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void  cmdSalta_Click(Object eventSender, System.EventArgs eventArgs)
		{
			try
			{
				// Skip is 1, between cancel and confirm.
				nInfmRichiesta = 1;
				this.Close();
			}
			catch (System.Exception excep)
			{
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);
				object oThis = this;
				string eLog = CLN__STD.GestError(excep, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
		
		public virtual void  cmdAnnulla_Click(Object eventSender, System.EventArgs eventArgs)
		{
			try
			{
				// Resets to 0 explicitly, in case the same instance was used with another choice
				// before.
				nInfmRichiesta = 0;
				this.Close();
			}
			catch (System.Exception excep)
			{
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);
				object oThis = this;
				string eLog = CLN__STD.GestError(excep, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}

		#endregion
		
		public virtual void  FRM__INFM_Load(Object eventSender, System.EventArgs eventArgs)
		{
			try
			{
				InitControls();
				// The labels are filled after InitControls, so script initialisation cannot
				// overwrite the passed values.
				lbConto.Text = strInfmConto;
				lbDesconto.Text = strInfmDescr1;
				GctlSetRoules();
				this.Cursor = System.Windows.Forms.Cursors.Default;
			}
			catch (System.Exception excep)
			{
				
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(excep);
				// The cursor is reset on both the success and error paths, so a failed load does
				// not leave a busy cursor.
				this.Cursor = System.Windows.Forms.Cursors.Default;
				object oThis = this;
				string eLog = CLN__STD.GestError(excep, ref oThis, "", oApp.InfoError, oApp.ErrorLogFile, true);
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
		}
	}
}
