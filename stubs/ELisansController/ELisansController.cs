// Stand-in for ELisansController, the licence service's data contracts (outside code, not to be had here).
// Shared by the library's WCF client (ELisansExtensions.Lisans), the licence-service stand-in
// (stubs/LisansServer) and the program; only the members the project uses.
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace ELisansController
{
    [DataContract]
    public class LicenseInfo
    {
        [DataMember] public string CompanyName { get; set; }
        [DataMember] public DateTime LicenseDate { get; set; }
        [DataMember] public string LicensePackageInfo { get; set; }
        [DataMember] public string DealerName { get; set; }
        [DataMember] public string DealerAddress { get; set; }
    }

    /// <summary>The machine's identity sent with activation and revocation.</summary>
    [DataContract]
    public class HwInfo
    {
        [DataMember] public string MachineName { get; set; }
        [DataMember] public string VolumeName { get; set; }
        [DataMember] public string VolumeSerial { get; set; }
        [DataMember] public string FileSystem { get; set; }
        [DataMember] public string OSVersion { get; set; }
    }

    [DataContract]
    public enum ProductName
    {
        /// <summary>POS-SYS; its value is the product's registry key under SOFTWARE\LANNOLIX.</summary>
        [EnumMember(Value = "SYSPOS")] EPOSSYS
    }

    [DataContract]
    public enum LicenseStatus
    {
        [EnumMember] Valid,
        [EnumMember] InvalidInputParameter,
        [EnumMember] InvalidProductKey,
        [EnumMember] UserLimitExceeded
    }

    [DataContract]
    public class UpdateInfo
    {
        [DataMember] public string Version { get; set; }
        [DataMember] public List<UpdateFile> Files { get; set; }
    }

    [DataContract]
    public enum UpdateStatus
    {
        [EnumMember] UpdateAvailable,
        [EnumMember] NoUpdate,
        [EnumMember] InvalidLicense
    }

    /// <summary>One downloadable update archive: its name, its URL, and the folder it goes into.</summary>
    [DataContract]
    public class UpdateFile
    {
        [DataMember] public string FileName { get; set; }
        [DataMember] public string UpdatePath { get; set; }
        [DataMember] public string ExtractPath { get; set; }
    }
}
