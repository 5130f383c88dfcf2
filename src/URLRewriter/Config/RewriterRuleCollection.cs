/*
 * Serializable typed list of RewriterRule. It stores items through InnerList, which skips
 * CollectionBase's On-validation hooks.
 */
using System;
using System.Collections;

namespace Library.URLRewriter.Config
{
	[Serializable]
	public class RewriterRuleCollection : CollectionBase
	{
		public virtual void Add(RewriterRule r)
		{
			InnerList.Add(r); 
		}

		public RewriterRule this[int index]  
		{
			get { return (RewriterRule) InnerList[index]; }
			set { InnerList[index] = value; }
		}
	}
}
