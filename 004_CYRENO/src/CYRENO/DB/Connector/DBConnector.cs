/*
 * Builds OLE DB connection strings for Access files and SQL Server, opens one shared
 * OleDbConnection with them, and shows login or file dialogs that fill in the settings. The
 * constructor scans the registry for installed OLE DB providers and keeps the newest Jet and ACE
 * provider names. For an Access file, the file's header bytes then decide which of those two names
 * goes into the string. A caller sets Provider first, which picks the default dialog title and
 * file filter, then fills the settings through properties or the dialogs, and finally calls
 * Connect or GetConnectionString, both of which rebuild the string from the current field values.
 */
using System;
using System.IO;
using Microsoft.Win32;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Data.OleDb;

namespace CYRENO.DB.Connector
{
	/// <summary>
	/// Setters store values without checking them; the connection-string builders read the fields
	/// as they are at the moment of the call.
	/// </summary>
	public class DBConnector : IConnector
	{
		//  ===========================================================================
		//    Membervaribale
		//  ===========================================================================

		private int m_AnzOLEDBProviders;
		/// <summary>
		/// Provider names found under CLSID; the array is kept one slot longer than
		/// m_AnzOLEDBProviders, and that last slot stays null.
		/// </summary>
		private string[] m_arrProviders;
		private AuthenticationEnum m_Authentication;
		private System.Data.OleDb.OleDbConnection m_Connection;
		private string m_ConnectionString;
		private string m_DatabaseName;
		private bool m_Exclusive;
		private string m_Filename;
		private string m_FilterFileSelect;
		private bool m_flgFilterFileSelectSet;
		/// <summary>
		/// These two flags record that the caller gave a non-empty title or filter, so the Provider
		/// setter does not replace it with a default.
		/// </summary>
		private bool m_flgTitleLoginDialogSet;
		private string m_OLEDBProvAccess;
		private string m_OLEDBProvAccessVersIndep;
		/// <summary>
		/// Provider name written into the string; GetOLEDBProviderAccess,
		/// BuildConnectionStringSQLServer and the SelectedOLEDBProvider setter all assign it.
		/// </summary>
		private string m_OLEDBProvider;
		private string m_OLEDBProvJet;
		private string m_OLEDBProvJetVersIndep;
		private OpenFileDialog m_OpenFileDialog;
		private string m_Password;
		private ProviderEnum m_Provider;
		private bool m_ReadOnly;
		private string m_Servername;
		private string m_TitleLoginDialog;
		private string m_Username;

		//  ===========================================================================
		//    Klassenmethoden
		//  ===========================================================================

		public DBConnector()
		{
			//  ---------------------------------------------------------------------
			//    Variable bzw. Membervariable instanziieren
			//  ---------------------------------------------------------------------

			m_Exclusive = false;
			m_flgFilterFileSelectSet = false;
			m_flgTitleLoginDialogSet = false;
			// GetOLEDBProviders, called below, replaces both versioned names with what it finds in
			// the registry, possibly an empty string.
			m_OLEDBProvAccess = "Microsoft.ACE.OLEDB.12.0";
			m_OLEDBProvAccessVersIndep = "Microsoft.ACE.OLEDB";
			m_OLEDBProvJet = "Microsoft.Jet.OLEDB.4.0";
			m_OLEDBProvJetVersIndep = "Microsoft.Jet.OLEDB";
			m_Provider = ProviderEnum.NoProvider;
			m_ReadOnly = false;

			//  ---------------------------------------------------------------------
			//    ermittle verfügbare OLEDB-Provider
			//  ---------------------------------------------------------------------

			GetOLEDBProviders();

			// Created empty here and reused by every Connect call; Connect only sets its string
			// and opens it.
			m_Connection = new OleDbConnection();
		}

		//  ---------------------------------------------------------------------------
		//    erzeuge Verbindungstring 
		//  ---------------------------------------------------------------------------
		private void BuildConnectionString()
		{
			// Only Jet and SQLServer produce a string; for ODBC or NoProvider, m_ConnectionString
			// is left as an earlier build set it.
			switch (m_Provider)
			{
				case ProviderEnum.Jet:
					BuildConnectionStringAccess();
					break;

				case ProviderEnum.SQLServer:
					BuildConnectionStringSQLServer();
					break;

				default:
					break;
			}
		}

