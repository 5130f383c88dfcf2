namespace Library.UI
{
	/// <summary>
	/// 网页编辑器样式
	/// </summary>
	public enum WebEditorMode
	{
		 /// <summary>
		 /// Simplify is 0 and therefore the default WebEditorMode.
		 /// </summary>
		 Simplify,
		 Standard
	}
}
