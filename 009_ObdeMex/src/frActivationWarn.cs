using System;
using System.Windows.Forms;

namespace ObdeMex
{
	/// <summary>
	/// Shown by GCActivation when the activation server can't be reached or fails: it gives the
	/// machine code, so the user can ask for the activation by e-mail instead.
	/// </summary>
	public partial class frActivationWarn : Form
	{
		public String _sMachinecode = "";
		public frActivationWarn()
		{
			InitializeComponent();
		}

		private void frActivationWarn_Load(object sender, EventArgs e)
		{
			textBox1.Text = _sMachinecode;
		}
	}
}
