// Tests of the licence library's calls (ELisansExtensions) against the licence-service stand-in.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.ServiceModel;
using System.Threading;
using System.Windows.Forms;
using ELisansController;
using ELisansExtensions;
using ELisansExtensions.Lisans;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

/// <summary>
/// All these tests share one LisansSunucusu fixture, which supplies Adres and Istekler. The
/// assembly attribute turns off parallel runs, because one test redirects the library to another
/// address for a while and restores it afterwards.
/// </summary>
public class ELisansExtensionsTests : IClassFixture<LisansSunucusu>
{
    private readonly LisansSunucusu sunucu;
    /// <summary>
    /// xUnit builds a new instance for each test, so each test gets its own temporary folder.
    /// </summary>
    private readonly string klasor = Path.Combine(Path.GetTempPath(), "elisans_test_" + Guid.NewGuid().ToString("N"));

    /// <summary>
    /// A static constructor runs before the first instance is built, so the variable is set before
    /// any test touches the registry.
    /// </summary>
    static ELisansExtensionsTests()
    {
        // Mono keeps HKLM in MONO_REGISTRY_PATH: a temporary one, so the machine's licence key is left alone.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "elisans_reg_" + Guid.NewGuid().ToString("N")));
    }

    public ELisansExtensionsTests(LisansSunucusu sunucu)
    {
        this.sunucu = sunucu;
        Directory.CreateDirectory(klasor);
    }

    [Fact]
    public void ExtractServiceConfiguration_writes_a_client_section_with_the_contract_ILisans_declares()
    {
        Assert.True(ServiceManager.ExtractServiceConfiguration());
        // Application.StartupPath is the running executable's folder, the same folder
        // ExtractServiceConfiguration writes into.
        var text = File.ReadAllText(Path.Combine(Application.StartupPath, "WebServiceConfiguration.txt"));
        Assert.Contains("binding=\"basicHttpBinding\" bindingConfiguration=\"BasicHttpBinding_Lisans\"", text);
        Assert.Contains("contract=\"Lisans.ILisans\"", text);
    }

    [Fact]
    public void GetUrunName_gives_the_EnumMember_value()
    {
        Assert.Equal("SYSPOS", ProductName.EPOSSYS.GetUrunName());
    }

    [Fact]
    public void Zip_gives_gzip_bytes_that_Unzip_turns_back_into_the_text()
    {
        // The Turkish letters are multi-byte in UTF-8, so the round trip also checks the encoding
        // on both sides.
        var gz = ServiceManager.Zip("Lisans Şifreniz: ğüşıöç");
        // 0x1f 0x8b is the gzip magic number, showing the output is gzip rather than plain text.
        Assert.Equal(new byte[] { 0x1f, 0x8b }, gz.Take(2).ToArray());
        Assert.Equal("Lisans Şifreniz: ğüşıöç", ServiceManager.Unzip(gz));
    }

