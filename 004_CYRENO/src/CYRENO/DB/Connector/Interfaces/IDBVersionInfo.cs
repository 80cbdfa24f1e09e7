namespace CYRENO.DB.Connector.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Versionsinformation einer Datenbank (Tabelle Info: Name, Typ, Version)
	//  ---------------------------------------------------------------------------
	public interface IDBVersionInfo
	{
		string Name { get; set; }
		string Typ { get; set; }
		string Version { get; set; }
	}
}