		//  ---------------------------------------------------------------------------
		//    erzeuge Verbindungstring für Microsoft Access DB 
		//  ---------------------------------------------------------------------------
		private void BuildConnectionStringAccess()
		{
			int modus;

			// Runs first because it reads the file header to set m_OLEDBProvider; it throws
			// FileNotFoundException when m_Filename does not exist, so even GetConnectionString
			// needs an existing file.
			GetOLEDBProviderAccess();

			// Example: with db.accdb carrying an ACE header and no options set, the result is
			// "Provider = Microsoft.ACE.OLEDB.12.0;Data Source=db.accdb;" if that name was found
			// in the registry.
			m_ConnectionString = "Provider = " + m_OLEDBProvider + ";";
			m_ConnectionString = m_ConnectionString + "Data Source=" + m_Filename + ";";

			// Exclusive adds 12 and ReadOnly adds 1, the OLE DB share-exclusive and read mode
			// values. Both set gives Mode=13; neither set gives no Mode entry, so the provider
			// default applies.
			modus = 0;
			if (m_Exclusive)
				modus += 12;
			if (m_ReadOnly)
				modus += 1;
			if (modus != 0)
				m_ConnectionString = m_ConnectionString + "Mode=" + modus + ";";

			// CompareString treats null like an empty string, so a null or empty user name or
			// password adds no entry.
			if (Operators.CompareString(m_Username, "", false) != 0)
				m_ConnectionString = m_ConnectionString + "User Id=" + m_Username + ";";

			if (Operators.CompareString(m_Password, "", false) != 0)
				m_ConnectionString = m_ConnectionString + "Jet OLEDB:Database Password=" + m_Password + ";";

		}

		//  ---------------------------------------------------------------------------
		//    erzeuge ODBC-String für ODBC-Datenquelle
		//  ---------------------------------------------------------------------------
		private void BuildConnectionStringODBC()
		{

		}

		//  ---------------------------------------------------------------------------
		//    erzeuge Verbindungstring für SQL Server
		//  ---------------------------------------------------------------------------
		private void BuildConnectionStringSQLServer()
		{
			m_OLEDBProvider = "SQLOLEDB";
			m_OLEDBProvider = "SQLNCLI"; // SQLNCLI What's New in SQL Server 2005 Native Client: http://msdn2.microsoft.com/en-us/library/ms143730.aspx

			// Example: server srv, database db and NTAccount give "Provider = SQLNCLI;Data
			// Source=srv;Database=db;Integrated Security=SSPI;MultipleActiveResultSets=true;".
			m_ConnectionString = "Provider = " + m_OLEDBProvider + ";";
			m_ConnectionString = m_ConnectionString + "Data Source=" + m_Servername + ";";
			m_ConnectionString = m_ConnectionString + "Database=" + m_DatabaseName + ";";

			// Any Authentication value other than the two handled adds no credentials at all.
			switch(m_Authentication)
			{
				case AuthenticationEnum.NTAccount :
					// 
					// Window Authentication
					m_ConnectionString = m_ConnectionString + "Integrated Security=SSPI;";                    
					break;
				case AuthenticationEnum.UserAccount :
					m_ConnectionString = m_ConnectionString + "User ID=" + m_Username + ";";                    
					m_ConnectionString = m_ConnectionString + "Password=" + m_Password + ";";                    
					break;
			}

			m_ConnectionString = m_ConnectionString + "MultipleActiveResultSets=true;";
		}