    [Fact]
    public void Install_extracts_an_archive_served_on_127_0_0_1_and_keeps_the_old_files_as_eskisurum()
    {
        string hedef = Path.Combine(klasor, "app"), kayit = Path.Combine(klasor, "dl");
        Directory.CreateDirectory(hedef);
        Directory.CreateDirectory(kayit);
        // possys.txt is in both archives and must be kept as .eskisurum. key.xad is in neither,
        // yet it is expected to be moved aside too.
        File.WriteAllText(Path.Combine(hedef, "possys.txt"), "v1");
        File.WriteAllText(Path.Combine(hedef, "key.xad"), "anahtar");
        var port = LisansSunucusu.BosPort();
        var http = new HttpListener();
        http.Prefixes.Add("http://127.0.0.1:" + port + "/");
        http.Start();
        // This thread serves exactly two requests, one for each Install call below. The first gets
        // possys.txt v2 plus yeni.txt; the second gets possys.txt v3. GetContext blocks until a
        // request arrives.
        var servis = new Thread(() =>
        {
            foreach (var arsiv in new[] { Arsiv(("possys.txt", "v2"), ("yeni.txt", "yeni")), Arsiv(("possys.txt", "v3")) })
            {
                var ctx = http.GetContext();
                ctx.Response.OutputStream.Write(arsiv, 0, arsiv.Length);
                ctx.Response.Close();
            }
        });
        servis.Start();
        var guncelleme = new List<UpdateFile> { new UpdateFile { FileName = "g.zip", UpdatePath = "http://127.0.0.1:" + port + "/g.zip", ExtractPath = hedef } };

        UpdateManager.Install(guncelleme, kayit);

        // After the first Install, v2 replaces v1 and v1 survives as possys.txt.eskisurum. key.xad
        // is renamed rather than left in place, the archive stays in kayit, and no update is left
        // counted.
        Assert.Equal("v2", File.ReadAllText(Path.Combine(hedef, "possys.txt")));
        Assert.Equal("v1", File.ReadAllText(Path.Combine(hedef, "possys.txt.eskisurum")));
        Assert.Equal("yeni", File.ReadAllText(Path.Combine(hedef, "yeni.txt")));
        Assert.Equal("anahtar", File.ReadAllText(Path.Combine(hedef, "key.xad.eskisurum")));
        Assert.False(File.Exists(Path.Combine(hedef, "key.xad")));
        Assert.True(File.Exists(Path.Combine(kayit, "g.zip")));
        Assert.Equal(0, UpdateManager.RemainUpdateCount());

        // The next update, once a key.xad stands again beside the last one's key.xad.eskisurum
        File.WriteAllText(Path.Combine(hedef, "key.xad"), "ikinci anahtar");
        // A key.xad.eskisurum from the first run already exists here, so this second Install must
        // replace it with the new key.xad rather than fail on the taken name.
        UpdateManager.Install(guncelleme, kayit);
        // Stopped only after both Install calls, which is when the thread has served its two
        // requests.
        http.Stop();
        Assert.Equal("ikinci anahtar", File.ReadAllText(Path.Combine(hedef, "key.xad.eskisurum")));
        Assert.Equal("v3", File.ReadAllText(Path.Combine(hedef, "possys.txt")));
    }

    [Fact]
    public void Install_ends_with_an_error_when_the_download_fails()
    {
        var kayit = Path.Combine(klasor, "dl");
        Directory.CreateDirectory(kayit);
        // Nothing listens on this port, so the download fails to connect.
        var guncelleme = new List<UpdateFile> { new UpdateFile { FileName = "g.zip", UpdatePath = "http://127.0.0.1:" + LisansSunucusu.BosPort() + "/g.zip", ExtractPath = klasor } };
        Exception hata = null;
        // Install runs on a background thread, so a hang fails the Join after 30 seconds instead
        // of blocking the run. It also cannot keep the process alive.
        var kurulum = new Thread(() => { try { UpdateManager.Install(guncelleme, kayit); } catch (Exception e) { hata = e; } }) { IsBackground = true };
        kurulum.Start();
        Assert.True(kurulum.Join(TimeSpan.FromSeconds(30)), "Install still waits for the failed download");
        Assert.IsType<WebException>(hata);
        // A failed download must leave no partial g.zip behind.
        Assert.False(File.Exists(Path.Combine(kayit, "g.zip")));
    }

    [Fact]
    public void Save_refuses_a_file_name_that_leads_out_of_the_folder()
    {
        // An ArgumentException here, rather than a WebException from the unreachable port 1, shows
        // the name is checked before any download.
        var ex = Assert.Throws<ArgumentException>(() => UpdateManager.Save(klasor, new List<UpdateFile> { new UpdateFile { FileName = "../x.zip", UpdatePath = "http://127.0.0.1:1/x.zip" } }));
        // StartsWith is used because ArgumentException can append the parameter name to Message.
        Assert.StartsWith("Update file name must not contain a folder.", ex.Message);
    }

    [Fact]
    public void Every_LisansClient_operation_is_refused_by_the_service()
    {
        var client = new LisansClient();
        var hw = HardwareInfo.GetAll();
        // The ref arguments start non-null, so the Null asserts below prove the service's null
        // replaced them.
        LicenseInfo info = new LicenseInfo { CompanyName = "x" };
        UpdateInfo update = new UpdateInfo();
        string menu = "m";
        Assert.Equal(LicenseStatus.InvalidInputParameter, client.ActivateLicense("K", "S", hw, ProductName.EPOSSYS));
        Assert.Equal(LicenseStatus.InvalidInputParameter, client.GetLicenseInformation("K", "S", Environment.MachineName, ref info));
        Assert.Null(info);
        Assert.False(client.LicenseRevocation("K", "S", hw));
        Assert.Equal(UpdateStatus.InvalidLicense, client.GetUpdateInformation("K", "S", ProductName.EPOSSYS, ref update));
        Assert.Null(update);
        Assert.False(client.LoadMenuList("K", "S", "v", ref menu, ProductName.EPOSSYS));
        Assert.Null(menu);
        Assert.Empty(client.MessagesTest(hw));
        client.Close();
    }

