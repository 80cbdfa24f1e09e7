namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Antwort (Auswahlantwort) einer Frage
	//  ---------------------------------------------------------------------------
	public interface IAntwort
	{
		IFrage Frage { get; set; }
		string Kuerzel { get; set; }
		string Text { get; set; }
	}
}
