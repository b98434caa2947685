namespace ELisansExtensions.Lisans {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="Lisans.ILisans")]
    public interface ILisans {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/ActivateLicense", ReplyAction="http://tempuri.org/ILisans/ActivateLicenseResponse")]
        ELisansController.LicenseStatus ActivateLicense(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName);

        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/ActivateLicense", ReplyAction="http://tempuri.org/ILisans/ActivateLicenseResponse")]
        System.IAsyncResult BeginActivateLicense(string licenseCode, string licensePass, ELisansController.HwInfo info, ELisansController.ProductName productName, System.AsyncCallback callback, object asyncState);
        
        ELisansController.LicenseStatus EndActivateLicense(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/GetLicenseInformation", ReplyAction="http://tempuri.org/ILisans/GetLicenseInformationResponse")]
        ELisansController.LicenseStatus GetLicenseInformation(string licenseCode, string licensePass, string machineName, ref ELisansController.LicenseInfo licenseInformation);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/GetLicenseInformation", ReplyAction="http://tempuri.org/ILisans/GetLicenseInformationResponse")]
        System.IAsyncResult BeginGetLicenseInformation(string licenseCode, string licensePass, string machineName, ref ELisansController.LicenseInfo licenseInformation, System.AsyncCallback callback, object asyncState);
        
        ELisansController.LicenseStatus EndGetLicenseInformation(ref ELisansController.LicenseInfo licenseInformation, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/LicenseRevocation", ReplyAction="http://tempuri.org/ILisans/LicenseRevocationResponse")]
        bool LicenseRevocation(string licenseCode, string licensePass, ELisansController.HwInfo volInfo);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/LicenseRevocation", ReplyAction="http://tempuri.org/ILisans/LicenseRevocationResponse")]
        System.IAsyncResult BeginLicenseRevocation(string licenseCode, string licensePass, ELisansController.HwInfo volInfo, System.AsyncCallback callback, object asyncState);
        
        bool EndLicenseRevocation(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/GetUpdateInformation", ReplyAction="http://tempuri.org/ILisans/GetUpdateInformationResponse")]
        ELisansController.UpdateStatus GetUpdateInformation(string licenseCode, string licensePass, ELisansController.ProductName productName, ref ELisansController.UpdateInfo updateInformation);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/GetUpdateInformation", ReplyAction="http://tempuri.org/ILisans/GetUpdateInformationResponse")]
        System.IAsyncResult BeginGetUpdateInformation(string licenseCode, string licensePass, ELisansController.ProductName productName, ref ELisansController.UpdateInfo updateInformation, System.AsyncCallback callback, object asyncState);
        
        ELisansController.UpdateStatus EndGetUpdateInformation(ref ELisansController.UpdateInfo updateInformation, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/LoadMenuList", ReplyAction="http://tempuri.org/ILisans/LoadMenuListResponse")]
        bool LoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ELisansController.ProductName productName);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/LoadMenuList", ReplyAction="http://tempuri.org/ILisans/LoadMenuListResponse")]
        System.IAsyncResult BeginLoadMenuList(string licenseCode, string licensePass, string volumeMd5, ref string menuList, ELisansController.ProductName productName, System.AsyncCallback callback, object asyncState);
        
        bool EndLoadMenuList(ref string menuList, System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ILisans/MessagesTest", ReplyAction="http://tempuri.org/ILisans/MessagesTestResponse")]
        string[] MessagesTest(ELisansController.HwInfo info);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/ILisans/MessagesTest", ReplyAction="http://tempuri.org/ILisans/MessagesTestResponse")]
        System.IAsyncResult BeginMessagesTest(ELisansController.HwInfo info, System.AsyncCallback callback, object asyncState);
        
        string[] EndMessagesTest(System.IAsyncResult result);
    }
}
