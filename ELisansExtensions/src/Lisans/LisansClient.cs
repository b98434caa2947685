namespace ELisansExtensions.Lisans {
    using System.Diagnostics;
    using System;
    using System.ServiceModel;
    using System.ComponentModel;
    using ELisansController;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class LisansClient : System.ServiceModel.ClientBase<ILisans>, ILisans {
        /// <remarks/>
        public event System.EventHandler<ActivateLicenseCompletedEventArgs> ActivateLicenseCompleted;
        /// <remarks/>
        public event System.EventHandler<GetLicenseInformationCompletedEventArgs> GetLicenseInformationCompleted;
        /// <remarks/>
        public event System.EventHandler<LicenseRevocationCompletedEventArgs> LicenseRevocationCompleted;
        /// <remarks/>
        public event System.EventHandler<GetUpdateInformationCompletedEventArgs> GetUpdateInformationCompleted;
        /// <remarks/>
        public event System.EventHandler<LoadMenuListCompletedEventArgs> LoadMenuListCompleted;
        /// <remarks/>
        public event System.EventHandler<MessagesTestCompletedEventArgs> MessagesTestCompleted;
        /// <remarks/>
        public LisansClient() {
        }
        /// <remarks/>
        public LisansClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        /// <remarks/>
        public LisansClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        /// <remarks/>
        public LisansClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        /// <remarks/>
        public LisansClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /// <remarks/>
        public ELisansController.LicenseStatus ActivateLicense(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName) {
            return base.Channel.ActivateLicense(licenseCode, licensePass, info, productName);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginActivateLicense(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginActivateLicense(licenseCode, licensePass, info, productName, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public ELisansController.LicenseStatus EndActivateLicense(System.IAsyncResult result) {
            return base.Channel.EndActivateLicense(result);
        }
        
        private System.IAsyncResult OnBeginActivateLicense(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string licenseCode = ((string)(inValues[0]));
            string licensePass = ((string)(inValues[1]));
            ELisansController.HwInfo info = ((ELisansController.HwInfo)(inValues[2]));
            ELisansController.ProductName productName = ((ELisansController.ProductName)(inValues[3]));
            return this.BeginActivateLicense(licenseCode, licensePass, info, productName, callback, asyncState);
        }
        
        private object[] OnEndActivateLicense(System.IAsyncResult result) {
            ELisansController.LicenseStatus retVal = this.EndActivateLicense(result);
            return new object[] {
                    retVal};
        }
        
        private void OnActivateLicenseCompleted(object state) {
            if ((this.ActivateLicenseCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ActivateLicenseCompleted(this, new ActivateLicenseCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void ActivateLicenseAsync(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName) {
            this.ActivateLicenseAsync(licenseCode, licensePass, info, productName, null);
        }

		private BeginOperationDelegate onBeginActivateLicenseDelegate;
		
		private EndOperationDelegate onEndActivateLicenseDelegate;
		
		private System.Threading.SendOrPostCallback onActivateLicenseCompletedDelegate;

        /// <remarks/>
        public void ActivateLicenseAsync(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName, object userState) {
            if ((this.onBeginActivateLicenseDelegate == null)) {
                this.onBeginActivateLicenseDelegate = new BeginOperationDelegate(this.OnBeginActivateLicense);
            }
            if ((this.onEndActivateLicenseDelegate == null)) {
                this.onEndActivateLicenseDelegate = new EndOperationDelegate(this.OnEndActivateLicense);
            }
            if ((this.onActivateLicenseCompletedDelegate == null)) {
                this.onActivateLicenseCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnActivateLicenseCompleted);
            }
            base.InvokeAsync(this.onBeginActivateLicenseDelegate, new object[] {
                        licenseCode,
                        licensePass,
                        info,
                        productName}, this.onEndActivateLicenseDelegate, this.onActivateLicenseCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public ELisansController.LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref ELisansController.LicenseInfo licenseInformation) {
            return base.Channel.GetLicenseInformation(licenseCode, licensePass, machineName, ref licenseInformation);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetLicenseInformation(string licenseCode, string licensePass, string machineName, ref ELisansController.LicenseInfo licenseInformation, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetLicenseInformation(licenseCode, licensePass, machineName, ref licenseInformation, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public ELisansController.LicenseStatus EndGetLicenseInformation(ref ELisansController.LicenseInfo licenseInformation, System.IAsyncResult result) {
            return base.Channel.EndGetLicenseInformation(ref licenseInformation, result);
        }
        
        private System.IAsyncResult OnBeginGetLicenseInformation(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string licenseCode = ((string)(inValues[0]));
            string licensePass = ((string)(inValues[1]));
            string machineName = ((string)(inValues[2]));
            ELisansController.LicenseInfo licenseInformation = ((ELisansController.LicenseInfo)(inValues[3]));
            return this.BeginGetLicenseInformation(licenseCode, licensePass, machineName, ref licenseInformation, callback, asyncState);
        }
        
        private object[] OnEndGetLicenseInformation(System.IAsyncResult result) {
            ELisansController.LicenseInfo licenseInformation = this.GetDefaultValueForInitialization<ELisansController.LicenseInfo>();
            ELisansController.LicenseStatus retVal = this.EndGetLicenseInformation(ref licenseInformation, result);
            return new object[] {
                    licenseInformation,
                    retVal};
        }
        
        private void OnGetLicenseInformationCompleted(object state) {
            if ((this.GetLicenseInformationCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetLicenseInformationCompleted(this, new GetLicenseInformationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetLicenseInformationAsync(string licenseCode, string licensePass, string machineName, ELisansController.LicenseInfo licenseInformation) {
            this.GetLicenseInformationAsync(licenseCode, licensePass, machineName, licenseInformation, null);
        }

		private BeginOperationDelegate onBeginGetLicenseInformationDelegate;
		
		private EndOperationDelegate onEndGetLicenseInformationDelegate;
		
		private System.Threading.SendOrPostCallback onGetLicenseInformationCompletedDelegate;

        /// <remarks/>
        public void GetLicenseInformationAsync(string licenseCode, string licensePass, string machineName, ELisansController.LicenseInfo licenseInformation, object userState) {
            if ((this.onBeginGetLicenseInformationDelegate == null)) {
                this.onBeginGetLicenseInformationDelegate = new BeginOperationDelegate(this.OnBeginGetLicenseInformation);
            }
            if ((this.onEndGetLicenseInformationDelegate == null)) {
                this.onEndGetLicenseInformationDelegate = new EndOperationDelegate(this.OnEndGetLicenseInformation);
            }
            if ((this.onGetLicenseInformationCompletedDelegate == null)) {
                this.onGetLicenseInformationCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetLicenseInformationCompleted);
            }
            base.InvokeAsync(this.onBeginGetLicenseInformationDelegate, new object[] {
                        licenseCode,
                        licensePass,
                        machineName,
                        licenseInformation}, this.onEndGetLicenseInformationDelegate, this.onGetLicenseInformationCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public bool LicenseRevocation(string licenseCode, string licensePass, ELisansController.HwInfo volInfo) {
            return base.Channel.LicenseRevocation(licenseCode, licensePass, volInfo);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLicenseRevocation(string licenseCode, string licensePass, ELisansController.HwInfo volInfo, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLicenseRevocation(licenseCode, licensePass, volInfo, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public bool EndLicenseRevocation(System.IAsyncResult result) {
            return base.Channel.EndLicenseRevocation(result);
        }
        
        private System.IAsyncResult OnBeginLicenseRevocation(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string licenseCode = ((string)(inValues[0]));
            string licensePass = ((string)(inValues[1]));
            ELisansController.HwInfo volInfo = ((ELisansController.HwInfo)(inValues[2]));
            return this.BeginLicenseRevocation(licenseCode, licensePass, volInfo, callback, asyncState);
        }
        
        private object[] OnEndLicenseRevocation(System.IAsyncResult result) {
            bool retVal = this.EndLicenseRevocation(result);
            return new object[] {
                    retVal};
        }
        
        private void OnLicenseRevocationCompleted(object state) {
            if ((this.LicenseRevocationCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LicenseRevocationCompleted(this, new LicenseRevocationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LicenseRevocationAsync(string licenseCode, string licensePass, ELisansController.HwInfo volInfo) {
            this.LicenseRevocationAsync(licenseCode, licensePass, volInfo, null);
        }

		private BeginOperationDelegate onBeginLicenseRevocationDelegate;
		
		private EndOperationDelegate onEndLicenseRevocationDelegate;
		
		private System.Threading.SendOrPostCallback onLicenseRevocationCompletedDelegate;

        /// <remarks/>
        public void LicenseRevocationAsync(string licenseCode, string licensePass, ELisansController.HwInfo volInfo, object userState) {
            if ((this.onBeginLicenseRevocationDelegate == null)) {
                this.onBeginLicenseRevocationDelegate = new BeginOperationDelegate(this.OnBeginLicenseRevocation);
            }
            if ((this.onEndLicenseRevocationDelegate == null)) {
                this.onEndLicenseRevocationDelegate = new EndOperationDelegate(this.OnEndLicenseRevocation);
            }
            if ((this.onLicenseRevocationCompletedDelegate == null)) {
                this.onLicenseRevocationCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLicenseRevocationCompleted);
            }
            base.InvokeAsync(this.onBeginLicenseRevocationDelegate, new object[] {
                        licenseCode,
                        licensePass,
                        volInfo}, this.onEndLicenseRevocationDelegate, this.onLicenseRevocationCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public ELisansController.UpdateStatus GetUpdateInformation(string licenseCode, string licensePass, ELisansController.ProductName productName, ref ELisansController.UpdateInfo updateInformation) {
            return base.Channel.GetUpdateInformation(licenseCode, licensePass, productName, ref updateInformation);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginGetUpdateInformation(string licenseCode, string licensePass, ELisansController.ProductName productName, ref ELisansController.UpdateInfo updateInformation, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUpdateInformation(licenseCode, licensePass, productName, ref updateInformation, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public ELisansController.UpdateStatus EndGetUpdateInformation(ref ELisansController.UpdateInfo updateInformation, System.IAsyncResult result) {
            return base.Channel.EndGetUpdateInformation(ref updateInformation, result);
        }
        
        private System.IAsyncResult OnBeginGetUpdateInformation(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string licenseCode = ((string)(inValues[0]));
            string licensePass = ((string)(inValues[1]));
            ELisansController.ProductName productName = ((ELisansController.ProductName)(inValues[2]));
            ELisansController.UpdateInfo updateInformation = ((ELisansController.UpdateInfo)(inValues[3]));
            return this.BeginGetUpdateInformation(licenseCode, licensePass, productName, ref updateInformation, callback, asyncState);
        }
        
        private object[] OnEndGetUpdateInformation(System.IAsyncResult result) {
            ELisansController.UpdateInfo updateInformation = this.GetDefaultValueForInitialization<ELisansController.UpdateInfo>();
            ELisansController.UpdateStatus retVal = this.EndGetUpdateInformation(ref updateInformation, result);
            return new object[] {
                    updateInformation,
                    retVal};
        }
        
        private void OnGetUpdateInformationCompleted(object state) {
            if ((this.GetUpdateInformationCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetUpdateInformationCompleted(this, new GetUpdateInformationCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void GetUpdateInformationAsync(string licenseCode, string licensePass, ELisansController.ProductName productName, ELisansController.UpdateInfo updateInformation) {
            this.GetUpdateInformationAsync(licenseCode, licensePass, productName, updateInformation, null);
        }

		private BeginOperationDelegate onBeginGetUpdateInformationDelegate;
		
		private EndOperationDelegate onEndGetUpdateInformationDelegate;
		
		private System.Threading.SendOrPostCallback onGetUpdateInformationCompletedDelegate;

        /// <remarks/>
        public void GetUpdateInformationAsync(string licenseCode, string licensePass, ELisansController.ProductName productName, ELisansController.UpdateInfo updateInformation, object userState) {
            if ((this.onBeginGetUpdateInformationDelegate == null)) {
                this.onBeginGetUpdateInformationDelegate = new BeginOperationDelegate(this.OnBeginGetUpdateInformation);
            }
            if ((this.onEndGetUpdateInformationDelegate == null)) {
                this.onEndGetUpdateInformationDelegate = new EndOperationDelegate(this.OnEndGetUpdateInformation);
            }
            if ((this.onGetUpdateInformationCompletedDelegate == null)) {
                this.onGetUpdateInformationCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUpdateInformationCompleted);
            }
            base.InvokeAsync(this.onBeginGetUpdateInformationDelegate, new object[] {
                        licenseCode,
                        licensePass,
                        productName,
                        updateInformation}, this.onEndGetUpdateInformationDelegate, this.onGetUpdateInformationCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public bool LoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ELisansController.ProductName productName) {
            return base.Channel.LoadMenuList(licenseCode, licensePass, volumeMd5, ref menuList, productName);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginLoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ELisansController.ProductName productName, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLoadMenuList(licenseCode, licensePass, volumeMd5, ref menuList, productName, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public bool EndLoadMenuList(ref string menuList, System.IAsyncResult result) {
            return base.Channel.EndLoadMenuList(ref menuList, result);
        }
        
        private System.IAsyncResult OnBeginLoadMenuList(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string licenseCode = ((string)(inValues[0]));
            string licensePass = ((string)(inValues[1]));
            string volumeMd5 = ((string)(inValues[2]));
            string menuList = ((string)(inValues[3]));
            ELisansController.ProductName productName = ((ELisansController.ProductName)(inValues[4]));
            return this.BeginLoadMenuList(licenseCode, licensePass, volumeMd5, ref menuList, productName, callback, asyncState);
        }
        
        private object[] OnEndLoadMenuList(System.IAsyncResult result) {
            string menuList = this.GetDefaultValueForInitialization<string>();
            bool retVal = this.EndLoadMenuList(ref menuList, result);
            return new object[] {
                    menuList,
                    retVal};
        }
        
        private void OnLoadMenuListCompleted(object state) {
            if ((this.LoadMenuListCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LoadMenuListCompleted(this, new LoadMenuListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void LoadMenuListAsync(string licenseCode, string licensePass, string volumeMd5, string menuList, ELisansController.ProductName productName) {
            this.LoadMenuListAsync(licenseCode, licensePass, volumeMd5, menuList, productName, null);
        }

		private BeginOperationDelegate onBeginLoadMenuListDelegate;
		
		private EndOperationDelegate onEndLoadMenuListDelegate;
		
		private System.Threading.SendOrPostCallback onLoadMenuListCompletedDelegate;

        /// <remarks/>
        public void LoadMenuListAsync(string licenseCode, string licensePass, string volumeMd5, string menuList, ELisansController.ProductName productName, object userState) {
            if ((this.onBeginLoadMenuListDelegate == null)) {
                this.onBeginLoadMenuListDelegate = new BeginOperationDelegate(this.OnBeginLoadMenuList);
            }
            if ((this.onEndLoadMenuListDelegate == null)) {
                this.onEndLoadMenuListDelegate = new EndOperationDelegate(this.OnEndLoadMenuList);
            }
            if ((this.onLoadMenuListCompletedDelegate == null)) {
                this.onLoadMenuListCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLoadMenuListCompleted);
            }
            base.InvokeAsync(this.onBeginLoadMenuListDelegate, new object[] {
                        licenseCode,
                        licensePass,
                        volumeMd5,
                        menuList,
                        productName}, this.onEndLoadMenuListDelegate, this.onLoadMenuListCompletedDelegate, userState);
        }
        
        /// <remarks/>
        public string[] MessagesTest(ELisansController.HwInfo info) {
            return base.Channel.MessagesTest(info);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public System.IAsyncResult BeginMessagesTest(ELisansController.HwInfo info, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginMessagesTest(info, callback, asyncState);
        }
        
        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        public string[] EndMessagesTest(System.IAsyncResult result) {
            return base.Channel.EndMessagesTest(result);
        }
        
        private System.IAsyncResult OnBeginMessagesTest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            ELisansController.HwInfo info = ((ELisansController.HwInfo)(inValues[0]));
            return this.BeginMessagesTest(info, callback, asyncState);
        }
        
        private object[] OnEndMessagesTest(System.IAsyncResult result) {
            string[] retVal = this.EndMessagesTest(result);
            return new object[] {
                    retVal};
        }
        
        private void OnMessagesTestCompleted(object state) {
            if ((this.MessagesTestCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.MessagesTestCompleted(this, new MessagesTestCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void MessagesTestAsync(ELisansController.HwInfo info) {
            this.MessagesTestAsync(info, null);
        }

		private BeginOperationDelegate onBeginMessagesTestDelegate;
		
		private EndOperationDelegate onEndMessagesTestDelegate;
		
		private System.Threading.SendOrPostCallback onMessagesTestCompletedDelegate;

        /// <remarks/>
        public void MessagesTestAsync(ELisansController.HwInfo info, object userState) {
            if ((this.onBeginMessagesTestDelegate == null)) {
                this.onBeginMessagesTestDelegate = new BeginOperationDelegate(this.OnBeginMessagesTest);
            }
            if ((this.onEndMessagesTestDelegate == null)) {
                this.onEndMessagesTestDelegate = new EndOperationDelegate(this.OnEndMessagesTest);
            }
            if ((this.onMessagesTestCompletedDelegate == null)) {
                this.onMessagesTestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnMessagesTestCompleted);
            }
            base.InvokeAsync(this.onBeginMessagesTestDelegate, new object[] {
                        info}, this.onEndMessagesTestDelegate, this.onMessagesTestCompletedDelegate, userState);
        }
    }
}
