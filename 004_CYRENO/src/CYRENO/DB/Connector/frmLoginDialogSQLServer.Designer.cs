namespace CYRENO.DB.Connector
{
	partial class frmLoginDialogSQLServer
	{
		private System.ComponentModel.IContainer components = null;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		private void InitializeComponent()
		{
			this.lblServername = new System.Windows.Forms.Label();
			this.txtServername = new System.Windows.Forms.TextBox();
			this.lblDatabasename = new System.Windows.Forms.Label();
			this.txtDatabasename = new System.Windows.Forms.TextBox();
			this.rbNTAccount = new System.Windows.Forms.RadioButton();
			this.rbUserAccount = new System.Windows.Forms.RadioButton();
			this.lblUserName = new System.Windows.Forms.Label();
			this.txtUserName = new System.Windows.Forms.TextBox();
			this.lblPassword = new System.Windows.Forms.Label();
			this.txtPassword = new System.Windows.Forms.TextBox();
			this.btnOK = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			this.SuspendLayout();
			//
			// lblServername
			//
			this.lblServername.AutoSize = true;
			this.lblServername.Location = new System.Drawing.Point(12, 15);
			this.lblServername.Name = "lblServername";
			this.lblServername.Text = "Server:";
			//
			// txtServername
			//
			this.txtServername.Location = new System.Drawing.Point(110, 12);
			this.txtServername.Name = "txtServername";
			this.txtServername.Size = new System.Drawing.Size(260, 20);
			this.txtServername.TabIndex = 0;
			//
			// lblDatabasename
			//
			this.lblDatabasename.AutoSize = true;
			this.lblDatabasename.Location = new System.Drawing.Point(12, 41);
			this.lblDatabasename.Name = "lblDatabasename";
			this.lblDatabasename.Text = "Datenbank:";
			//
			// txtDatabasename
			//
			this.txtDatabasename.Location = new System.Drawing.Point(110, 38);
			this.txtDatabasename.Name = "txtDatabasename";
			this.txtDatabasename.Size = new System.Drawing.Size(260, 20);
			this.txtDatabasename.TabIndex = 1;
			//
			// rbNTAccount
			//
			this.rbNTAccount.AutoSize = true;
			this.rbNTAccount.Location = new System.Drawing.Point(12, 68);
			this.rbNTAccount.Name = "rbNTAccount";
			this.rbNTAccount.TabIndex = 2;
			this.rbNTAccount.Text = "Windows-Authentifizierung";
			//
			// rbUserAccount
			//
			this.rbUserAccount.AutoSize = true;
			this.rbUserAccount.Checked = true;
			this.rbUserAccount.Location = new System.Drawing.Point(12, 91);
			this.rbUserAccount.Name = "rbUserAccount";
			this.rbUserAccount.TabIndex = 3;
			this.rbUserAccount.TabStop = true;
			this.rbUserAccount.Text = "Benutzername und Passwort";
			//
			// lblUserName
			//
			this.lblUserName.AutoSize = true;
			this.lblUserName.Location = new System.Drawing.Point(12, 121);
			this.lblUserName.Name = "lblUserName";
			this.lblUserName.Text = "Benutzername:";
			//
			// txtUserName
			//
			this.txtUserName.Location = new System.Drawing.Point(110, 118);
			this.txtUserName.Name = "txtUserName";
			this.txtUserName.Size = new System.Drawing.Size(260, 20);
			this.txtUserName.TabIndex = 4;
			//
			// lblPassword
			//
			this.lblPassword.AutoSize = true;
			this.lblPassword.Location = new System.Drawing.Point(12, 147);
			this.lblPassword.Name = "lblPassword";
			this.lblPassword.Text = "Passwort:";
			//
			// txtPassword
			//
			this.txtPassword.Location = new System.Drawing.Point(110, 144);
			this.txtPassword.Name = "txtPassword";
			this.txtPassword.Size = new System.Drawing.Size(260, 20);
			this.txtPassword.TabIndex = 5;
			this.txtPassword.UseSystemPasswordChar = true;
			//
			// btnOK
			//
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOK.Location = new System.Drawing.Point(214, 178);
			this.btnOK.Name = "btnOK";
			this.btnOK.Size = new System.Drawing.Size(75, 23);
			this.btnOK.TabIndex = 6;
			this.btnOK.Text = "OK";
			//
			// btnCancel
			//
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(295, 178);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(75, 23);
			this.btnCancel.TabIndex = 7;
			this.btnCancel.Text = "Abbrechen";
			//
			// frmLoginDialogSQLServer
			//
			this.AcceptButton = this.btnOK;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(384, 213);
			this.Controls.Add(this.lblServername);
			this.Controls.Add(this.txtServername);
			this.Controls.Add(this.lblDatabasename);
			this.Controls.Add(this.txtDatabasename);
			this.Controls.Add(this.rbNTAccount);
			this.Controls.Add(this.rbUserAccount);
			this.Controls.Add(this.lblUserName);
			this.Controls.Add(this.txtUserName);
			this.Controls.Add(this.lblPassword);
			this.Controls.Add(this.txtPassword);
			this.Controls.Add(this.btnOK);
			this.Controls.Add(this.btnCancel);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmLoginDialogSQLServer";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private System.Windows.Forms.Label lblServername;
		private System.Windows.Forms.TextBox txtServername;
		private System.Windows.Forms.Label lblDatabasename;
		private System.Windows.Forms.TextBox txtDatabasename;
		private System.Windows.Forms.RadioButton rbNTAccount;
		private System.Windows.Forms.RadioButton rbUserAccount;
		private System.Windows.Forms.Label lblUserName;
		private System.Windows.Forms.TextBox txtUserName;
		private System.Windows.Forms.Label lblPassword;
		private System.Windows.Forms.TextBox txtPassword;
		private System.Windows.Forms.Button btnOK;
		private System.Windows.Forms.Button btnCancel;
	}
}
