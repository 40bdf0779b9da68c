/*
 * Names the three recipient kinds, To, Bcc and Cc, with fixed numeric values.
 */
namespace MiroRex.Mail
{
	internal enum AddressType
	{
		To = 0,
		Bcc = 1,
		Cc = 2
	}
}
