/*
 * Contract for a store of Base.MenuItem entries looked up by key, index or directory string.
 * Listings by parent or by right come back as ArrayList, and the nine-string Add builds an entry.
 */
using System.Collections;
using Library.Base;

namespace Library.Interface
{
	/// <summary>
	/// IFMenu 的摘要说明。
	/// </summary>
	public interface IFMenu
	{
		Base.MenuItem this[string key] {get; set;}
		Base.MenuItem this[int index] {get; set;}
		ArrayList GetByParent(string _parnt_id);
		ArrayList GetByRight(string _parnt_id);
		Base.MenuItem GetByDir(string dirStr);
		void Add(Base.MenuItem item);
		void Add(string _key,string _parent_key,string _name,string _sort,
			string _url,string _directorysStr,string _directorysParams,
			string _other,string _script);
		void Remove(Base.MenuItem item);
		void Remove(int index);
		void Remove(string key);
		void Clear();
		int Count{get;}
	}
}
