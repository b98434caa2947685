' Tests of the licence dialog (Lisanslama) against the licence-service stand-in (stubs/LisansServer), which the
' fixture starts on a free 127.0.0.1 port; this process's licence client ("Lisans.ILisans") is pointed at it,
' as start.sh points possys.exe.config. The service refuses every licence.
Imports System.Xml.Linq

Public Class LisansSunucusu
    Implements IDisposable
    Public ReadOnly Adres As String
    Public ReadOnly Istekler As New List(Of String)
    Private ReadOnly Sunucu As Process

    Public Sub New()
        Dim Bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Kok As String = IO.Path.GetFullPath(IO.Path.Combine(Bin, "..", "..", "..", "..", ".."))
        Dim Yapi As String = IO.Path.GetFileName(IO.Path.GetDirectoryName(Bin.TrimEnd("/"c)))
        Dim Exe As String = IO.Path.Combine(Kok, "stubs", "LisansServer", "bin", Yapi, "net48", "LisansServer.exe")
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start()
        Adres = "http://127.0.0.1:" & CType(L.LocalEndpoint, Net.IPEndPoint).Port & "/Lisans.svc"
        L.Stop()
        Sunucu = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & Adres) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Acik As New Threading.ManualResetEventSlim
        AddHandler Sunucu.OutputDataReceived, Sub(s, e)
                                                  If e.Data Is Nothing Then Exit Sub
                                                  SyncLock Istekler
                                                      Istekler.Add(e.Data)
                                                  End SyncLock
                                                  If e.Data.StartsWith("listening") Then Acik.Set()
                                              End Sub
        Sunucu.BeginOutputReadLine()
        If Not Acik.Wait(TimeSpan.FromSeconds(60)) Then Throw New InvalidOperationException("licence service stand-in did not start")

        ' The client endpoint of this process's configuration, then a fresh read of it (Mono's RefreshSection does nothing).
        Dim Dosya As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim X As XDocument = If(IO.File.Exists(Dosya), XDocument.Load(Dosya), New XDocument(New XElement("configuration")))
        X.Root.Elements("system.serviceModel").Remove()
        X.Root.Add(<system.serviceModel><client><endpoint address=<%= Adres %> binding="basicHttpBinding" contract="Lisans.ILisans" name="BasicHttpBinding_Lisans"/></client></system.serviceModel>)
        X.Save(Dosya)
        Dim CM As Type = Type.GetType("System.Configuration.ConfigurationManager, System.Configuration, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")
        CM.GetMethod("RefreshSection").Invoke(Nothing, {"system.serviceModel/client"})
        Dim Sistem As Object = CM.GetField("configSystem", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)?.GetValue(Nothing)
        Sistem?.GetType().GetField("cfg", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.SetValue(Sistem, Nothing)

        ' The kernel32 stand-in beside the (shadow-copied) licence library, where Mono looks for it.
        Dim Kutuphane As String = IO.Path.GetDirectoryName(GetType(ELisansExtensions.HardwareInfo).Assembly.Location)
        If Not IO.File.Exists(IO.Path.Combine(Kutuphane, "libkernel32.so")) Then IO.File.Copy(IO.Path.Combine(Bin, "libkernel32.so"), IO.Path.Combine(Kutuphane, "libkernel32.so"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Sunucu.HasExited Then Sunucu.Kill()
        Sunucu.Dispose()
    End Sub
End Class

Public Class LisanslamaTests
    Implements IClassFixture(Of LisansSunucusu), IDisposable
    Private ReadOnly Sunucu As LisansSunucusu
    Private L As Lisanslama

    Public Sub New(S As LisansSunucusu)
        Sunucu = S
        MesajKutusu.Sifirla()
        MesajKutusu.TestModu = True
        genel.paket_mod = ""
        genel.demo_mod = False
        L = New Lisanslama
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        L.Dispose()
        MesajKutusu.Sifirla()
    End Sub

    ' The check on opening asks the service, is refused, and the dialog stays open, unlicensed.
    <Fact>
    Public Sub Acilista_kontrol_reddedilir_ve_pencere_acik_kalir()
        Assert.False(L.IsDisposed)
        Assert.Equal("", genel.paket_mod)
        Assert.Empty(MesajKutusu.Gosterilenler)
        SyncLock Sunucu.Istekler
            Assert.Contains(Sunucu.Istekler, Function(s) s.EndsWith("GetLicenseInformation -> InvalidInputParameter"))
        End SyncLock
    End Sub

    ' "Lisansı Aktive Et" with a code and password: the service refuses, the code's message shows.
    <Fact>
    Public Sub Aktive_Et_reddedilir_ve_hata_mesaji_gorunur()
        L.Show()
        L.txtLisansKod.Text = "AB12-CD34"
        L.txtLisansSifre.Text = "gizli"
        L.Button6.PerformClick()
        Assert.Equal("Hatalı Lisans bilgisi girilmiştir! Yeniden deneyiniz. ", MesajKutusu.SonMetin)
        Assert.True(genel.demo_mod)
        Assert.Equal("", genel.paket_mod)
        Assert.True(L.Visible)
    End Sub

    ' "Demo olarak çalış" closes the dialog in demo mode, so the start goes on to Ana.
    <Fact>
    Public Sub Demo_olarak_calis_demo_modunda_devam_eder()
        L.Show()
        L.Button3.PerformClick()
        Assert.True(genel.demo_mod)
        Assert.Equal("1", genel.paket_mod)
        Assert.False(L.Visible)
    End Sub

    ' "Çıkış" ends the program (Environment.Exit): run in a child process that reports if it outlived the click.
    <Fact>
    Public Sub Cikis_programi_sonlandirir()
        Dim Bin As String = AppDomain.CurrentDomain.BaseDirectory
        Dim Refs As String = String.Join(" ", {"possys.exe", "eyaz.dll", "DevExpress.dll", "ELisansController.dll", "ELisansExtensions.dll"}.Select(Function(d) "-r:""" & IO.Path.Combine(Bin, d) & """"))
        Dim Kod As String = "eyaz.MesajKutusu.TestModu = true; var L = new pos_sys.Lisanslama(); System.Environment.ExitCode = 3; " &
            "typeof(pos_sys.Lisanslama).GetMethod(""Button5_Click"", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(L, new object[] { null, System.EventArgs.Empty }); Console.WriteLine(""hala calisiyor"");"
        Dim Betik As String = IO.Path.Combine(IO.Path.GetTempPath(), "cikis_" & Guid.NewGuid().ToString("N") & ".cs")
        IO.File.WriteAllText(Betik, Kod)
        Dim Psi As New ProcessStartInfo("csharp", Refs & " """ & Betik & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Bin}
        Using P As Process = Process.Start(Psi)
            Dim Cikti As String = P.StandardOutput.ReadToEnd()
            Assert.True(P.WaitForExit(120000))
            Assert.Equal(3, P.ExitCode)
            Assert.DoesNotContain("hala calisiyor", Cikti)
        End Using
    End Sub
End Class
