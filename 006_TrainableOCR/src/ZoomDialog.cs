/*
 * Modal zoom picker for the active drawing view, which reports its result through Zoom as a factor
 * where 1.0 means 100%. On load it preselects the option matching the view's current zoom. The
 * user can then pick a preset or type a percentage. Zoom values are taken relative to
 * ActualSizeMultiplier, so the custom-entry limits scale with it. OK and Cancel set
 * ResultOfInteraction.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors;

namespace TrainableOCR
{
	internal class ZoomDialog : Form
	{
		private MultiDrawingView mView;
		/// <summary>
		/// These limits are factors; Initialize rescales them by the active view's
		/// ActualSizeMultiplier.
		/// </summary>
		private double minVisualZoom = 0.01;
		private double maxVisualZoom = 500;
		/// <summary>
		/// Stays 1 until a preset is checked, a custom zoom is shown on load, or custom text passes validation.
		/// </summary>
		private double currZoom = 1;

		private System.ComponentModel.IContainer components = null;

		private GroupControl groupMagnification;
		private SimpleButton btnCancel;
		private SimpleButton btnOK;
		private CheckEdit zOptCustom;
		private CheckEdit zOpt25;
		private CheckEdit zOpt50;
		private CheckEdit zOpt75;
		private CheckEdit zOpt100;
		private CheckEdit zOpt200;
		private LabelControl lblPrct;
		private TextEdit txtCustZoom;

		public ZoomDialog(MultiDrawingView view)
		{
			// Required for Windows form
			InitializeComponent();

			mView = view;
		}

		/// <summary>
		/// Runs on Load and leaves the defaults when there is no active view. It divides the raw
		/// view zoom by ActualSizeMultiplier and matches the result against the presets within
		/// 0.01. A ratio of 0.753 selects 75% and fills the box with 75.0. A ratio of 1.3 selects
		/// Custom, fills 130.0 and sets currZoom to 1.3.
		/// </summary>
		private void Initialize()
		{
			DrawingView drawingView = (DrawingView)mView.ActiveDrawingView;
			if (drawingView != null)
			{
				// With a multiplier of 2, the limits become 0.005 and 250, which allows 0.5 to
				// 25000 in the percentage box.
				minVisualZoom = 0.01 / drawingView.ActualSizeMultiplier;
				maxVisualZoom = 500 / drawingView.ActualSizeMultiplier;

				double origDocZoom = drawingView.GetZoom() / drawingView.ActualSizeMultiplier;

				CheckEdit selOption;
				double activeZoomCoeff;

				if (Math.Abs(origDocZoom - 2.0) < 0.01)
				{
					selOption = this.zOpt200;
					activeZoomCoeff = 2.0;
				}
				else if (Math.Abs(origDocZoom - 1.0) < 0.01)
				{
					selOption = this.zOpt100;
					activeZoomCoeff = 1.0;
				}
				else if (Math.Abs(origDocZoom - 0.75) < 0.01)
				{
					selOption = this.zOpt75;
					activeZoomCoeff = 0.75;
				}
				else if (Math.Abs(origDocZoom - 0.5) < 0.01)
				{
					selOption = this.zOpt50;
					activeZoomCoeff = 0.50;
				}
				else if (Math.Abs(origDocZoom - 0.25) < 0.01)
				{
					selOption = this.zOpt25;
					activeZoomCoeff = 0.25;
				}
				else
				{
					selOption = this.zOptCustom;
					activeZoomCoeff = origDocZoom;
					currZoom = origDocZoom;
				}

				// Checking a preset raises its CheckedChanged handler, which sets currZoom from
				// that option's Tag.
				selOption.Checked = true;
				selOption.Select();
				txtCustZoom.Text = (activeZoomCoeff * 100).ToString("f1");
			}
			return;
		}

		private void ZoomDialog_Load(object sender, EventArgs e)
		{
			Initialize();
		}

		/// <summary>
		/// Shared by the five presets. Each Tag holds the percentage text, so Tag "75" sets the box
		/// to 75 and currZoom to 0.75.
		/// </summary>
		private void zOptPredefined_CheckedChanged(object sender, EventArgs e)
		{
			CheckEdit option = sender as CheckEdit;

			if (option.Checked)
			{
				string zoomText = (string)option.Tag;
				txtCustZoom.Text = zoomText;
				currZoom = double.Parse(zoomText) / 100.0;
			}
		}

		private void zOptCustom_CheckedChanged(object sender, EventArgs e)
		{
			if (zOptCustom.Checked)
			{
				txtCustZoom.Focus();
			}
		}

		/// <summary>
		/// Entering the text box switches the radio group to Custom.
		/// </summary>
		private void txtCustZoom_Enter(object sender, EventArgs e)
		{
			zOptCustom.Checked = true;
		}

		public double Zoom
		{
			get
			{
				return currZoom;
			}
		}

		/// <summary>
		/// Cancels for text that is not a number or lies outside the min and max limits as
		/// percentages. This keeps focus in the box and leaves currZoom unchanged.
		/// </summary>
		private void txtCustZoom_Validating(object sender, CancelEventArgs e)
		{
			double zoom;

			if (!double.TryParse(txtCustZoom.Text, out zoom) ||
				zoom < minVisualZoom * 100 || zoom > maxVisualZoom * 100)
			{
				e.Cancel = true;
			}
		}

		private void txtCustZoom_InvalidValue(object sender, InvalidValueExceptionEventArgs e)
		{
			e.ErrorText = "The value must be between " + minVisualZoom.ToString("p1") + " and " + maxVisualZoom.ToString("p1");
		}

		/// <summary>
		/// Reached only after Validating accepted the text, so the text parses here; 150 becomes
		/// 1.5.
		/// </summary>
		private void txtCustZoom_Validated(object sender, EventArgs e)
		{
			currZoom = double.Parse(txtCustZoom.Text) / 100;
		}

		/// <summary>
		/// Checks result of that dialog: if it was confirmed.
		/// </summary>
		public System.Windows.Forms.DialogResult ResultOfInteraction
		{
			get
			{
				return this.DialogResult;
			}
		}
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.groupMagnification = new DevExpress.XtraEditors.GroupControl();
			this.lblPrct = new DevExpress.XtraEditors.LabelControl();
			this.txtCustZoom = new DevExpress.XtraEditors.TextEdit();
			this.zOptCustom = new DevExpress.XtraEditors.CheckEdit();
			this.zOpt25 = new DevExpress.XtraEditors.CheckEdit();
			this.zOpt50 = new DevExpress.XtraEditors.CheckEdit();
			this.zOpt75 = new DevExpress.XtraEditors.CheckEdit();
			this.zOpt100 = new DevExpress.XtraEditors.CheckEdit();
			this.zOpt200 = new DevExpress.XtraEditors.CheckEdit();
			this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
			this.btnOK = new DevExpress.XtraEditors.SimpleButton();
			((System.ComponentModel.ISupportInitialize)(this.groupMagnification)).BeginInit();
			this.groupMagnification.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.txtCustZoom.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOptCustom.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt25.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt50.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt75.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt100.Properties)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt200.Properties)).BeginInit();
			this.SuspendLayout();
			// 
			// groupMagnification
			// 
			this.groupMagnification.Controls.Add(this.lblPrct);
			this.groupMagnification.Controls.Add(this.txtCustZoom);
			this.groupMagnification.Controls.Add(this.zOptCustom);
			this.groupMagnification.Controls.Add(this.zOpt25);
			this.groupMagnification.Controls.Add(this.zOpt50);
			this.groupMagnification.Controls.Add(this.zOpt75);
			this.groupMagnification.Controls.Add(this.zOpt100);
			this.groupMagnification.Controls.Add(this.zOpt200);
			this.groupMagnification.Location = new System.Drawing.Point(12, 12);
			this.groupMagnification.Name = "groupMagnification";
			this.groupMagnification.Size = new System.Drawing.Size(184, 184);
			this.groupMagnification.TabIndex = 0;
			this.groupMagnification.Text = "Magnification";
			// 
			// lblPrct
			// 
			this.lblPrct.Location = new System.Drawing.Point(154, 153);
			this.lblPrct.Name = "lblPrct";
			this.lblPrct.Size = new System.Drawing.Size(11, 13);
			this.lblPrct.TabIndex = 7;
			this.lblPrct.Text = "%";
			// 
			// txtCustZoom
			// 
			this.txtCustZoom.Location = new System.Drawing.Point(73, 149);
			this.txtCustZoom.Name = "txtCustZoom";
			this.txtCustZoom.Size = new System.Drawing.Size(75, 20);
			this.txtCustZoom.TabIndex = 6;
			this.txtCustZoom.InvalidValue += new DevExpress.XtraEditors.Controls.InvalidValueExceptionEventHandler(this.txtCustZoom_InvalidValue);
			this.txtCustZoom.Validating += new System.ComponentModel.CancelEventHandler(this.txtCustZoom_Validating);
			this.txtCustZoom.Enter += new System.EventHandler(this.txtCustZoom_Enter);
			this.txtCustZoom.Validated += new System.EventHandler(this.txtCustZoom_Validated);
			// 
			// zOptCustom
			// 
			this.zOptCustom.Location = new System.Drawing.Point(5, 150);
			this.zOptCustom.Name = "zOptCustom";
			this.zOptCustom.Properties.Caption = "Custom:";
			this.zOptCustom.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOptCustom.Properties.RadioGroupIndex = 0;
			this.zOptCustom.Size = new System.Drawing.Size(62, 19);
			this.zOptCustom.TabIndex = 5;
			this.zOptCustom.TabStop = false;
			this.zOptCustom.CheckedChanged += new System.EventHandler(this.zOptCustom_CheckedChanged);
			// 
			// zOpt25
			// 
			this.zOpt25.Location = new System.Drawing.Point(5, 125);
			this.zOpt25.Name = "zOpt25";
			this.zOpt25.Properties.Caption = "25%";
			this.zOpt25.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOpt25.Properties.RadioGroupIndex = 0;
			this.zOpt25.Size = new System.Drawing.Size(62, 19);
			this.zOpt25.TabIndex = 4;
			this.zOpt25.TabStop = false;
			this.zOpt25.Tag = "25";
			this.zOpt25.CheckedChanged += new System.EventHandler(this.zOptPredefined_CheckedChanged);
			// 
			// zOpt50
			// 
			this.zOpt50.Location = new System.Drawing.Point(5, 100);
			this.zOpt50.Name = "zOpt50";
			this.zOpt50.Properties.Caption = "50%";
			this.zOpt50.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOpt50.Properties.RadioGroupIndex = 0;
			this.zOpt50.Size = new System.Drawing.Size(62, 19);
			this.zOpt50.TabIndex = 3;
			this.zOpt50.TabStop = false;
			this.zOpt50.Tag = "50";
			this.zOpt50.CheckedChanged += new System.EventHandler(this.zOptPredefined_CheckedChanged);
			// 
			// zOpt75
			// 
			this.zOpt75.Location = new System.Drawing.Point(5, 75);
			this.zOpt75.Name = "zOpt75";
			this.zOpt75.Properties.Caption = "75%";
			this.zOpt75.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOpt75.Properties.RadioGroupIndex = 0;
			this.zOpt75.Size = new System.Drawing.Size(62, 19);
			this.zOpt75.TabIndex = 2;
			this.zOpt75.TabStop = false;
			this.zOpt75.Tag = "75";
			this.zOpt75.CheckedChanged += new System.EventHandler(this.zOptPredefined_CheckedChanged);
			// 
			// zOpt100
			// 
			this.zOpt100.Location = new System.Drawing.Point(5, 50);
			this.zOpt100.Name = "zOpt100";
			this.zOpt100.Properties.Caption = "100%";
			this.zOpt100.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOpt100.Properties.RadioGroupIndex = 0;
			this.zOpt100.Size = new System.Drawing.Size(62, 19);
			this.zOpt100.TabIndex = 1;
			this.zOpt100.TabStop = false;
			this.zOpt100.Tag = "100";
			this.zOpt100.CheckedChanged += new System.EventHandler(this.zOptPredefined_CheckedChanged);
			// 
			// zOpt200
			// 
			this.zOpt200.Location = new System.Drawing.Point(5, 25);
			this.zOpt200.Name = "zOpt200";
			this.zOpt200.Properties.Caption = "200%";
			this.zOpt200.Properties.CheckStyle = ((DevExpress.XtraEditors.Controls.CheckStyles)(-1));
			this.zOpt200.Properties.RadioGroupIndex = 0;
			this.zOpt200.Size = new System.Drawing.Size(62, 19);
			this.zOpt200.TabIndex = 0;
			this.zOpt200.TabStop = false;
			this.zOpt200.Tag = "200";
			this.zOpt200.CheckedChanged += new System.EventHandler(this.zOptPredefined_CheckedChanged);
			// 
			// btnCancel
			// 
			this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(121, 209);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(75, 23);
			this.btnCancel.TabIndex = 2;
			this.btnCancel.Text = "Cancel";
			// 
			// btnOK
			// 
			this.btnOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(40, 209);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(75, 23);
			this.btnOK.TabIndex = 1;
			this.btnOK.Text = "OK";
			// 
			// ZoomDialog
			// 
			this.AcceptButton = this.btnOK;
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(208, 244);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.btnCancel);
			this.Controls.Add(this.groupMagnification);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ZoomDialog";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.Text = "Zoom";
			this.Load += new System.EventHandler(this.ZoomDialog_Load);
			((System.ComponentModel.ISupportInitialize)(this.groupMagnification)).EndInit();
			this.groupMagnification.ResumeLayout(false);
			this.groupMagnification.PerformLayout();
			((System.ComponentModel.ISupportInitialize)(this.txtCustZoom.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOptCustom.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt25.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt50.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt75.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt100.Properties)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.zOpt200.Properties)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion
	}
}
