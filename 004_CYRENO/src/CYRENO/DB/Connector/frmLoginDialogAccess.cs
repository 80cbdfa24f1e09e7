using System.Windows.Forms;

namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Logindialog für MS-Access: Dateiname und Datenbank-Passwort
	//  ---------------------------------------------------------------------------
	public partial class frmLoginDialogAccess : Form
	{
		public frmLoginDialogAccess()
		{
			InitializeComponent();
		}

		public string Filename
		{
			get
			{
				return txtFilename.Text;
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