		//  ---------------------------------------------------------------------------
		//    vergleiche zwei Versionsstring
		//    Rückgabewert
		//    +1   bei str1 > str2
		//     0   bei str1 = str2
		//    -1   bei str1 < str2
		//  ---------------------------------------------------------------------------
		public int CmpVerString(string str1, string str2)
		{
			string[] arr1;
			bool flgCont;
			int i;
			int Result;
			int v1;
			int v2;

			Result = 0;

			// Parts are compared position by position as integers; a part that is not numeric
			// counts as 65535, so "12.x" ranks above "12.9".
			arr1 = Strings.Split(str1, ".", -1, Microsoft.VisualBasic.CompareMethod.Binary);
			string[] arr2 = Strings.Split(str2, ".", -1, Microsoft.VisualBasic.CompareMethod.Binary);

			flgCont = true;
			i = 0;

			while (flgCont)
			{
				v1 = 0;
				v2 = 0;

				// When one string runs out, its part counts as 0 for that pass and the loop ends
				// after it: "4" against "4.0.5" compares 4 with 4, then 0 with 0, and returns 0,
				// while "4" against "4.7" returns -1.
				if (i <= Information.UBound(arr1, 1)) {
					if (Versioned.IsNumeric(arr1[i]))
						v1 = Conversions.ToInteger(arr1[i]);
					else
						v1 = 65535;
				}
				else {
					flgCont = false;
				}

				if (i <= Information.UBound(arr2, 1)) {
					if (Versioned.IsNumeric(arr2[i]))
						v2 = Conversions.ToInteger(arr2[i]);
					else
						v2 = 65535;
				}
				else {
					flgCont = false;
				}

				if (v1 > v2)
					Result = 1;

				if (v1 < v2)
					Result = -1;

				// The first differing position decides the result; later parts are not looked at.
				if (Result != 0)
					flgCont = false;

				i++;
			}

			return Result;
		}



		//  ---------------------------------------------------------------------------
		//    öffne die Datenbankverbindung
		//  ---------------------------------------------------------------------------
		public OleDbConnection Connect()
		{
			// Returns the shared m_Connection after opening it, so every call hands out the same
			// object; for ODBC or NoProvider nothing is opened and null is returned. Exceptions
			// from building the string or from Open reach the caller unchanged.
			switch(m_Provider)
			{
				case ProviderEnum.Jet:
					ConnectAccess();
					return m_Connection;

				case ProviderEnum.SQLServer:
					ConnectSQLServer();
					return m_Connection;
				default:
					return null;                    
			}
		}

		//  ---------------------------------------------------------------------------
		//    öffne die Datenbankverbindung zu einer Microsoft-Access-Datenbank
		//  ---------------------------------------------------------------------------
		private void ConnectAccess()
		{
			BuildConnectionStringAccess();

			if (m_Connection == null)
				m_Connection = new OleDbConnection();

			// OleDbConnection rejects a new ConnectionString while it is open, so calling Connect
			// again on an open connection throws; Close must come first.
			m_Connection.ConnectionString = m_ConnectionString;

			m_Connection.Open();
		}

		//  ---------------------------------------------------------------------------
		//    öffne die Datenbankverbindung zum SQL Server
		//  ---------------------------------------------------------------------------
		private void ConnectSQLServer()
		{
			BuildConnectionStringSQLServer();

			if (m_Connection == null)
				m_Connection = new OleDbConnection();

			// The same reuse rule as for Access applies: a connection that is still open makes
			// this assignment throw.
			m_Connection.ConnectionString = m_ConnectionString;

			m_Connection.Open();

		}

		//  ---------------------------------------------------------------------------
		//    ermittle verfügbare OLEDB-Provider
		//  ---------------------------------------------------------------------------
		public void FindOLEDBProviders()
		{
			// Rescans the registry, replacing the provider list, the count and the newest Jet and
			// ACE names.
			GetOLEDBProviders();
		}

		//  ---------------------------------------------------------------------------
		//    erzeuge Verbindungs-String und liefere den Verbindungs-String          
		//  ---------------------------------------------------------------------------
		public string GetConnectionString()
		{
			// Rebuilds before returning, so the result reflects the current fields; for Jet this
			// reads the file header again.
			BuildConnectionString();

			return m_ConnectionString;
		}

