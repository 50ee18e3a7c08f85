// Stand-in for the ActiveX hosting of System.Windows.Forms.AxHost, which Mono lacks on Linux.
// Where Windows creates the COM control registered for the CLSID, this creates the class of
// this assembly whose Guid is that CLSID (SigIDpStandIn) and hands it to AttachInterfaces. It
// makes no native window and no event sink.
using System;
using System.Windows.Forms;

namespace SigIDpStubs
{
	public class AxHostStandIn : AxHost
	{
		private readonly Guid clsid;
		private object ocx;

		public AxHostStandIn(string clsid) : base(clsid)
		{
			this.clsid = new Guid(clsid);
		}

		/// <summary>
		/// Creating the control on the form activates it, once.
		/// </summary>
		protected override void CreateHandle()
		{
			if (ocx != null)
			{
				return;
			}
			foreach (Type type in typeof(AxHostStandIn).Assembly.GetTypes())
			{
				if (type.IsClass && type.GUID == clsid)
				{
					ocx = Activator.CreateInstance(type);
					AttachInterfaces();
					return;
				}
			}
		}

		public new object GetOcx()
		{
			return ocx;
		}

		protected override bool ProcessMnemonic(char charCode)
		{
			return false;
		}
	}
}
