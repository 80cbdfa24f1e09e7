namespace CYRENO.DB.Connector
{
	//  ---------------------------------------------------------------------------
	//    Authentifizierung Mode für SQL Server (0=Username/Passwort-Auth. 1=Windows-Auth.)
	//  ---------------------------------------------------------------------------
	public enum AuthenticationEnum
	{
		UserAccount = 0,
		NTAccount = 1
	}
}
