/*
 * Sends a user-typed activation code to the activation web service, along with the machine code,
 * verify and date strings held in public fields, and keeps the returned bytes in _bsigned.
 * btOK_Click checks the text box, calls ActivatePd through the system default proxy, and on an
 * HTTP protocol error tries once more with an empty proxy. A one-byte reply of 0x16 shows
 * WarnMAcitvation's localized message, while failed calls open frActivationWarn with the machine
 * code. Once the input passes its checks the form closes with DialogResult.OK whatever the service
 * returned, so _bsigned, not the dialog result, carries the outcome.
 */
using System;
using System.Data;
using System.Text;
using System.Windows.Forms;

namespace ObdeMex
{
	public partial class GCActivation : Form
	{
		public String _sActiveCode="";
		/// <summary>
		/// Not set by this form; it is passed to ActivatePd and shown in both warnings.
		/// </summary>
		public String _sMachinecode = "";
		public String _sVerify = "";
		public String _sEdate = "";
		/// <summary>
		/// Starts as one zero byte, so it is never null, and is replaced by the service reply.
		/// </summary>
		public Byte[] _bsigned = new Byte[1];
		public GCActivation()
		{
			InitializeComponent();
		}

		private void textBox1_TextChanged(object sender, EventArgs e)
		{

		}

