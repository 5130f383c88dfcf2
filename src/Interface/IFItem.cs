/*
 * Contract for a collection of Base.Item reachable by string key or by position, with removal by
 * item, key or index.
 */
using Library.Base ;

namespace Library.Interface
{
	/// <summary>
	/// IFItem 的摘要说明
	/// </summary>
	public interface IFItem
	{
		Base.Item this[string key] {get; set;}
		Base.Item this[int index] {get; set;}
		void Add(Base.Item item);
		void Add(string key,string _value,string explain);
		void Remove(Base.Item item);
		void Remove(int index);
		void Remove(string key);
		void Clear();
		int Count{get;}
	}
}
