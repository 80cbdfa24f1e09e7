using System.Collections;

namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Liste von IThema, nach Schlüssel (Kuerzel) und Position erreichbar
	//  ---------------------------------------------------------------------------
	public interface IListThemen
	{
		void Add(IThema Element);
		void Add(IThema Element, string Key);
		void Clear();
		bool Contains(IThema Element);
		bool Contains(string Key);
		int Count { get; }
		IEnumerator GetEnumerator();
		IThema this[string Key] { get; }
		IThema this[int Index] { get; }
		void Remove(int Index);
		void Remove(IThema Element);
		void Remove(string Key);
	}
}
