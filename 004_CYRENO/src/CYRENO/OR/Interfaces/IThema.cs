namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Thema eines Sachgebiets
	//  ---------------------------------------------------------------------------
	public interface IThema
	{
		string Kuerzel { get; set; }
		string Beschreibung { get; set; }
		ISachgebiet Sachgebiet { get; set; }
		IListLernziele Lernziele { get; }
	}
}
