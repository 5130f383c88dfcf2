/*
 * Contract for an ordered string map read by key or position. GetKey returns the key stored at an
 * index.
 */
namespace Library.Interface
{
	/// <summary>
	/// IFKeyValueItem 的摘要说明.
	/// </summary>
	public interface IFKeyValueItem
	{
		string this[string key] {get; set;}
		string this[int index] {get; set;}
		void Add(string key,string _value);
		void Remove(int index);
		void Remove(string key);
		string GetKey(int index);
		void Clear();
		int Count{get;}
	}
}
