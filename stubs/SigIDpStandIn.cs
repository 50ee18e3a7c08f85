// Stand-in for the fingerprint pad's ActiveX control and for the pad itself, found by
// AxHostStandIn through the control's CLSID. The image file that SIGIDP_SENSOR_IMAGE names
// stands for the finger on the pad: the pad is connected while the variable is set, and each
// capture reads the file; a missing file or one that is no image means no finger, and the
// capture is canceled.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace SigIDpStubs
{
	[Guid("F79E8EA0-A08E-44B0-BB42-58FDB7E4B49D")]
	public class SigIDpStandIn : SIGIDPLib._DSigIDp
	{
		private const short Done = 0, NoDevice = -1, Saved = 1, Canceled = 2;

		private string sensorImage;
		private int dialogDelay = 2000;
		private bool lowResInclusion;
		private string lowResInclusionFilepath = "";
		private byte[] lowResBuffer = new byte[0];

		private bool PadOpen
		{
			get { return !string.IsNullOrEmpty(sensorImage); }
		}

		public short InitDevice()
		{
			sensorImage = Environment.GetEnvironmentVariable("SIGIDP_SENSOR_IMAGE");
			return PadOpen ? Done : NoDevice;
		}

		public short CloseDevice()
		{
			if (!PadOpen)
			{
				return NoDevice;
			}
			sensorImage = null;
			return Done;
		}

		public short CreateBmp(string filepath)
		{
			return Create(filepath, ImageFormat.Bmp, ".bmp");
		}

		public short CreateJpg(string filepath)
		{
			return Create(filepath, ImageFormat.Jpeg, ".jpg");
		}

		public short CreateTif(string filepath)
		{
			return Create(filepath, ImageFormat.Tiff, ".tif");
		}

		public object BmpBufferBytes()
		{
			using (Bitmap print = Capture())
			{
				if (print == null)
				{
					return new byte[0];
				}
				using (Bitmap lowRes = LowRes(print))
				{
					lowResBuffer = BmpBytes(lowRes);
				}
				return BmpBytes(print);
			}
		}

		public object BmpBufferBytesLowRes()
		{
			return lowResBuffer;
		}

		public int GetDialogDelay()
		{
			return dialogDelay;
		}

		public void SetDialogDelay(int milliseconds)
		{
			dialogDelay = milliseconds;
		}

		public bool GetLowResInclusion()
		{
			return lowResInclusion;
		}

		public void SetLowResInclusion(bool state)
		{
			lowResInclusion = state;
		}

		public string GetLowResInclusionFilepath()
		{
			return lowResInclusionFilepath;
		}

		public void SetLowResInclusionFilepath(string filepath)
		{
			lowResInclusionFilepath = filepath;
		}

		public void AboutBox()
		{
			MessageBox.Show("Stand-in for the fingerprint pad's ActiveX control.", "About");
		}

		private short Create(string filepath, ImageFormat format, string extension)
		{
			if (!PadOpen)
			{
				return NoDevice;
			}
			using (Bitmap print = Capture())
			{
				if (print == null)
				{
					return Canceled;
				}
				print.Save(filepath, format);
				if (lowResInclusion)
				{
					using (Bitmap lowRes = LowRes(print))
					{
						lowRes.Save(lowResInclusionFilepath + extension, format);
					}
				}
			}
			return Saved;
		}

		/// <summary>
		/// Reads the finger from the open pad; null when no pad is open or no finger is on it.
		/// </summary>
		private Bitmap Capture()
		{
			if (!PadOpen)
			{
				return null;
			}
			try
			{
				using (Image image = Image.FromFile(sensorImage))
				{
					return new Bitmap(image);
				}
			}
			catch (FileNotFoundException)
			{
				return null;
			}
			catch (OutOfMemoryException)
			{
				// GDI+ reports a file that is no image this way.
				return null;
			}
		}

		private static Bitmap LowRes(Bitmap print)
		{
			return new Bitmap(print, print.Width / 2, print.Height / 2);
		}

		private static byte[] BmpBytes(Bitmap bitmap)
		{
			using (MemoryStream stream = new MemoryStream())
			{
				bitmap.Save(stream, ImageFormat.Bmp);
				return stream.ToArray();
			}
		}
	}
}