		private void btCancel_Click(object sender, EventArgs e)
		{

		}
		/// <summary>
		/// Picks the message from the current thread culture's two-letter language code and falls
		/// back to English when none of the checked codes matches.
		/// </summary>
		private void WarnMAcitvation()
		{
			string sMessageForM = "We have detected you have multiple activations of our free trial.\nPlease contact sales@vendor.example to request a trial period extension with this code: " + _sMachinecode;

			System.Globalization.CultureInfo ci = System.Threading.Thread.CurrentThread.CurrentCulture;
			if (ci.TwoLetterISOLanguageName.ToUpper().Contains("ZH"))
			{
				sMessageForM = "我們已經檢測到你激活我們的免費試用多次。\n請用此代碼聯繫sales@vendor.example要求試用期延長：" + _sMachinecode;
			}
			if (ci.TwoLetterISOLanguageName.ToUpper().Contains("DE"))
			{
				sMessageForM = "Wir haben festgestellt, dass Sie mehrere Aktivierungen unsere kostenlose Testversion durchgeführt haben. \nBitte kontaktieren Sie sales@vendor.example um eine Probezeit Verlängerung mit dem Code anzufordern:"+ _sMachinecode;
			}
			if (ci.TwoLetterISOLanguageName.ToUpper().Contains("ES"))
			{
				sMessageForM = "Hemos detectado que usted tiene multiples activaciones de prueba gratis de nuestro software. \nPor favor contacte  sales@vendor.example para solicitar un periodo de extencion con este codigo:" + _sMachinecode;
			}

			if (ci.TwoLetterISOLanguageName.ToUpper().Contains("FR"))
			{
				sMessageForM = "Nous avons remarqué que vous activé plusieurs fois notre produit pour un essai gratuit.\nVeuillez nous contacter à l'adresse sales@vendor.example pour demander une extension de la période d'essai. Vous devez fournir le code suivant:"+ _sMachinecode;
			}
			if (ci.TwoLetterISOLanguageName.ToUpper().Contains("JA"))
			{
				sMessageForM = "お客様が、弊社の無料体験版の複数のアクティベーションをお持ちであることが検知されました。 \nsales@vendor.exampleにアクセスし、以下のコードを使用して体験版の試用期限の延長を要求してください :"+ _sMachinecode;
			}
			MessageBox.Show(sMessageForM, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
		}
		private void btOK_Click(object sender, EventArgs e)
		{
			try
			{
				// Empty or whitespace input warns and returns, leaving the dialog open for another
				// try.
				if (String.IsNullOrWhiteSpace(textBox1.Text))
				{
					var resxSizeTxt = new System.Resources.ResourceManager("ObdeMex.Resource1", typeof(ObdeMex.GCActivation).Assembly);
					// GetString gives null for a missing key, which brings in the built-in English
					// text.
					string sTitle = resxSizeTxt.GetString("rsInvalidCodeWarn");
					if (string.IsNullOrEmpty(sTitle))
					{
						sTitle = "Invalid activation code";
					}
					MessageBox.Show(sTitle, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
					return;
				}
				string strSInput=textBox1.Text.Trim();
				// The length test runs on the trimmed text, so " 1234567 " passes with 7
				// characters while "123456" is rejected.
				if (strSInput.Length<=6)
				{
					var resxtxt = new System.Resources.ResourceManager("ObdeMex.Resource1", typeof(ObdeMex.GCActivation).Assembly);
					string sTitle = resxtxt.GetString("rsInvalidCodeWarn");
					if (string.IsNullOrEmpty(sTitle))
					{
						sTitle = "Invalid activation code";
					}
					MessageBox.Show(sTitle, "Activation", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
					return;

				}
				// Reset at the end only when no exception escapes the inner try.
				Cursor.Current = Cursors.WaitCursor;
				_sActiveCode = strSInput;
					
				try
				{


					ObdeMex.WebReferenceAct.Service1 webService;

					// Create a new web service object
					webService = new ObdeMex.WebReferenceAct.Service1();

					// Get the default proxy server configuration for the web server
					System.Net.WebProxy DefaultProxy;
					DefaultProxy = System.Net.WebProxy.GetDefaultProxy();


					// Assign the default proxy credentials to
					// the web service 
					webService.Credentials = System.Net.CredentialCache.DefaultCredentials;

					// Assign the default proxy to the web service
					webService.Proxy = DefaultProxy;

					// The reply overwrites _bsigned before the single-byte check, so a 0x16 reply
					// stays in the field after the warning.
					_bsigned = webService.ActivatePd(_sActiveCode, _sMachinecode, _sVerify, _sEdate);
					int nSize=_bsigned.Length;
					if ((nSize==1)&&(_bsigned[0]==0x16))
					{
						WarnMAcitvation();

					}
				}

				catch (System.Net.WebException webExcp)
				{
					bool bExp = false;
					// Only a protocol error gets a second attempt; any other WebException status
					// goes straight to the warning form.
					if (webExcp.Status == System.Net.WebExceptionStatus.ProtocolError)
					{
						try
						{


							ObdeMex.WebReferenceAct.Service1 webService;

							// Create a new web service object
							webService = new ObdeMex.WebReferenceAct.Service1();

							// Create a new web proxy object
							System.Net.WebProxy DefaultProxy;
							// A WebProxy made with no address, replacing the default proxy used in
							// the first attempt.
							DefaultProxy = new System.Net.WebProxy();


							// Assign the default proxy credentials to
							// the web service 
							webService.Credentials = System.Net.CredentialCache.DefaultCredentials;

							// Assign the new proxy to the web service
							webService.Proxy = DefaultProxy;

							_bsigned = webService.ActivatePd(_sActiveCode, _sMachinecode, _sVerify, _sEdate);
						}
						catch (System.Net.WebException webExpp)
						{
							bExp = true;
							// If the failed retry has no response, this throws
							// NullReferenceException, which the outermost catch turns into the
							// warning form.
							int x = (int)((System.Net.HttpWebResponse)(webExpp.Response)).StatusCode;
						}

						catch (NullReferenceException)
						{
							frActivationWarn fractWarn = new frActivationWarn();
							fractWarn._sMachinecode = this._sMachinecode;
							fractWarn.ShowDialog(this);
						}

					}
					else
					{
						bExp = true;
					}
					if (bExp)
					{
						frActivationWarn fractWarn = new frActivationWarn();
						fractWarn._sMachinecode = this._sMachinecode;
						fractWarn.ShowDialog(this);
					}

				}

				catch (NullReferenceException)
				{
					frActivationWarn fractWarn = new frActivationWarn();
					fractWarn._sMachinecode = this._sMachinecode;
					fractWarn.ShowDialog(this);
				}
				catch (Exception)
				{

				}
				Cursor.Current = Cursors.Default;
			}
			catch (NullReferenceException)
			{
				frActivationWarn fractWarn = new frActivationWarn();
				fractWarn._sMachinecode = this._sMachinecode;
				fractWarn.ShowDialog(this);
			}
			// Reached after every handled outcome, successful or not.
			DialogResult = DialogResult.OK;
			Close();
		}
	}
}
