using System;
using System.Runtime.InteropServices;

namespace WeldeNor
{
	public partial class ELayerGroup : ILayerGroup, IDisposable
	{
		private string m_slg;

		/// <summary>
		/// Stores slg only when invalidate() passes, which requires an active job. Otherwise Text
		/// stays null.
		/// </summary>
		public ELayerGroup(string slg)
		{
			if (invalidate())
			{
				this.m_slg = slg;
			}
		}

		public ELayerGroup()
		{
		}

		private void Destroy()
		{
		}

		public virtual string Text
		{
			set
			{
				if (this.IsvalidateLgText(value))
				{
					this.m_slg = value;
				}
			}
			get
			{
				return this.m_slg;
			}
		}

		[return: MarshalAs(UnmanagedType.U1)]
		private bool invalidate()
		{
			if (string.Empty == null && !this.IsvalidateLgText(this.m_slg))
			{
				CamBridge.DisplayPIErrMsg("BAD_LAYER_GROUP : " + this.m_slg);
				GC.KeepAlive(this);
				return false;
			}
			// With no active job this returns false without showing any message.
			if (!CamBridge.HasActiveJob())
			{
				GC.KeepAlive(this);
				return false;
			}
			return true;
		}

		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			if (disposing)
			{
				this.Destroy();
			}
		}

		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
			GC.KeepAlive(this);
		}
	}
}