		//  ---------------------------------------------------------------------------
		//    ermittle die zu verwendenden OLEDB-Provider für 
		//      - ACCESS
		//  ---------------------------------------------------------------------------
		private void GetOLEDBProviderAccess()
		{
			//Open file and read first 19 bytes of header
			//
			//Jet  (standard):  Standard Jet DB (hex 000000 followed by 'Standard Jet DB')
			//Jet  (standard):  Standard ACE DB (hex 000000 followed by 'Standard ACE DB')
			//


			const int _16ByteHeaderTag = 16;
			const int DatabaseMagicNumber = 4; // Number of leading bytes before the header tag

			if (!(File.Exists(m_Filename)))
				throw new System.IO.FileNotFoundException(m_Filename + " nicht gefunden.");

			// FileShare.ReadWrite lets the header be read while another process has the database
			// file open.
			BinaryReader binrdr = new BinaryReader(System.IO.File.Open(m_Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite));

			// Skip the leading bytes before the header tag
			binrdr.ReadBytes(DatabaseMagicNumber);

			string HeaderTag = "";
			int i = 1;

			// Reads 15 bytes one at a time, with i running from 1 to 15, which matches the length
			// of the two tags compared below; a file shorter than 19 bytes makes ReadByte throw
			// EndOfStreamException.
			do
			{
				byte b = binrdr.ReadByte();
				string s = Conversions.ToString(Strings.Chr(b));
				HeaderTag = HeaderTag + s;
				i++;
			}
			while (!(i > _16ByteHeaderTag - 1));

			binrdr.Close();

			// A header matching neither tag leaves the provider empty, which then appears as an
			// empty Provider entry in the connection string.
			m_OLEDBProvider = "";

			// Lowercasing the header lets the tags match in any letter case; the chosen name is
			// whatever GetOLEDBProviders found, possibly empty.
			if (Operators.CompareString(HeaderTag.ToLower(), "standard jet db", false) == 0)
				m_OLEDBProvider = this.m_OLEDBProvJet;

			if (Operators.CompareString(HeaderTag.ToLower(), "standard ace db", false) == 0)
				m_OLEDBProvider = this.m_OLEDBProvAccess;			
		}

		//  ---------------------------------------------------------------------------
		//    ermittle die verfügbaren OLEDB-Provider
		//  ---------------------------------------------------------------------------
		private void GetOLEDBProviders()
		{
			// Providers are found by scanning HKEY_CLASSES_ROOT\CLSID, so the result depends on
			// the machine and on the registry view of the running process.
			RegistryKey rmyKey = Registry.ClassesRoot;

			m_AnzOLEDBProviders = 0;
			m_arrProviders = new string[m_AnzOLEDBProviders + 1];

			// Opened without write access. Each CLSID entry that has a value named OLEDB_SERVICES
			// counts as a provider, and its unnamed default value is stored.
			RegistryKey rsubkey = rmyKey.OpenSubKey("CLSID", false);

			foreach (var name1 in rsubkey.GetSubKeyNames())
			{
				string name = name1;
				RegistryKey Key1 = rsubkey.OpenSubKey(name);
				foreach (var name2 in Key1.GetValueNames())
				{
					string name3 = name2;
					if (Operators.CompareString(name3, "OLEDB_SERVICES", false) == 0)
					{
						this.m_arrProviders[this.m_AnzOLEDBProviders] = Key1.GetValue("", "").ToString();
						this.m_AnzOLEDBProviders = checked(this.m_AnzOLEDBProviders + 1);
						// Grows the array after each find so the next index exists; with no
						// providers the array holds one null slot and the count is 0.
						Array.Resize(ref m_arrProviders, this.m_AnzOLEDBProviders + 1);
					}
				}
				Key1.Close();
			}

			rsubkey.Close();
			rmyKey.Close();

			string strProvJet = "";
			string strNumProvJet = "";
			string strProvAccess = "";
			string strNumProvAccess = "";

			// The second pass keeps the highest-versioned entry for each prefix. The first match
			// is taken as is, and a later one replaces it only when its version compares strictly
			// greater, so "Microsoft.Jet.OLEDB.4.0" beats a "Microsoft.Jet.OLEDB.3.51" found
			// earlier, because 4 is greater than 3.
			int j = checked(this.m_AnzOLEDBProviders - 1);
			int k = 0;

			while (k <= j)
			{
				// Strings.Left with the prefix length plus a binary comparison make this a
				// case-sensitive prefix test.
				if (Operators.CompareString(Strings.Left(this.m_arrProviders[k], Strings.Len(this.m_OLEDBProvJetVersIndep)), this.m_OLEDBProvJetVersIndep, false) == 0)
				{
					if (Operators.CompareString(strProvJet, "", false) == 0)
					{
						strProvJet = this.m_arrProviders[k];
						strNumProvJet = this.SplitVersionString(strProvJet);
					}
					else
					{
						string stt1 = this.SplitVersionString(this.m_arrProviders[k]);

						if (CmpVerString(stt1, strNumProvJet) > 0)
						{
							strProvJet = this.m_arrProviders[k];
							strNumProvJet = stt1;
						}
					}
				}

				if (Operators.CompareString(Strings.Left(this.m_arrProviders[k], Strings.Len(this.m_OLEDBProvAccessVersIndep)), this.m_OLEDBProvAccessVersIndep, false) == 0)
				{
					if (Operators.CompareString(strProvAccess, "", false) == 0)
					{
						strProvAccess = this.m_arrProviders[k];
						strNumProvAccess = this.SplitVersionString(strProvAccess);
					}
					else
					{
						string stt1 = this.SplitVersionString(this.m_arrProviders[k]);

						if (CmpVerString(stt1, strNumProvAccess) > 0)
						{
							strProvAccess = this.m_arrProviders[k];
							strNumProvAccess = stt1;
						}
					}
				}

				k = checked(k + 1);
			}

			// Always overwrites both names, so a provider family that is not installed leaves an
			// empty string here.
			m_OLEDBProvAccess = strProvAccess;
			m_OLEDBProvJet = strProvJet;
		}

