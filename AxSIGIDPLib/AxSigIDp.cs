/*
 * Wraps a COM control so that WinForms code can call it through typed methods. Each public method
 * checks that the control's interface has been obtained and then forwards the call and its result
 * unchanged. AttachInterfaces fills the ocx field, and every wrapper depends on that field.
 * CreateSink and DetachSink register and remove an event sink object on the control's event
 * connection point.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
namespace AxSIGIDPLib
{
	//This class contains the wrapper code

	[System.Windows.Forms.AxHost.ClsidAttribute("{f79e8ea0-a08e-44b0-bb42-58fdb7e4b49d}")]
	[System.ComponentModel.DesignTimeVisibleAttribute(true)]
	public class AxSigIDp : SigIDpStubs.AxHostStandIn
	{
		/// <summary>
		/// Typed handle to the hosted control. It stays null until AttachInterfaces casts the
		/// result of GetOcx, and every public wrapper refuses to run while it is null.
		/// </summary>
		private SIGIDPLib._DSigIDp ocx = null;
		/// <summary>
		/// Created in CreateSink together with the cookie below. The cookie is what DetachSink
		/// later uses to disconnect the sink.
		/// </summary>
		private AxSigIDpEventMulticaster eventMulticaster;
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// The CLSID string passed here matches the ClsidAttribute on the class. AboutBox is
		/// registered as the about-box delegate so the base class can route about-box requests to
		/// it.
		/// </summary>
		public AxSigIDp() : base("f79e8ea0-a08e-44b0-bb42-58fdb7e4b49d")
		{
			SetAboutBoxDelegate(new System.Windows.Forms.AxHost.AboutBoxDelegate(AboutBox));
		}

		public virtual void AboutBox() 
		{
            // Every wrapper uses this guard: while ocx is null it throws
            // InvalidActiveXStateException, naming the method and the MethodInvoke kind.
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.AboutBox();
		}

		/// <summary>
		/// The control's return value is handed back as a plain object with no conversion, so the
		/// caller must cast it.
		/// </summary>
		public virtual object BmpBufferBytesLowRes()
		{
			if (ocx == null)
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpBufferBytesLowRes", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.BmpBufferBytesLowRes();
		}

		public virtual string GetLowResInclusionFilepath()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLowResInclusionFilepath", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
           return ocx.GetLowResInclusionFilepath();
		}

		public virtual void SetLowResInclusionFilepath(string filepath)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLowResInclusionFilepath", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.SetLowResInclusionFilepath(filepath);
		}

		public virtual bool GetLowResInclusion()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetLowResInclusion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
			return ocx.GetLowResInclusion();
		}

		public virtual void SetLowResInclusion(bool state)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetLowResInclusion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.SetLowResInclusion(state);
		}

		public virtual object BmpBufferBytes()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("BmpBufferBytes", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
			return ocx.BmpBufferBytes();
		}

		public virtual void SetDialogDelay(int milliseconds)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetDialogDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.SetDialogDelay(milliseconds);
		}

		/// <summary>
		/// The short status code from the control is passed through unchanged, and the wrapper does
		/// not interpret it.
		/// </summary>
		public virtual short InitDevice()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("InitDevice", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
			return ocx.InitDevice();
		}

		public virtual int GetDialogDelay()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetDialogDelay", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
			return ocx.GetDialogDelay();
		}

		/// <summary>
		/// The file path goes to the control exactly as given, with no checking here. The short
		/// result is returned untouched, and CreateJpg and CreateBmp behave the same way.
		/// </summary>
		public virtual short CreateTif(string filepath)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateTif", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
			return ocx.CreateTif(filepath);
		}

		public virtual short CreateJpg(string filepath)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateJpg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CreateJpg(filepath);
		}

		public virtual short CreateBmp(string filepath)
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CreateBmp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CreateBmp(filepath);
		}

		public virtual short CloseDevice()
		{
            if (ocx == null)
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CloseDevice", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.CloseDevice();
		}

		protected override void CreateSink()
		{
            // Any exception while building the sink or connecting it is swallowed. If that
            // happens, the cookie can stay null and events from the control are not delivered.
            try 
            {
                eventMulticaster = new AxSigIDpEventMulticaster(this);
                cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SIGIDPLib._DSigIDpEvents));
            } 
            catch (Exception) 
            {
            }
		}

		protected override void DetachSink()
		{
            try 
            {
				// If CreateSink failed, the cookie is null and the exception this causes is
				// swallowed as well.
				cookie.Disconnect();
			} 
            catch (Exception) 
            {
			}
		}

		protected override void AttachInterfaces()
		{
			try 
            {
				// If the cast or GetOcx fails, the exception is swallowed and ocx stays null.
				// Every later wrapper call then throws InvalidActiveXStateException instead.
				ocx = (SIGIDPLib._DSigIDp)GetOcx();
			} 
            catch (Exception) 
            {
			}
		}
	}

	/// <summary>
	/// Object registered on the control's event connection point as the implementation of
	/// _DSigIDpEvents. It keeps a reference to the owning wrapper.
	/// </summary>
	public class AxSigIDpEventMulticaster : SIGIDPLib._DSigIDpEvents 
	{	
		AxSigIDp parent;
		
		public AxSigIDpEventMulticaster(AxSigIDp parent)
		{
			this.parent = parent;
		}
	}
}
