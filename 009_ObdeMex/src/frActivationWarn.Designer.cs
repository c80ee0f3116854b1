namespace ObdeMex
{
	partial class frActivationWarn
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private global::System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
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
			this.label1 = new global::System.Windows.Forms.Label();
			this.textBox1 = new global::System.Windows.Forms.TextBox();
			this.btOK = new global::System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new global::System.Drawing.Point(12, 9);
			this.label1.Name = "label1";
			this.label1.Size = new global::System.Drawing.Size(360, 45);
			this.label1.Text = "The activation server could not be reached.\nTo activate by e-mail, send this machine code to sales@vendor.example:";
			// 
			// textBox1
			// 
			this.textBox1.Location = new global::System.Drawing.Point(12, 60);
			this.textBox1.Name = "textBox1";
			this.textBox1.ReadOnly = true;
			this.textBox1.Size = new global::System.Drawing.Size(360, 20);
			// 
			// btOK
			// 
			this.btOK.DialogResult = global::System.Windows.Forms.DialogResult.OK;
			this.btOK.Location = new global::System.Drawing.Point(297, 92);
			this.btOK.Name = "btOK";
			this.btOK.Size = new global::System.Drawing.Size(75, 23);
			this.btOK.Text = "OK";
			this.btOK.UseVisualStyleBackColor = true;
			// 
			// frActivationWarn
			// 
			this.AcceptButton = this.btOK;
			this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new global::System.Drawing.Size(384, 127);
			this.Controls.Add(this.btOK);
			this.Controls.Add(this.textBox1);
			this.Controls.Add(this.label1);
			this.FormBorderStyle = global::System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frActivationWarn";
			this.ShowInTaskbar = false;
			this.Text = "Activation";
			this.TopMost = true;
			this.Load += new global::System.EventHandler(this.frActivationWarn_Load);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private global::System.Windows.Forms.Label label1;
		private global::System.Windows.Forms.TextBox textBox1;
		private global::System.Windows.Forms.Button btOK;

		#endregion
	}
}
