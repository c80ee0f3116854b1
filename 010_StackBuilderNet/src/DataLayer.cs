/*
 * Wraps the SOAP client SUBService in a ticket-based session. Login stores the user's name and
 * password in CurrentUserInformation, gets a ticket through GetAuthorizationTicket, and then fills
 * the rest of CurrentUserInformation from GetUserInfo. Every later service call passes the shared
 * m_Ticket, so Login has to succeed first or those calls run without a valid ticket. When a call
 * returns its failure value, the wrapper runs CheckSubscription, which may fetch a fresh ticket
 * with the stored credentials, and then retries once. Service exceptions become DataLayerResult
 * values through HandleException, except in Logout and the two HeartbeatSB methods, where they
 * reach the caller.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using StackBuilderNet.SbuilderWS;
namespace StackBuilderNet
{
  /// <summary>
  /// Outcome codes for login and service calls, numbered from None = 0, so Success is 1 and
  /// AuthenticationFailure is 5; SaveCsvFileStringToDB returns some of these as plain ints.
  /// </summary>
  public enum DataLayerResult
  {
    None = 0,
    Success,
    ServiceFailure,
    UnknownFailure,
    ConnectionFailure,
    AuthenticationFailure,
    ExceedLicenseLimit,
    DemoLiccenseExpire,
    AccountNotApproved
  }

  public class DataLayer
  {
    /// <summary>
    /// Session ticket from the service. It is null before any ticket request and after one that
    /// threw; after a rejected login it holds the sentinel string the service returned.
    /// </summary>
    string m_Ticket;
    const int c_wsTimeout = 120000; // 2 minutes
    public bool m_AsyncHistoryResult = false;
    public bool m_AsyncTasksResult = false;
    /// <summary>
    /// Holds both the credentials that CheckSubscription reuses to renew the ticket and the profile
    /// that Login copies in.
    /// </summary>
    public UserInformation CurrentUserInformation = new UserInformation();
    SUBService SbuilderWS = new SUBService();
    public string m_sver = string.Empty;
    public string m_sloginTicket = string.Empty;

    /// <summary>
    /// UserID and DaysToExpire of -1, IsDemo true and role NONE describe the state before a
    /// successful login; the timeout applies to every synchronous call made through the client.
    /// </summary>
    public DataLayer()
    {
      CurrentUserInformation.UserID = -1;
      CurrentUserInformation.UserEmail = string.Empty;
      CurrentUserInformation.FirstName = string.Empty;
      CurrentUserInformation.LastName = string.Empty;
      CurrentUserInformation.UserName = string.Empty;
      CurrentUserInformation.UserPassword = string.Empty;
      CurrentUserInformation.DaysToExpire = -1;
      CurrentUserInformation.IsDemo = true;
      CurrentUserInformation.UserRole = (int)Roles.NONE;
      CurrentUserInformation.sVersion = string.Empty;
      SbuilderWS.Timeout = c_wsTimeout;
    }

    public string GetTicket()
    {
      return m_Ticket;
    }

    public DataLayerResult Login(string userName, string userPassword)
    {
      // The credentials are stored before the ticket request because GetAuthorizationTicket reads
      // them from CurrentUserInformation; they stay stored even when the login fails.
      CurrentUserInformation.UserName = userName;
      CurrentUserInformation.UserPassword = userPassword;
      DataLayerResult res = GetAuthorizationTicket();
      if (res == DataLayerResult.Success)
      {
        UserInformation webUserInformation;
        try
        {
          webUserInformation = SbuilderWS.GetUserInfo(m_Ticket);
        }
        catch (Exception ex)
        {
          return HandleException(ex);
        }

        // A ticket was issued but no profile came back; this is reported as an authentication
        // failure, and m_Ticket keeps the issued ticket.
        if (webUserInformation == null)
          return DataLayerResult.AuthenticationFailure;

        CurrentUserInformation.UserPassword = userPassword;
        CurrentUserInformation.UserID = webUserInformation.UserID;
        CurrentUserInformation.UserName = webUserInformation.UserName;
        CurrentUserInformation.FirstName = webUserInformation.FirstName;
        CurrentUserInformation.LastName = webUserInformation.LastName;
        CurrentUserInformation.UserEmail = webUserInformation.UserEmail;
        CurrentUserInformation.IsAccountLocked = webUserInformation.IsAccountLocked;
        CurrentUserInformation.UserGroup = webUserInformation.UserGroup;
        CurrentUserInformation.UserRole = webUserInformation.UserRole;
        CurrentUserInformation.IsDemo = webUserInformation.IsDemo;
        CurrentUserInformation.DaysToExpire = webUserInformation.DaysToExpire;
        CurrentUserInformation.sVersion = webUserInformation.sVersion;
        return DataLayerResult.Success;
      }
      else
        return res;
    }

    public void Logout()
    {
      // Sends the ticket only if one exists; it does not reset m_Ticket or CurrentUserInformation
      // afterwards.
      if (m_Ticket != null)
        SbuilderWS.Logout(m_Ticket);
    }

    /// <summary>
    /// Requests a ticket and translates the reply: "-1" gives AccountNotApproved, "-2"
    /// ExceedLicenseLimit, "-3" DemoLiccenseExpire and null AuthenticationFailure, while any other
    /// string counts as a valid ticket; in every case the reply replaces m_Ticket.
    /// </summary>
    DataLayerResult GetAuthorizationTicket()
    {
      try
      {
        m_Ticket = SbuilderWS.GetAuthorizationTicket2(
          CurrentUserInformation.UserName,
          CurrentUserInformation.UserPassword, 0);
      }
      catch (Exception ex)
      {
        // Clearing the ticket means Logout skips the service call after a transport or SOAP error.
        m_Ticket = null;
        return HandleException(ex);
      }
      if (m_Ticket == "-1")
        return DataLayerResult.AccountNotApproved;
      else if (m_Ticket == "-2")
        return DataLayerResult.ExceedLicenseLimit;
      else if (m_Ticket == "-3")
        return DataLayerResult.DemoLiccenseExpire;
      else if (m_Ticket == null)
        return DataLayerResult.AuthenticationFailure;
      return DataLayerResult.Success;
    }

    /// <summary>
    /// A Heartbeat reply of 0 is taken as a dead ticket and triggers one renewal; any other value
    /// counts as a live subscription. For example, if the renewal returns "-2", the method yields
    /// false and m_Ticket is left as "-2".
    /// </summary>
    public bool CheckSubscription()
    {
      bool bres = false;
      int nres = 0;
      try
      {
        nres = SbuilderWS.Heartbeat(m_Ticket);
      }
      catch (Exception ex)
      {
        HandleException(ex);
        return false;
      }

      if (nres == 0)
      {
        try
        {
          DataLayerResult ticketres = GetAuthorizationTicket();
          if (ticketres != DataLayerResult.Success)
          {
            bres = false;
          }
          else
          {
            bres = true;
          }
        }
        catch (Exception ex)
        {
          string res = ex.Message;
          bres = false;
        }
      }
      else
        bres = true;

      return bres;
    }

    /// <summary>
    /// Returns the raw HeartbeatSB reply without checking it.
    /// </summary>
    public Byte[] VeryfyServer2(string sdata)
    {
      Byte[] sres = SbuilderWS.HeartbeatSB(sdata);
      return sres;
    }

    /// <summary>
    /// Treats the HeartbeatSB reply as an RSA signature over sdata, checks it with the embedded
    /// public key, and writes the outcome to the console.
    /// </summary>
    public bool VeryfyServer(string sdata)
    {
      Byte[] sres = SbuilderWS.HeartbeatSB(sdata);

      Byte[] key = { /* RSA public key blob placeholder */ };

      RSACryptoServiceProvider rsa = new RSACryptoServiceProvider(512);
      rsa.ImportCspBlob(key);
      SHA1 sha = new SHA1CryptoServiceProvider();
      string strData = sdata;
      ASCIIEncoding encoding = new ASCIIEncoding();
      // ASCII encoding turns each non-ASCII character into '?', so the check passes only if the
      // signed bytes were encoded the same way.
      byte[] messageBytes = encoding.GetBytes (strData);

      // VerifyData hashes messageBytes with SHA-1 and checks sres against that hash using the
      // imported key.
      bool signedOK = rsa.VerifyData(
         messageBytes, sha, sres);

      if (signedOK)
      {
        Console.WriteLine(
           "Signature verified by RSACryptoServiceProvider OK");
      }
      else
      {
        Console.WriteLine(
        "Signature verification by RSACryptoServiceProvider failed");
      }

      Console.WriteLine();
      return signedOK;
    }

    /// <summary>
    /// An empty string means failure; it is returned unchanged after the single CheckSubscription
    /// retry, and also on any exception.
    /// </summary>
    public string GetCsvFileStringFromDB(int nOption)
    {
      string sres = "";
      try
      {
        sres = SbuilderWS.GetCsvFileString(m_Ticket);
        if (sres == "")
        {
          if (CheckSubscription())
          {
            sres = SbuilderWS.GetCsvFileString(m_Ticket);
          }
          if (sres == "")
          {
            return sres;
          }
        }
      }
      catch (Exception ex)
      {
        HandleException(ex);
        return sres;
      }

      return sres;
    }

    public int SaveCsvFileStringToDB(string strCsvFile)
    {
      int nres = 0;
      try
      {
        nres = SbuilderWS.SaveCsvFileString(m_Ticket, strCsvFile);
        // The service returns 0 for a saved file; a nonzero reply is retried once, and a second
        // nonzero reply becomes 5, so the service's own code is not passed on.
        if (nres != 0)
        {
          if (CheckSubscription())
          {
            nres = SbuilderWS.SaveCsvFileString(m_Ticket, strCsvFile);
          }
          if(nres != 0)
            return 5;
        }
      }
      catch (Exception ex)
      {
        // On an exception the DataLayerResult is returned as an int: 2 for SOAP errors, 4 for
        // connection errors and 3 for anything else.
        return (int)HandleException(ex);
      }

      return nres;
    }

    /// <summary>
    /// A negative reply means failure. After one retry the service's own negative value is passed
    /// through, while an exception yields -1.
    /// </summary>
    public int GetTotalHeight(int lTotalCu, int lTotalCore, int lTotalPrepreg, int lTotalSM, int lTotalSS, int lPlating)
    {
      int nres = -1;
      try
      {
        nres = SbuilderWS.GetTotalHeight(m_Ticket, lTotalCu, lTotalCore, lTotalPrepreg, lTotalSM, lTotalSS, lPlating);
        if (nres < 0)
        {
          if (CheckSubscription())
          {
            nres = SbuilderWS.GetTotalHeight(m_Ticket, lTotalCu, lTotalCore, lTotalPrepreg, lTotalSM, lTotalSS, lPlating);
          }
          if (nres < 0)
          {
            return nres;
          }
        }
      }
      catch (Exception ex)
      {
        HandleException(ex);
        nres = -1;
        return nres;
      }

      return nres;
    }

    /// <summary>
    /// Uses the same retry scheme with doubles: a negative percentage triggers one
    /// CheckSubscription and a retry, and any exception returns -1.
    /// </summary>
    public double GetCuArealPct(double dTotalLyrExtent, double dTotalCuArea)
    {
      double dres = -1;
      try
      {
        dres = SbuilderWS.GetCuAreaPct(m_Ticket, dTotalLyrExtent, dTotalCuArea);
        if (dres < 0)
        {
          if (CheckSubscription())
          {
            dres = SbuilderWS.GetCuAreaPct(m_Ticket, dTotalLyrExtent, dTotalCuArea);
          }
          if (dres < 0)
          {
            return dres;
          }
        }
      }
      catch (Exception ex)
      {
        HandleException(ex);
        dres = -1;
        return dres;
      }

      return dres;
    }

    public double CalculateArea(string skey, double a1, double a2, double a3)
    {
      double dres = -1;
      try
      {
        // The service takes skey as its last argument, after a1 to a3.
        dres = SbuilderWS.CalculateArea(m_Ticket, a1, a2, a3, skey);
        if (dres < 0)
        {
          if (CheckSubscription())
          {
            dres = SbuilderWS.CalculateArea(m_Ticket, a1, a2, a3, skey);
          }
          if (dres < 0)
          {
            return dres;
          }
        }
      }
      catch (Exception ex)
      {
        HandleException(ex);
        dres = -1;
        return dres;
      }

      return dres;
    }

    /// <summary>
    /// A call that runs past c_wsTimeout surfaces as a WebException and so maps to
    /// ConnectionFailure; every exception type not checked here becomes UnknownFailure.
    /// </summary>
    DataLayerResult HandleException(Exception ex)
    {
      if (ex is System.Net.WebException)
        return DataLayerResult.ConnectionFailure;
      else if (ex is System.Web.Services.Protocols.SoapException)
        return DataLayerResult.ServiceFailure;
      return DataLayerResult.UnknownFailure;
    }
  }
}
