namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Sachgebiet; AnzahlPruefFragen = Zahl der Prüffragen im Aufgabenheft
	//  ---------------------------------------------------------------------------
	public interface ISachgebiet
	{
		string Kuerzel { get; set; }
		string Beschreibung { get; set; }
		int AnzahlPruefFragen { get; set; }
		IListThemen Themen { get; }
	}
}
