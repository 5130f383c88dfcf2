/*
 * Sends the browser to the configured admin message page, with a return address and a message as
 * URL-encoded query values. Each constructor redirects before the exception object could be
 * thrown.
 */
using System;
using System.Web;
using Library.Configs;

namespace Library.Common
{
	/// <summary>
	/// AdminException 的摘要说明。
	/// 方便的报出 Admin 端异常的实现类
	///		1、如果传入指定的 url 则跳转到此指定的 Url 上
	///		2、如果未指定则返回上一页
	/// </summary>
	public class AdminException:ApplicationException
	{
		public AdminException(string message,string backUrl)
		{			
			// Passing true ends the current response right after the redirect, so no code after
			// the constructor call runs.
			HttpContext.Current.Response.Redirect(Globals.GetWebPath(Config.AdminMessage)+"?Url="+HttpUtility.UrlEncode(backUrl)+"&Message="+HttpUtility.UrlEncode(message),true);
		}

		public AdminException(string message)
		{			
			HttpContext.Current.Response.Redirect(Globals.GetWebPath(Config.AdminMessage)+"?Url="+HttpUtility.UrlEncode(HttpContext.Current.Request.RawUrl)+"&Message="+HttpUtility.UrlEncode(message),true);
		}

		public AdminException(string message,string backUrl,string backUrl2)
		{			
			HttpContext.Current.Response.Redirect(Globals.GetWebPath(Config.AdminMessage)+"?Url="+HttpUtility.UrlEncode(backUrl)+"&Message="+HttpUtility.UrlEncode(message)+"&Location2="+HttpUtility.UrlEncode(backUrl2),true);
		}
	}
}
