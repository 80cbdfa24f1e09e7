using System.Windows.Forms;

namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Logindialog für ODBC-Datenquelle (der Connector übernimmt daraus keine Werte)
	//  ---------------------------------------------------------------------------
	public partial class frmLoginDialogODBC : Form
	{
		public frmLoginDialogODBC()
		{
			InitializeComponent();
		}
	}
}
