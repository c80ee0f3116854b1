using System;
using System.Windows.Forms;

namespace ObdeMex
{
	/// <summary>
	/// The licence notice of ShowGCForm type 3: trial (demo) or full licence, and either the days
	/// left or that a previous licence upload was found. It only informs; nothing is decided here.
	/// </summary>
	public partial class frmLicenseExpire : Form
	{
		public bool _bDemo = true;
		public int _nTage = 0;
		public bool _bIsPrevuep = false;
		public frmLicenseExpire()
		{
			InitializeComponent();
		}

		private void frmLicenseExpire_Load(object sender, EventArgs e)
		{
			string sKind = _bDemo ? "trial" : "licence";
			if (_bIsPrevuep)
			{
				label1.Text = "A previously uploaded " + sKind + " was found.";
			}
			else
			{
				label1.Text = "Your " + sKind + " expires in " + _nTage + " day(s).";
			}
		}
	}
}
