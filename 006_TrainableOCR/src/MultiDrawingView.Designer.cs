namespace TrainableOCR
{
    partial class MultiDrawingView
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
            this.drawingsContainer = new DevExpress.XtraTab.XtraTabControl();
            ((System.ComponentModel.ISupportInitialize)(this.drawingsContainer)).BeginInit();
            this.SuspendLayout();
            // 
            // drawingsContainer
            // 
            this.drawingsContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.drawingsContainer.Location = new System.Drawing.Point(0, 0);
            this.drawingsContainer.Name = "drawingsContainer";
            this.drawingsContainer.Size = new System.Drawing.Size(440, 269);
            this.drawingsContainer.TabIndex = 0;
            this.drawingsContainer.SelectedPageChanged += new DevExpress.XtraTab.TabPageChangedEventHandler(this.drawingsContainer_SelectedPageChanged);
            // 
            // MultiDrawingView
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.drawingsContainer);
            this.Name = "MultiDrawingView";
            this.Size = new System.Drawing.Size(440, 269);
            ((System.ComponentModel.ISupportInitialize)(this.drawingsContainer)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private DevExpress.XtraTab.XtraTabControl drawingsContainer;
    }
}
