using System.Collections;

namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Liste von ILernziel, nach Schlüssel (Kuerzel) und Position erreichbar
	//  ---------------------------------------------------------------------------
	public interface IListLernziele
	{
		void Add(ILernziel Element);
		void Add(ILernziel Element, string Key);
		void Clear();
		bool Contains(ILernziel Element);
		bool Contains(string Key);
		int Count { get; }
		IEnumerator GetEnumerator();
		ILernziel this[string Key] { get; }
		ILernziel this[int Index] { get; }
		void Remove(int Index);
		void Remove(ILernziel Element);
		void Remove(string Key);
	}
}
