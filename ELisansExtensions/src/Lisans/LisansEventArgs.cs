// The *CompletedEventArgs classes that WCF's client generator writes beside LisansClient: each
// carries the operation's results as the generated ones do.
using System;
using System.ComponentModel;
using ELisansController;

namespace ELisansExtensions.Lisans
{
    /// <summary>
    /// Carries the reply of an asynchronous ActivateLicense call: results holds the operation's
    /// return value at index 0, while the base class keeps the error, the cancelled flag and the
    /// caller's state.
    /// </summary>
    public class ActivateLicenseCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public ActivateLicenseCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// RaiseExceptionIfNecessary throws first when the call failed (a TargetInvocationException
        /// wrapping Error) or was cancelled (InvalidOperationException), so results is read only
        /// for a completed reply.
        /// </summary>
        public LicenseStatus Result { get { RaiseExceptionIfNecessary(); return (LicenseStatus)results[0]; } }
    }

    /// <summary>
    /// For operations with a ref parameter, the value sent back through that parameter sits at
    /// index 0 and the method's return value at index 1.
    /// </summary>
    public class GetLicenseInformationCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public GetLicenseInformationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// The LicenseInfo the service sent back through the ref parameter; the cast lets a null
        /// reply through as null.
        /// </summary>
        public LicenseInfo licenseInformation { get { RaiseExceptionIfNecessary(); return (LicenseInfo)results[0]; } }
        public LicenseStatus Result { get { RaiseExceptionIfNecessary(); return (LicenseStatus)results[1]; } }
    }

    public class LicenseRevocationCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public LicenseRevocationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public bool Result { get { RaiseExceptionIfNecessary(); return (bool)results[0]; } }
    }

    public class GetUpdateInformationCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public GetUpdateInformationCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// The UpdateInfo returned through the ref parameter sits at index 0; Result below reads
        /// the status at index 1.
        /// </summary>
        public UpdateInfo updateInformation { get { RaiseExceptionIfNecessary(); return (UpdateInfo)results[0]; } }
        public UpdateStatus Result { get { RaiseExceptionIfNecessary(); return (UpdateStatus)results[1]; } }
    }

    public class LoadMenuListCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public LoadMenuListCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        /// <summary>
        /// The menu text returned through the ref parameter sits at index 0; Result below reads the
        /// bool return at index 1.
        /// </summary>
        public string menuList { get { RaiseExceptionIfNecessary(); return (string)results[0]; } }
        public bool Result { get { RaiseExceptionIfNecessary(); return (bool)results[1]; } }
    }

    public class MessagesTestCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;
        public MessagesTestCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) { this.results = results; }
        public string[] Result { get { RaiseExceptionIfNecessary(); return (string[])results[0]; } }
    }
}
