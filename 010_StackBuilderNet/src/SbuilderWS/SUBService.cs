// The main half of the generated proxy (Reference.cs holds its completion delegates): the client
// class SUBService with the ten operations DataLayer calls, and the data type UserInformation.
// The service's SOAP namespace is not known; http://tempuri.org/ (the ASMX default) is used, and
// the URL comes from the setting StackBuilderNet_SbuilderWS_SUBService.
#pragma warning disable 1591

namespace StackBuilderNet.SbuilderWS {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17379")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="SUBServiceSoap", Namespace="http://tempuri.org/")]
    public partial class SUBService : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public SUBService() {
            this.Url = global::StackBuilderNet.Properties.Settings.Default.StackBuilderNet_SbuilderWS_SUBService;
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAuthorizationTicket2", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GetAuthorizationTicket2(string userName, string userPassword, int nOption) {
            object[] results = this.Invoke("GetAuthorizationTicket2", new object[] {
                        userName,
                        userPassword,
                        nOption});
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserInfo", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public UserInformation GetUserInfo(string ticket) {
            object[] results = this.Invoke("GetUserInfo", new object[] {
                        ticket});
            return ((UserInformation)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Logout", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void Logout(string ticket) {
            this.Invoke("Logout", new object[] {
                        ticket});
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Heartbeat", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public int Heartbeat(string ticket) {
            object[] results = this.Invoke("Heartbeat", new object[] {
                        ticket});
            return ((int)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HeartbeatSB", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] HeartbeatSB(string sdata) {
            object[] results = this.Invoke("HeartbeatSB", new object[] {
                        sdata});
            return ((byte[])(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCsvFileString", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GetCsvFileString(string ticket) {
            object[] results = this.Invoke("GetCsvFileString", new object[] {
                        ticket});
            return ((string)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveCsvFileString", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public int SaveCsvFileString(string ticket, string strCsvFile) {
            object[] results = this.Invoke("SaveCsvFileString", new object[] {
                        ticket,
                        strCsvFile});
            return ((int)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTotalHeight", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public int GetTotalHeight(string ticket, int lTotalCu, int lTotalCore, int lTotalPrepreg, int lTotalSM, int lTotalSS, int lPlating) {
            object[] results = this.Invoke("GetTotalHeight", new object[] {
                        ticket,
                        lTotalCu,
                        lTotalCore,
                        lTotalPrepreg,
                        lTotalSM,
                        lTotalSS,
                        lPlating});
            return ((int)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCuAreaPct", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public double GetCuAreaPct(string ticket, double dTotalLyrExtent, double dTotalCuArea) {
            object[] results = this.Invoke("GetCuAreaPct", new object[] {
                        ticket,
                        dTotalLyrExtent,
                        dTotalCuArea});
            return ((double)(results[0]));
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CalculateArea", RequestNamespace="http://tempuri.org/", ResponseNamespace="http://tempuri.org/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public double CalculateArea(string ticket, double a1, double a2, double a3, string skey) {
            object[] results = this.Invoke("CalculateArea", new object[] {
                        ticket,
                        a1,
                        a2,
                        a3,
                        skey});
            return ((double)(results[0]));
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.17379")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://tempuri.org/")]
    public partial class UserInformation {
        
        public int UserID { get; set; }
        
        public string UserName { get; set; }
        
        public string UserPassword { get; set; }
        
        public string FirstName { get; set; }
        
        public string LastName { get; set; }
        
        public string UserEmail { get; set; }
        
        public bool IsAccountLocked { get; set; }
        
        public string UserGroup { get; set; }
        
        public int UserRole { get; set; }
        
        public bool IsDemo { get; set; }
        
        public int DaysToExpire { get; set; }
        
        public string sVersion { get; set; }
    }
}