		//  ---------------------------------------------------------------------------
		//    zeige Logindialog 
		//  ---------------------------------------------------------------------------
		public DialogResult ShowLoginDialog()
		{
			// Returns DialogResult.None without showing anything when no provider is set.
			switch (m_Provider)
			{
				case ProviderEnum.Jet:
					return ShowLoginDlgJet();

				case ProviderEnum.SQLServer:
					return ShowLoginDlgSQLServer();

				case ProviderEnum.ODBC:
					return ShowLoginDlgODBC();

				default:
					return DialogResult.None;
			}
		}

		//  ---------------------------------------------------------------------------
		//    zeige Logindialog für MS-Access
		//  ---------------------------------------------------------------------------
		private DialogResult ShowLoginDlgJet()
		{
			DialogResult Result;

			// The title comes from the Provider setter default or from TitleLoginDialog. On OK
			// only the file name and password are taken; any other result leaves every field as it
			// was.
			frmLoginDialogAccess frmLoginDialogAccess = new frmLoginDialogAccess();
			frmLoginDialogAccess.Text = m_TitleLoginDialog;
			var frm = frmLoginDialogAccess;
			Result = frm.ShowDialog();
			if (Result == DialogResult.OK)
			{
				m_Filename = frm.Filename;
				m_Password = frm.Password;
			}

			return Result;
		}

		//  ---------------------------------------------------------------------------
		//    zeige Logindialog für ODBC-Datenquelle
		//  ---------------------------------------------------------------------------
		private DialogResult ShowLoginDlgODBC()
		{
			DialogResult Result;

			frmLoginDialogODBC frmtLoginDialogODBC = new frmLoginDialogODBC();
			frmtLoginDialogODBC.Text = m_TitleLoginDialog;
			var frm = frmtLoginDialogODBC;
			// Only the dialog result is returned; no setting is read from the form.
			Result = frm.ShowDialog();
			if (Result == DialogResult.OK)
			{
			}

			return Result;
		}

