/*
 * Defines the COM-visible contract of the library: login and key operations, calculation and CSV
 * calls matching DataLayer's wrappers, and getters for the logged-in user's profile. Roles gives
 * the numeric values stored in UserInformation.UserRole.
 */
using System;
using System.Runtime.InteropServices;

namespace StackBuilderNet
{
  /// <summary>
  /// COM clients bind to this fixed GUID and to the member order, so changing either breaks
  /// existing callers.
  /// </summary>
  [ComVisible(true)]
  [Guid("0B8C35F1-036A-4DD7-B3E7-7DC68F026220")]
  public interface IStackBuilderNet
  {
    string ShowLogInDlg(string sVersion, int ns, string aa);
    string UpdateKey();
    double CalculateArea(string skey, double a1, double a2, double a3);
    bool VerifyKey(string key);
    bool CheckSubscription();
    int GetTotalHeight(int lTotalCu, int lTotalCore, int lTotalPrepreg, int lTotalSM, int lTotalSS, int lPlating);
    double GetCuArealPct(double dTotalLyrExtent, double dTotalCuArea);
    string GetCsvFileStringFromDB(int nOption);
    int SaveCsvFileStringToDB(string strCsvFile);
    void ShowWebManagerDlg();
    void ShowSettingDlg();

    void LogOut();

    string GetUserName();
    int GetUserRole();
    bool GetIsDemo();
    string GetUserLastName();
    string GetUserFirstName();
    int GetDaysToExpire();

    Byte[] VerifyServer2(string sdata);
  }
  /// <summary>
  /// These values are stored as ints; DataLayer sets (int)Roles.NONE before any login.
  /// </summary>
  internal enum Roles
  {
    NONE = 0,
    READER = 1,
    WRITER = 2,
    GROUPADMIN = 3
  }
}