    // Mono's WCF client cannot end an operation that has a ref parameter (it reads the IAsyncResult from the
    // End method's first argument), so for those the completion's Error is Mono's; the request itself is sent.
    [Fact]
    public void Async_forms_send_their_request_and_report_through_Completed()
    {
        var client = new LisansClient();
        var bitti = new AutoResetEvent(false);
        var sonuclar = new List<object>();
        // Each completion records its result, or the error's Type if one occurred, then wakes the
        // test thread. The lock guards the list in case handlers run on another thread.
        Action<AsyncCompletedEventArgs, Func<object>> al = (e, r) => { lock (sonuclar) sonuclar.Add(e.Error == null ? r() : e.Error.GetType()); bitti.Set(); };
        client.ActivateLicenseCompleted += (s, e) => al(e, () => e.Result);
        client.LicenseRevocationCompleted += (s, e) => al(e, () => e.Result);
        client.MessagesTestCompleted += (s, e) => al(e, () => e.Result.Length);
        client.LoadMenuListCompleted += (s, e) => al(e, () => e.Result);
        client.ActivateLicenseAsync("K", "S", null, ProductName.EPOSSYS);
        // Waiting after each call keeps the completions in call order, which the Take(3)
        // comparison relies on.
        Assert.True(bitti.WaitOne(30000));
        client.LicenseRevocationAsync("K", "S", null);
        Assert.True(bitti.WaitOne(30000));
        client.MessagesTestAsync(null);
        Assert.True(bitti.WaitOne(30000));
        client.LoadMenuListAsync("K", "S", "v", "m", ProductName.EPOSSYS);
        Assert.True(bitti.WaitOne(30000));
        // Only the first three are compared, since LoadMenuList has a ref parameter and its
        // completion carries Mono's error type.
        Assert.Equal(new object[] { LicenseStatus.InvalidInputParameter, false, 0 }, sonuclar.Take(3));
        lock (sunucu.Istekler) Assert.Contains(sunucu.Istekler, l => l.EndsWith("LoadMenuList EPOSSYS -> False"));
    }

    [Fact]
    public void LannolixLisans_returns_the_services_refusal()
    {
        var lisans = new LannolixLisans();
        var info = new LicenseInfo();
        // LannolixLisans passes the service's status and the null LicenseInfo straight through.
        Assert.Equal(LicenseStatus.InvalidInputParameter, lisans.GetLicenseInformation("DEMO", "DEMO", Environment.MachineName, ref info));
        Assert.Null(info);
        Assert.Equal(LicenseStatus.InvalidInputParameter, lisans.ActivateLicense("K", "S", HardwareInfo.GetAll(), ProductName.EPOSSYS));
        Assert.False(lisans.LicenseRevocation("K", "S", HardwareInfo.GetAll()));
    }

    // Lisanslama tells "could not connect" from the exception: an unreachable service must throw, not refuse.
    [Fact]
    public void LannolixLisans_throws_when_the_service_cannot_be_reached()
    {
        // Points the library at a port with no listener. The finally block restores the fixture's
        // address so later tests reach the service even when the assert fails.
        LisansSunucusu.Yonlendir("http://127.0.0.1:" + LisansSunucusu.BosPort() + "/Lisans.svc");
        try
        {
            var info = new LicenseInfo();
            // ThrowsAny also accepts subclasses such as EndpointNotFoundException.
            Assert.ThrowsAny<CommunicationException>(() => new LannolixLisans().GetLicenseInformation("K", "S", "", ref info));
        }
        finally
        {
            LisansSunucusu.Yonlendir(sunucu.Adres);
        }
    }