		//  ---------------------------------------------------------------------------
		//    zeige Logindialog für SQL Server
		//  ---------------------------------------------------------------------------
		private DialogResult ShowLoginDlgSQLServer()
		{
			DialogResult Result;

			frmLoginDialogSQLServer frmLoginDialogSQLServer = new frmLoginDialogSQLServer();
			frmLoginDialogSQLServer.Text = m_TitleLoginDialog;
			var frm = frmLoginDialogSQLServer;
			Result = frm.ShowDialog();
			// On OK all five SQL Server settings are replaced by the form's values, empty ones
			// included.
			if (Result == DialogResult.OK)
			{
				m_Servername = frm.Servername;
				m_DatabaseName = frm.Databasename;
				m_Username = frm.UserName;
				m_Authentication = frm.Authentication;
				m_Password = frm.Password;
			}

			return Result;
		}

		//  ---------------------------------------------------------------------------
		//    zeige Auswahl-Dialog 
		//  ---------------------------------------------------------------------------
		public DialogResult ShowOpenFileDialog()
		{
			var Result = DialogResult.None;
			// Only Jet uses a file dialog; other providers get DialogResult.None without a dialog
			// being shown.
			if (m_Provider == ProviderEnum.Jet)
			{
				// The dialog is created once and reused; its title, file name and filter are set
				// again on every call.
				if (m_OpenFileDialog == null)
					m_OpenFileDialog = new OpenFileDialog();
				m_OpenFileDialog.Title = m_TitleLoginDialog;
				m_OpenFileDialog.FileName = m_Filename;
				m_OpenFileDialog.Filter = m_FilterFileSelect;
				Result = m_OpenFileDialog.ShowDialog();
				if (Result == DialogResult.OK)
				{
					m_Filename = m_OpenFileDialog.FileName;
				}
			}

			return Result;         
		}

		//  ---------------------------------------------------------------------------
		//    ermittle die Versionsnummer aus dem Namen des OLEDB-Providers
		//  ---------------------------------------------------------------------------
		private string SplitVersionString(string strOLEDBProvider)
		{
			string[] arrOLEDBProvider;
			string strVersion1;
			int i;

			string Result = "";

			// Example: "Microsoft.ACE.OLEDB.12.0" splits into five parts and yields "12.0", and
			// "Microsoft.Jet.OLEDB.4.0" yields "4.0".
			arrOLEDBProvider = Strings.Split(strOLEDBProvider, ".", -1, Microsoft.VisualBasic.CompareMethod.Binary);

			// Walks from the last part to the first and prepends every numeric part, so
			// non-numeric parts between numbers are skipped rather than ending the scan; a name
			// with no numeric part gives an empty string.
			for (i = Information.UBound(arrOLEDBProvider, 1); i >= 0; i = checked(i + -1))
			{
				if (Versioned.IsNumeric(arrOLEDBProvider[i]))
				{
					strVersion1 = arrOLEDBProvider[i];
					if (Result != "")
						Result = "." + Result;
					Result = strVersion1 + Result;
				}
			}
			return Result;
		}

		//  ===========================================================================
		//    Eigenschaften
		//  ===========================================================================

