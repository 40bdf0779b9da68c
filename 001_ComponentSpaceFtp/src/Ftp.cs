/*
 * Writes timestamped diagnostic lines to System.Diagnostics.Trace, but only while the
 * BooleanSwitch is enabled; the other classes log through the static Trace method.
 */
using System;
using System.Diagnostics;

namespace ComponentSpace.Ftp
{
	/// <summary>
	/// Ftp class.
	/// </summary>
	class Ftp
	{
        private const string productName = "FTP";

        // Define a trace switch for tracing the components.
        private static BooleanSwitch traceSwitch = new BooleanSwitch("ComponentSpace.Ftp", productName + " Class Library");

		public static void ShowNagDialog()
		{
		}

        public static bool TraceEnabled
        {
            get {return traceSwitch.Enabled;}
        }

        public static void Trace(string text)
        {
            if (TraceEnabled)
            {
                System.Text.StringBuilder stringBuilder = new System.Text.StringBuilder();

                // "T" is the current culture's long time pattern, for example 14:05:09.
                stringBuilder.Append(DateTime.Now.ToString("T"));
                stringBuilder.Append(": ");
                stringBuilder.Append(text);

                string fullText = stringBuilder.ToString();

                if (traceSwitch.Enabled)
                {
                    System.Diagnostics.Trace.WriteLine(fullText);
                    // Flushing after each line keeps output from being lost if the process ends
                    // abruptly.
                    System.Diagnostics.Trace.Flush();
                }
            }
        }
    }
}
