using System.Windows.Forms;

namespace CommonAuth.ZENVAVIK
{
    partial class LoginForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label MessageLabel;
        private Microsoft.Web.WebView2.WinForms.WebView2 webView2;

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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            MessageLabel = new System.Windows.Forms.Label();
            webView2 = new Microsoft.Web.WebView2.WinForms.WebView2();
            ((System.ComponentModel.ISupportInitialize)webView2).BeginInit();
            SuspendLayout();
            // 
            // MessageLabel
            // 
            MessageLabel.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.142858F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            MessageLabel.ForeColor = System.Drawing.Color.Red;
            MessageLabel.Location = new System.Drawing.Point(140, 115);
            MessageLabel.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            MessageLabel.Name = "MessageLabel";
            MessageLabel.Size = new System.Drawing.Size(386, 57);
            MessageLabel.TabIndex = 12;
            MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // webView2
            // 
            webView2.AllowExternalDrop = true;
            webView2.CreationProperties = null;
            webView2.DefaultBackgroundColor = System.Drawing.Color.White;
            webView2.Dock = System.Windows.Forms.DockStyle.Fill;
            webView2.Location = new System.Drawing.Point(0, 0);
            webView2.Margin = new System.Windows.Forms.Padding(2);
            webView2.Name = "webView2";
            webView2.Size = new System.Drawing.Size(896, 708);
            webView2.TabIndex = 15;
            webView2.ZoomFactor = 1D;
            // 
            // LoginForm
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            BackColor = System.Drawing.SystemColors.Window;
            ClientSize = new System.Drawing.Size(896, 708);
            Controls.Add(webView2);
            Controls.Add(MessageLabel);
            Margin = new System.Windows.Forms.Padding(2);
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "LoginForm";
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "Authenticating";
            FormClosing += LoginForm_FormClosing;
            Load += LoginForm_Load;
            ((System.ComponentModel.ISupportInitialize)webView2).EndInit();
            ResumeLayout(false);
        }

        #endregion
    }
}
