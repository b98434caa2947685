namespace ELisansExtensions.Lisans
{
    public class ActivateLicenseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public ActivateLicenseCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
    public class GetLicenseInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public GetLicenseInformationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
    public class LicenseRevocationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public LicenseRevocationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
    public class GetUpdateInformationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public GetUpdateInformationCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
    public class LoadMenuListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public LoadMenuListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
    public class MessagesTestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs { public MessagesTestCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { } }
}
