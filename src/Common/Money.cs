/*
 * Turns a decimal amount into uppercase Chinese currency wording, one digit at a time. It counts
 * runs of zeros so that a single zero character is written between nonzero digits. The string
 * overload parses the text first and returns an error text when parsing fails.
 */
using System;

namespace Library.Common
{

	/// <summary>
	/// Money 的摘要说明。
	/// </summary>
	public class Money
	{
		public Money()
		{
		}		
		/// <summary>
		/// 返回大写型的汉字金额
		/// </summary>
		/// <param name="num"></param>
		/// <returns></returns>
		public static string RmbUpExport(Decimal num)
		{     //转化为大写的金额
			string str1="零壹贰叁肆伍陆柒捌玖";            //0-9所对应的汉字
			string str2="萬仟佰拾亿仟佰拾萬仟佰拾圆角分"; //数字位所对应的汉字
			string str3="";    //从原num值中取出的值
			string str4="";    //数字的字符串形式
			string str5="";  //人民币大写金额形式
			int i,j;      //循环中使用的变量
			string temp="";    //循环中使用的，取 str1中的汉字
			string unit="";    //循环中使用的，取 str2中的一个字符
			int nzero=0;  //用来计算连续的零值是几个
         
			// Works in whole cents. The cast drops anything below a cent, so 1.239 becomes 123.
			// The sign is added back at the end.
			str4=((long)(Math.Abs(num)*100)).ToString();   //将 num 乘 100 并转换成字符串形式
			j=str4.Length;      //找出最高位

			if (j>15) 
			{
				return "溢出";
			}

			str2=str2.Substring(15-j);   //取出对应位数的str2的值。如：200.55 ,j为5所以str2=佰拾圆角分

			int ch1;     //数字的汉语读法中的一个字符
			//循环取出每一位需要转换的值
			for(i=0;i<j;i++)
			{
				str3=str4.Substring(i,1); //取出需转换的某一位的值
				ch1=Convert.ToInt32(str3);   //转换为数字来做运算

				// Positions j-3, j-7, j-11 and j-15 hold the yuan, ten-thousand, hundred-million
				// and top ten-thousand digits. These follow separate zero rules. Trace of 101.50:
				// str4 is 10150, and the loop yields 壹佰, then a skipped zero, then 零壹圆, 伍角, and a
				// trailing zero that adds 整.
				if (i!=(j-3)&&i!=(j-7)&&i!=(j-11)&&i!=(j-15))
				{   
					//当所取位数不为圆，千，万，亿，万亿上的数字时
					if(str3=="0") 
					{
						temp="";
						unit="";
						nzero=nzero+1;
					}
					else 
					{
						if (str3!="0"&&nzero!=0)  // 如：101.50 这样的情况
						{
							temp="零"+str1.Substring(ch1,1);
							unit=str2.Substring(i,1);
							nzero=0;
						}
						else
						{
							temp=str1.Substring(ch1,1);
							unit=str2.Substring(i,1);
							nzero=0;
						}
					}
				}
				else
				{   //该位是万亿，亿，万，圆，这些位数上的数字
					if (str3!="0"&&nzero!=0)
					{
						temp="零"+str1.Substring(ch1,1);
						unit=str2.Substring(i,1);
						nzero=0;
					}
					else
						if (str3!="0"&&nzero==0)
					{
						temp=str1.Substring(ch1,1);
						unit=str2.Substring(i,1);
						nzero=0;
					}
						else
						if (str3=="0"&&nzero>=3)
					{
						temp="";
						unit="";
						nzero=nzero+1;
					}
						else
						if (j>=11)
					{
						temp="";
						nzero=nzero+1;
					}
						else
					{
						temp="";
						unit=str2.Substring(i,1);
						nzero=nzero+1;
					}
				}

				if (i==(j-11)||i==(j-3))
				{   //如果该位是亿或圆，则必须写上
					unit=str2.Substring(i,1);
				}
				str5=str5+temp+unit;

				if (i==j-1&&str3=="0") 
				{   //最后一位（分）为0时，加上“整”
					str5=str5+'整';
				}
			}
			// Zero yields no digit text in the loop, so the result is replaced outright.
			if (num==0)
			{
				str5="零圆整";
			}
			if (num<0)
			{
				str5="负"+str5;
			}
			return str5;
		}
     
	 /// <summary>
	 /// 返回大写型的汉字金额
	 /// </summary>
	 /// <param name="numstr"></param>
	 /// <returns></returns>
		public static string RmbUpExport(string numstr)
		{
			// Any conversion failure, overflow included, returns the error text. A null string
			// converts to zero.
			try
			{				
				Decimal num=Convert.ToDecimal(numstr);  //将数字转换为十进制
				return RmbUpExport(num);
			}
			catch
			{				
				return "非数字形式！";
			}
		}
	}
}
