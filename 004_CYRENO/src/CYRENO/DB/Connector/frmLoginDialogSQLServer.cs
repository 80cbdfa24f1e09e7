using System.Windows.Forms;

namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Logindialog für SQL Server: Server, Datenbank und Anmeldung
	//  ---------------------------------------------------------------------------
	public partial class frmLoginDialogSQLServer : Form
	{
		public frmLoginDialogSQLServer()
		{
			InitializeComponent();
		}

		public string Servername
		{
			get
			{
				return txtServername.Text;
			}
		}

		public string Databasename
		{
			get
			{
				return txtDatabasename.Text;
			}
		}

		public AuthenticationEnum Authentication
		{
			get
			{
				if (rbNTAccount.Checked)
					return AuthenticationEnum.NTAccount;
				else
					return AuthenticationEnum.UserAccount;
			}
		}

		public string UserName
		{
			get
			{
				return txtUserName.Text;
			}
		}

		public string Password
		{
			get
			{
				return txtPassword.Text;
			}
		}
	}
}