    [Fact]
    public void HardwareInfo_reads_the_root_volume_through_the_kernel32_stand_in()
    {
        // stat prints the root file system's ID in hex. The expected serial folds its 64 bits into
        // 32 by XOR of the high and low halves, written as eight upper-case hex digits. For
        // example, ID 0x0000000100000002 gives 00000003.
        var fsid = Convert.ToUInt64(Calistir("stat", "-f -c %i /").Trim(), 16);
        var seri = ((uint)(fsid ^ (fsid >> 32))).ToString("X8");
        var hw = HardwareInfo.GetAll();
        Assert.Equal(seri, hw.VolumeSerial);
        Assert.Equal(seri, HardwareInfo.GetVolumeInfo());
        Assert.Equal(Environment.MachineName, hw.MachineName);
        // findmnt prints the file system type mounted at the root.
        Assert.Equal(Calistir("findmnt", "-n -o FSTYPE /").Trim(), hw.FileSystem);
    }

    [Fact]
    public void InstallRegRecord_writes_the_values_the_program_reads_at_start()
    {
        // SYSPOS in the key path is EPOSSYS's EnumMember value. Code, password and terminal land
        // under fixed value names, and the first string argument is stored as Tescil.
        Assert.Equal(LicenseTool.RegDurum.Ok, LicenseTool.InstallRegRecord(ProductName.EPOSSYS, "B3F30D71", "KOD1", "SIFRE1", "99"));
        using (var key = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\LANNOLIX\SYSPOS"))
        {
            Assert.Equal(new object[] { "KOD1", "SIFRE1", "99", "B3F30D71" },
                new[] { "Lisans_Kodu", "Lisans_Sifre", "Terminal", "Tescil" }.Select(n => key.GetValue(n)));
        }
    }

    // The README example: every call above against the stand-ins, ending with Launch starting UpdateTool.
    [Fact]
    public void Readme_example_runs_and_Launch_starts_UpdateTool_with_the_arguments()
    {
        var exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LisansOrnek.exe");
        // Runs the example with klasor as its working folder, so updateTetik.txt and
        // UpdateTool.log land there. The fixture's address is passed as the first argument.
        var cikti = Calistir("mono", "\"" + exe + "\" " + sunucu.Adres, klasor);
        Assert.Contains("Install: oku.txt = yeni sürüm, oku.txt.eskisurum = eski sürüm", cikti);
        var tetik = File.ReadAllText(Path.Combine(klasor, "updateTetik.txt"));
        Assert.Contains("UpdateTool.exe \"POS-SYS Güncelleme\" \"KOD\" \"SIFRE\" EPOSSYS \"", tetik);
        Assert.Contains("title=POS-SYS Güncelleme product=EPOSSYS", File.ReadAllText(Path.Combine(klasor, "UpdateTool.log")));
    }

    /// <summary>
    /// Builds a zip in memory. The ZipArchive is disposed before ToArray because disposal writes
    /// the central directory, without which the archive could not be read.
    /// </summary>
    private static byte[] Arsiv(params (string ad, string icerik)[] dosyalar)
    {
        using (var ms = new MemoryStream())
        {
            using (var zip = new ZipArchive(ms, ZipArchiveMode.Create))
                foreach (var d in dosyalar)
                    using (var w = new StreamWriter(zip.CreateEntry(d.ad).Open()))
                        w.Write(d.icerik);
            return ms.ToArray();
        }
    }

    /// <summary>
    /// Returns a program's standard output and fails the test unless the program exits with code 0
    /// within two minutes. Output is read to the end before WaitForExit, so a full pipe cannot
    /// stall the child.
    /// </summary>
    private static string Calistir(string program, string args, string klasor = null)
    {
        var psi = new ProcessStartInfo(program, args) { UseShellExecute = false, RedirectStandardOutput = true, WorkingDirectory = klasor ?? "" };
        // MONO_IOMAP=all makes Mono map backslashes and letter case in file paths, for the
        // Windows-style paths built by the code under test.
        psi.EnvironmentVariables["MONO_IOMAP"] = "all";
        using (var p = Process.Start(psi))
        {
            var cikti = p.StandardOutput.ReadToEnd();
            Assert.True(p.WaitForExit(120000));
            Assert.Equal(0, p.ExitCode);
            return cikti;
        }
    }
}
