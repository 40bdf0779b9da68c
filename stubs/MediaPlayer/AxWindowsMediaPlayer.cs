// Stand-in for the Windows Media Player ActiveX control (AxWMPLib / WMPLib), which has no
// COM host here. A plain Control with only the members the program calls: it remembers the
// URL, plays nothing and always reports that it is not playing. Nothing touches the window
// handle, so worker threads may set URL and call play/stop.
using System.ComponentModel;
using System.Windows.Forms;

namespace WMPLib
{
	public enum WMPPlayState
	{
		wmppsUndefined = 0,
		wmppsStopped = 1,
		wmppsPlaying = 3
	}
}

namespace AxWMPLib
{
	public class AxWindowsMediaPlayer : Control, ISupportInitialize
	{
		private volatile string url = "";
		private readonly PlayerControls controls = new PlayerControls();

		public string URL
		{
			get { return url; }
			set { url = value ?? ""; }
		}

		public PlayerControls Ctlcontrols
		{
			get { return controls; }
		}

		public WMPLib.WMPPlayState playState
		{
			get { return WMPLib.WMPPlayState.wmppsStopped; }
		}

		// The designers load a saved ActiveX state from resources; there is none to apply.
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AxHost.State OcxState { get; set; }

		public void BeginInit() { }

		public void EndInit() { }

		public class PlayerControls
		{
			public void play() { }

			public void stop() { }
		}
	}
}
