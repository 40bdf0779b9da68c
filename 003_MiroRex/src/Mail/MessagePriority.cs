namespace MiroRex.Mail
{
	/// <summary>
	/// The values are those of the X-Priority header.
	/// </summary>
	public enum MessagePriority
	{
		Highest = 1,
		High = 2,
		Normal = 3,
		Low = 4,
		Lowest = 5
	}
}
