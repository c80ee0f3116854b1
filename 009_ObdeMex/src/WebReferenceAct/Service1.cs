#pragma warning disable 1591

namespace ObdeMex.WebReferenceAct {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="Service1Soap", Namespace="http://service.example/")]
    public class Service1 : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback HelloWorld2OperationCompleted;
        
        private System.Threading.SendOrPostCallback GCCustomerLoginOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddDemoUserOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddDemoUser2LocalOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddDemoUser2OperationCompleted;
        
        private System.Threading.SendOrPostCallback TestQueryOperationCompleted;
        
        private System.Threading.SendOrPostCallback ActivatePdOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public Service1() {
            this.Url = global::ObdeMex.Properties.Settings.Default.ObdeMex_WebReferenceAct_Service1;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event HelloWorld2CompletedEventHandler HelloWorld2Completed;
        
        public event GCCustomerLoginCompletedEventHandler GCCustomerLoginCompleted;
        
        public event AddDemoUserCompletedEventHandler AddDemoUserCompleted;
        
        public event AddDemoUser2LocalCompletedEventHandler AddDemoUser2LocalCompleted;
        
        public event AddDemoUser2CompletedEventHandler AddDemoUser2Completed;
        
        public event TestQueryCompletedEventHandler TestQueryCompleted;
        
        public event ActivatePdCompletedEventHandler ActivatePdCompleted;
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/HelloWorld2", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string HelloWorld2() {
            object[] results = this.Invoke("HelloWorld2", new object[0]);
            return ((string)(results[0]));
        }
        
        public void HelloWorld2Async() {
            this.HelloWorld2Async(null);
        }
        
        public void HelloWorld2Async(object userState) {
            if ((this.HelloWorld2OperationCompleted == null)) {
                this.HelloWorld2OperationCompleted = new System.Threading.SendOrPostCallback(this.OnHelloWorld2OperationCompleted);
            }
            this.InvokeAsync("HelloWorld2", new object[0], this.HelloWorld2OperationCompleted, userState);
        }
        
        private void OnHelloWorld2OperationCompleted(object arg) {
            if ((this.HelloWorld2Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.HelloWorld2Completed(this, new HelloWorld2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/GCCustomerLogin", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GCCustomerLogin(string sSerialNum, string sProduct) {
            object[] results = this.Invoke("GCCustomerLogin", new object[] {
                        sSerialNum,
                        sProduct});
            return ((string)(results[0]));
        }
        
        public void GCCustomerLoginAsync(string sSerialNum, string sProduct) {
            this.GCCustomerLoginAsync(sSerialNum, sProduct, null);
        }
        
        public void GCCustomerLoginAsync(string sSerialNum, string sProduct, object userState) {
            if ((this.GCCustomerLoginOperationCompleted == null)) {
                this.GCCustomerLoginOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGCCustomerLoginOperationCompleted);
            }
            this.InvokeAsync("GCCustomerLogin", new object[] {
                        sSerialNum,
                        sProduct}, this.GCCustomerLoginOperationCompleted, userState);
        }
        
        private void OnGCCustomerLoginOperationCompleted(object arg) {
            if ((this.GCCustomerLoginCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GCCustomerLoginCompleted(this, new GCCustomerLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/AddDemoUser", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string AddDemoUser(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest) {
            object[] results = this.Invoke("AddDemoUser", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest});
            return ((string)(results[0]));
        }
        
        public void AddDemoUserAsync(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest) {
            this.AddDemoUserAsync(UserFirst, UserLast, UserCompany, UserAddress, UserCity, StateID, ZipCode, CountryID, UserPhone, UserExt, UserEmail, Product, Region, IPs, ssTest, null);
        }
        
        public void AddDemoUserAsync(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, object userState) {
            if ((this.AddDemoUserOperationCompleted == null)) {
                this.AddDemoUserOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddDemoUserOperationCompleted);
            }
            this.InvokeAsync("AddDemoUser", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest}, this.AddDemoUserOperationCompleted, userState);
        }
        
        private void OnAddDemoUserOperationCompleted(object arg) {
            if ((this.AddDemoUserCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddDemoUserCompleted(this, new AddDemoUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/AddDemoUser2Local", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string AddDemoUser2Local(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName) {
            object[] results = this.Invoke("AddDemoUser2Local", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest,
                        CountryName});
            return ((string)(results[0]));
        }
        
        public void AddDemoUser2LocalAsync(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName) {
            this.AddDemoUser2LocalAsync(UserFirst, UserLast, UserCompany, UserAddress, UserCity, StateID, ZipCode, CountryID, UserPhone, UserExt, UserEmail, Product, Region, IPs, ssTest, CountryName, null);
        }
        
        public void AddDemoUser2LocalAsync(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName, object userState) {
            if ((this.AddDemoUser2LocalOperationCompleted == null)) {
                this.AddDemoUser2LocalOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddDemoUser2LocalOperationCompleted);
            }
            this.InvokeAsync("AddDemoUser2Local", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest,
                        CountryName}, this.AddDemoUser2LocalOperationCompleted, userState);
        }
        
        private void OnAddDemoUser2LocalOperationCompleted(object arg) {
            if ((this.AddDemoUser2LocalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddDemoUser2LocalCompleted(this, new AddDemoUser2LocalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/AddDemoUser2", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string AddDemoUser2(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName) {
            object[] results = this.Invoke("AddDemoUser2", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest,
                        CountryName});
            return ((string)(results[0]));
        }
        
        public void AddDemoUser2Async(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName) {
            this.AddDemoUser2Async(UserFirst, UserLast, UserCompany, UserAddress, UserCity, StateID, ZipCode, CountryID, UserPhone, UserExt, UserEmail, Product, Region, IPs, ssTest, CountryName, null);
        }
        
        public void AddDemoUser2Async(string UserFirst, string UserLast, string UserCompany, string UserAddress, string UserCity, string StateID, string ZipCode, string CountryID, string UserPhone, string UserExt, string UserEmail, string Product, string Region, string IPs, string ssTest, string CountryName, object userState) {
            if ((this.AddDemoUser2OperationCompleted == null)) {
                this.AddDemoUser2OperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddDemoUser2OperationCompleted);
            }
            this.InvokeAsync("AddDemoUser2", new object[] {
                        UserFirst,
                        UserLast,
                        UserCompany,
                        UserAddress,
                        UserCity,
                        StateID,
                        ZipCode,
                        CountryID,
                        UserPhone,
                        UserExt,
                        UserEmail,
                        Product,
                        Region,
                        IPs,
                        ssTest,
                        CountryName}, this.AddDemoUser2OperationCompleted, userState);
        }
        
        private void OnAddDemoUser2OperationCompleted(object arg) {
            if ((this.AddDemoUser2Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddDemoUser2Completed(this, new AddDemoUser2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/TestQuery", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] TestQuery(string sId, string sdata) {
            object[] results = this.Invoke("TestQuery", new object[] {
                        sId,
                        sdata});
            return ((byte[])(results[0]));
        }
        
        public void TestQueryAsync(string sId, string sdata) {
            this.TestQueryAsync(sId, sdata, null);
        }
        
        public void TestQueryAsync(string sId, string sdata, object userState) {
            if ((this.TestQueryOperationCompleted == null)) {
                this.TestQueryOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTestQueryOperationCompleted);
            }
            this.InvokeAsync("TestQuery", new object[] {
                        sId,
                        sdata}, this.TestQueryOperationCompleted, userState);
        }
        
        private void OnTestQueryOperationCompleted(object arg) {
            if ((this.TestQueryCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TestQueryCompleted(this, new TestQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://service.example/ActivatePd", RequestNamespace="http://service.example/", ResponseNamespace="http://service.example/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] ActivatePd(string sId, string sMachineCode, string sVerify, string sEdata) {
            object[] results = this.Invoke("ActivatePd", new object[] {
                        sId,
                        sMachineCode,
                        sVerify,
                        sEdata});
            return ((byte[])(results[0]));
        }
        
        public void ActivatePdAsync(string sId, string sMachineCode, string sVerify, string sEdata) {
            this.ActivatePdAsync(sId, sMachineCode, sVerify, sEdata, null);
        }
        
        public void ActivatePdAsync(string sId, string sMachineCode, string sVerify, string sEdata, object userState) {
            if ((this.ActivatePdOperationCompleted == null)) {
                this.ActivatePdOperationCompleted = new System.Threading.SendOrPostCallback(this.OnActivatePdOperationCompleted);
            }
            this.InvokeAsync("ActivatePd", new object[] {
                        sId,
                        sMachineCode,
                        sVerify,
                        sEdata}, this.ActivatePdOperationCompleted, userState);
        }
        
        private void OnActivatePdOperationCompleted(object arg) {
            if ((this.ActivatePdCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ActivatePdCompleted(this, new ActivatePdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }
}

#pragma warning restore 1591
