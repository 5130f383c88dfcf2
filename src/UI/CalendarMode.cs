namespace Library.UI
{
	/// <summary>
	/// 年月型
	/// </summary>
	public enum  CalendarMode
	{
		/// <summary>
		/// Implicit values: Time is 0 and the default. Reordering changes both.
		/// </summary>
		Time,
		Standard
	}
}
