namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Aufgabenheft: Kopfdaten und die ausgewählten Fragen
	//  ---------------------------------------------------------------------------
	public interface IAufgabenheft
	{
		int HeftNr { get; }
		string HeftGUID { get; }
		string HeftTyp { get; }
		string Titel { get; set; }
		string Untertitel { get; set; }
		string Seitentitel { get; set; }
		string Ort { get; set; }
		string Datum { get; set; }
		string Pruefer { get; }
		string Bearbeitungsstand { get; set; }
		string ArbeitsblattTitel { get; set; }
		string LösungsmatrixTitel { get; set; }
		IListFragen Fragen { get; }
	}
}
