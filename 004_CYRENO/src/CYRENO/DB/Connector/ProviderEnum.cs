namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Dateninterface
	//  ---------------------------------------------------------------------------
	public enum ProviderEnum
	{
		NoProvider = 0,
		Jet = 1,
		SQLServer = 2,
		ODBC = 3,
		// An Access file goes the Jet way whichever engine wrote it: the file header decides
		// between the Jet and the ACE OLE DB provider (GetOLEDBProviderAccess).
		ACE = Jet
	}
}