		//  ---------------------------------------------------------------------------
		//    Authentifizierung Mode für SQL Server (0=Username/Passwort-Auth. 1=Windows-Auth.) 
		//  ---------------------------------------------------------------------------
		public AuthenticationEnum Authentication
		{
			get
			{
				return m_Authentication;
			}
			set
			{
				m_Authentication = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Datenbankverbindung
		//  ---------------------------------------------------------------------------
		public System.Data.OleDb.OleDbConnection Connection
		{
			get
			{
				// Always the same instance created in the constructor; Connect opens it.
				return m_Connection;
			}            
		}

		//  ---------------------------------------------------------------------------
		//    Anzahl der gefundenen OLEDB-Provider 
		//  ---------------------------------------------------------------------------
		public int CountOLEDBProviders
		{
			get
			{
				return m_AnzOLEDBProviders;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Name der Datenbankverbindung
		//  ---------------------------------------------------------------------------
		public string DatabaseName
		{
			get
			{
				return m_DatabaseName;
			}
			set
			{
				m_DatabaseName = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    exklusiver Zugriff auf die Access-Datenbank
		//  ---------------------------------------------------------------------------
		public bool Exclusive
		{
			get
			{
				return m_Exclusive;
			}
			set
			{
				m_Exclusive = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Dateiname bzw. Name der Datenbank bzw. DSN-Name der ODBC-Datenquelle (ODBC-DSN)
		//  ---------------------------------------------------------------------------
		public string Filename
		{
			get
			{
				return m_Filename;
			}
			set
			{
				m_Filename = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Filter für Dateiauswahldialog
		//  ---------------------------------------------------------------------------
		public string FilterFileSelect
		{
			get
			{
				return m_FilterFileSelect;
			}
			set
			{
				m_FilterFileSelect = value;
				// Assigning an empty filter clears the flag, so the next Provider assignment
				// restores the Access default filter.
				if (Operators.CompareString(m_FilterFileSelect, "", false) != 0)
					m_flgFilterFileSelectSet = true;
				else
					m_flgFilterFileSelectSet = false;
			}
		}

		//  ---------------------------------------------------------------------------
		//    gefundener OLEDB-Provider
		//  ---------------------------------------------------------------------------
		public string get_OLEDBProvider(int Index)
		{
			// Valid indexes run from 0 to CountOLEDBProviders - 1; anything else, including the
			// spare last array slot, returns an empty string.
			if (Index >= 0 & Index < m_AnzOLEDBProviders)
			{
				return m_arrProviders[Index];
			}
			else
			{
				return "";
			}
		}

		//  ---------------------------------------------------------------------------
		//    Passwort
		//  ---------------------------------------------------------------------------
		public string Password
		{
			get
			{
				return m_Password;
			}
			set
			{
				m_Password = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Dateninterface
		//  ---------------------------------------------------------------------------
		public ProviderEnum Provider
		{
			get
			{
				return m_Provider;
			}
			set
			{
				// Defaults apply only while the caller has no non-empty title or filter of their
				// own, so assigning Provider again later keeps a custom title. SQL Server and ODBC
				// set no filter.
				m_Provider = value;

				switch (m_Provider)
				{
					case ProviderEnum.Jet:
						if (!m_flgTitleLoginDialogSet)
							m_TitleLoginDialog = "Access-Datenbank öffnen";

						if (!m_flgFilterFileSelectSet)
							m_FilterFileSelect = "Access|*.mdb;*.accdb|alle Dateien|*.*";
						break;

					case ProviderEnum.SQLServer:
						if (!m_flgTitleLoginDialogSet)
							m_TitleLoginDialog = "Verbindung zu SQL Server";
						break;

					case ProviderEnum.ODBC:
						if (!m_flgTitleLoginDialogSet)
							m_TitleLoginDialog = "Verbindung zu ODBC-Datenquelle";
						break;
				}
			}
		}

		//  ---------------------------------------------------------------------------
		//    schreibgeschützter Zugriff auf die Access-Datenbank
		//  ---------------------------------------------------------------------------
		public bool ReadOnly
		{
			get
			{
				return m_ReadOnly;
			}
			set
			{
				m_ReadOnly = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    gefundener OLEDB-Provider
		//  ---------------------------------------------------------------------------
		public string SelectedOLEDBProvider
		{
			// Reports the provider chosen by the last connection-string build; a value set here is
			// replaced the next time a Jet or SQL Server string is built.
			get
			{
				return m_OLEDBProvider;
			}
			set
			{
				m_OLEDBProvider = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Servername für SQL-Server
		//  ---------------------------------------------------------------------------
		public string Servername
		{
			get
			{
				return m_Servername;
			}
			set
			{
				m_Servername = value;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Titeltext Logindialog
		//  ---------------------------------------------------------------------------
		public string TitleLoginDialog
		{
			get
			{
				return m_TitleLoginDialog;
			}
			set
			{
				m_TitleLoginDialog = value;
				// An empty title clears the flag, so the next Provider assignment puts its default
				// title back.
				if (Operators.CompareString(m_TitleLoginDialog, "", false) != 0)
					m_flgTitleLoginDialogSet = true;
				else
					m_flgTitleLoginDialogSet = false;
			}
		}

		//  ---------------------------------------------------------------------------
		//    Username für SQL Server
		//  ---------------------------------------------------------------------------
		public string UserName
		{
			get
			{
				return m_Username;
			}
			set
			{
				m_Username = value;
			}
		}
	}
}
