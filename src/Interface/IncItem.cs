/*
 * Contract for a keyed and indexed collection of Library.Base.IncItem entries, each of which can
 * be added from a key plus top, body and bottom strings.
 */
using Library.Base ;

namespace Library.Interface
{
	/// <summary>
	/// IncItem 的摘要说明
	/// </summary>
	public interface IncItem
	{
		Library.Base.IncItem this[string key] {get; set;}
		Library.Base.IncItem this[int index] {get; set;}
		void Add(Library.Base.IncItem item);
		void Add(string key,string _top, string _body, string _bottom);
		void Remove(Library.Base.IncItem item);
		void Remove(int index);
		void Remove(string key);
		void Clear();
		int Count{get;}
	}
}
