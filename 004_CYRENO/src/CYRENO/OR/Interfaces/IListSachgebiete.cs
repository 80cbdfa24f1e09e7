using System.Collections;

namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Liste von ISachgebiet, nach Schlüssel (Kuerzel) und Position erreichbar
	//  ---------------------------------------------------------------------------
	public interface IListSachgebiete
	{
		void Add(ISachgebiet Element);
		void Add(ISachgebiet Element, string Key);
		void Clear();
		bool Contains(ISachgebiet Element);
		bool Contains(string Key);
		int Count { get; }
		IEnumerator GetEnumerator();
		ISachgebiet this[string Key] { get; }
		ISachgebiet this[int Index] { get; }
		void Remove(int Index);
		void Remove(ISachgebiet Element);
		void Remove(string Key);
	}
}
