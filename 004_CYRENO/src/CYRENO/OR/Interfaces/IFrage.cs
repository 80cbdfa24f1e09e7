namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Frage eines Lernziels; Typ "M" oder "F"
	//  ---------------------------------------------------------------------------
	public interface IFrage
	{
		string Kuerzel { get; set; }
		string Text { get; set; }
		string Typ { get; set; }
		string RichtigeAntwort { get; set; }
		ILernziel Lernziel { get; set; }
		IListAntworten AuswahlAntworten { get; }
	}
}
