/*
 * Declares a sealed class whose only member is an empty public constructor.
 */
using MiroRex.Mail;

namespace MiroRex.PInvoke
{
	public sealed class Win32
	{
        public Win32()
        { 
            
        }
	}
}
