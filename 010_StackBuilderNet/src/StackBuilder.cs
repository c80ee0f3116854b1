using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace StackBuilderNet
{
  // The COM class the host creates (ProgId StackBuilderNet.StackBuilder). Each member hands on to
  // DataLayer, which holds the session with the subscription web service.
  [ComVisible(true)]
  [Guid("A923752B-A9C1-48EF-A125-FC6639322F96")]
  [ClassInterface(ClassInterfaceType.None)]
  [ProgId("StackBuilderNet.StackBuilder")]
  public class StackBuilder : IStackBuilderNet
  {
    DataLayer m_DataLayer = new DataLayer();

    // Returns the name of the last log in result (DataLayerResult), "None" when none was tried.
    // ns and aa are not used here.
    public string ShowLogInDlg(string sVersion, int ns, string aa)
    {
      using (LogInDlg dlg = new LogInDlg(m_DataLayer, sVersion))
      {
        dlg.ShowDialog();
        return dlg.Result.ToString();
      }
    }

    // No key is kept or checked by this library: both stay refusing.
    public string UpdateKey()
    {
      return string.Empty;
    }

    public bool VerifyKey(string key)
    {
      return false;
    }

    public double CalculateArea(string skey, double a1, double a2, double a3)
    {
      return m_DataLayer.CalculateArea(skey, a1, a2, a3);
    }

    public bool CheckSubscription()
    {
      return m_DataLayer.CheckSubscription();
    }

    public int GetTotalHeight(int lTotalCu, int lTotalCore, int lTotalPrepreg, int lTotalSM, int lTotalSS, int lPlating)
    {
      return m_DataLayer.GetTotalHeight(lTotalCu, lTotalCore, lTotalPrepreg, lTotalSM, lTotalSS, lPlating);
    }

    public double GetCuArealPct(double dTotalLyrExtent, double dTotalCuArea)
    {
      return m_DataLayer.GetCuArealPct(dTotalLyrExtent, dTotalCuArea);
    }

    public string GetCsvFileStringFromDB(int nOption)
    {
      return m_DataLayer.GetCsvFileStringFromDB(nOption);
    }

    public int SaveCsvFileStringToDB(string strCsvFile)
    {
      return m_DataLayer.SaveCsvFileStringToDB(strCsvFile);
    }

    public void ShowWebManagerDlg()
    {
      using (WebManagerDlg dlg = new WebManagerDlg(m_DataLayer))
        dlg.ShowDialog();
    }

    // A changed service URL starts a new session against it.
    public void ShowSettingDlg()
    {
      using (SettingDlg dlg = new SettingDlg())
      {
        if (dlg.ShowDialog() == DialogResult.OK)
          m_DataLayer = new DataLayer();
      }
    }

    public void LogOut()
    {
      m_DataLayer.Logout();
    }

    public string GetUserName()
    {
      return m_DataLayer.CurrentUserInformation.UserName;
    }

    public int GetUserRole()
    {
      return m_DataLayer.CurrentUserInformation.UserRole;
    }

    public bool GetIsDemo()
    {
      return m_DataLayer.CurrentUserInformation.IsDemo;
    }

    public string GetUserLastName()
    {
      return m_DataLayer.CurrentUserInformation.LastName;
    }

    public string GetUserFirstName()
    {
      return m_DataLayer.CurrentUserInformation.FirstName;
    }

    public int GetDaysToExpire()
    {
      return m_DataLayer.CurrentUserInformation.DaysToExpire;
    }

    public Byte[] VerifyServer2(string sdata)
    {
      return m_DataLayer.VeryfyServer2(sdata);
    }
  }
}
