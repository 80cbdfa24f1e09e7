using System.Collections;

namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Liste von IAntwort, nach Schlüssel (Kuerzel) und Position erreichbar
	//  ---------------------------------------------------------------------------
	public interface IListAntworten
	{
		void Add(IAntwort Element);
		void Add(IAntwort Element, string Key);
		void Clear();
		bool Contains(IAntwort Element);
		bool Contains(string Key);
		int Count { get; }
		IEnumerator GetEnumerator();
		IAntwort this[string Key] { get; }
		IAntwort this[int Index] { get; }
		void Remove(int Index);
		void Remove(IAntwort Element);
		void Remove(string Key);
	}
}
