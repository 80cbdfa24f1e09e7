namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Lernziel eines Themas
	//  ---------------------------------------------------------------------------
	public interface ILernziel
	{
		string Kuerzel { get; set; }
		string Beschreibung { get; set; }
		IThema Thema { get; set; }
		IListFragen Fragen { get; }
	}
}
