using System.Data.OleDb;
using System.Windows.Forms;

namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Schnittstelle eines Datenbank-Connectors
	//  ---------------------------------------------------------------------------
	public interface IConnector
	{
		//  Methoden
		int CmpVerString(string str1, string str2);
		OleDbConnection Connect();
		void FindOLEDBProviders();
		string GetConnectionString();
		DialogResult ShowLoginDialog();
		DialogResult ShowOpenFileDialog();

		//  Eigenschaften
		AuthenticationEnum Authentication { get; set; }
		OleDbConnection Connection { get; }
		int CountOLEDBProviders { get; }
		string DatabaseName { get; set; }
		bool Exclusive { get; set; }
		string Filename { get; set; }
		string FilterFileSelect { get; set; }
		string get_OLEDBProvider(int Index);
		string Password { get; set; }
		ProviderEnum Provider { get; set; }
		bool ReadOnly { get; set; }
		string SelectedOLEDBProvider { get; set; }
		string Servername { get; set; }
		string TitleLoginDialog { get; set; }
		string UserName { get; set; }
	}
}
