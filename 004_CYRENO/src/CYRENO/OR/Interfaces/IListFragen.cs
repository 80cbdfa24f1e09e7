using System.Collections;

namespace CYRENO.OR.Interfaces
{
	//  ---------------------------------------------------------------------------
	//    Liste von IFrage, nach Position erreichbar
	//  ---------------------------------------------------------------------------
	public interface IListFragen
	{
		void Add(IFrage Element);
		void Clear();
		bool Contains(IFrage Element);
		int Count { get; }
		IEnumerator GetEnumerator();
		IFrage this[int Index] { get; }
		void Remove(IFrage Element);
	}
}
