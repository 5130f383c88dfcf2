/*
 * Contract for a keyed and indexed collection of Library.Base.StationInfo entries. The six-string
 * Add takes an address, URL, database name, login name, password and info text.
 */
using Library.Base ;

namespace Library.Interface
{
	/// <summary>
	/// StationItem 的摘要说明
	/// </summary>
	public interface StationItem
	{
        Library.Base.StationInfo this[string key] {get; set;}
        Library.Base.StationInfo this[int index] {get; set;}
        void Add(Library.Base.StationInfo item);
        void Add(string _ip, string _url, string _dbName, string _loginName, string _loginPwd, string _info);
        void Remove(Library.Base.StationInfo item);
		void Remove(int index);
		void Remove(string key);
		void Clear();
		int Count{get;}
	}
}
