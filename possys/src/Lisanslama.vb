Imports ELisansController
Imports ELisansExtensions
Imports eyaz.eyazdll4

''' <summary>
''' Decides at startup whether the application runs licensed, and otherwise lets the user activate a
''' code and password or continue in demo mode. The constructor loads the stored license pair into
''' the text boxes and checks it online. When that check passes, or fails with an exception while a
''' stored pair exists, it sets the shared genel flags and closes the form. Button6 activates the
''' typed pair, writes a registry record and shows the license details. Button3 chooses demo mode,
''' and Button5 ends the process. Results are left in genel.demo_mod, genel.paket_mod and
''' genel.FirmaLisansBil rather than returned.
''' </summary>
Public Class Lisanslama

    Public Sub New()

        InitializeComponent()
        ' Fields start blank and editable, so they stay blank for manual entry if loading the
        ' stored key throws.
        txtLisansKod.Text = ""
        txtLisansSifre.Text = ""

        txtLisansKod.Tag = ""
        txtLisansSifre.Tag = ""

        Button6.Enabled = True

        txtLisansKod.Enabled = True
        txtLisansSifre.Enabled = True


        Dim FirmaLisans As New ELisansController.LicenseInfo

        Try
            ' The loaded values are also what the catch block falls back on when the online check
            ' cannot be reached.
            genel.RegLisans = genel.GetLisansAnahtari

            txtLisansKod.Text = genel.RegLisans.LisansKodu
            txtLisansSifre.Text = genel.RegLisans.LisansSifresi

            Dim lisans As New ELisansExtensions.LannolixLisans

            ' Any status other than Valid leaves the form open for activation or demo. This check
            ' passes the machine name, while activation passes HardwareInfo.GetAll.
            If lisans.GetLicenseInformation(txtLisansKod.Text, txtLisansSifre.Text, Environment.MachineName, FirmaLisans) <> LicenseStatus.Valid Then Exit Sub

            genel.paket_mod = 1
            genel.demo_mod = False


            genel.FirmaLisansBil = FirmaLisans
            Me.Close()
            Exit Sub
        Catch ex As Exception
            MKUTU("Lisans bilgilerini doğrulamak için internete bağlanılamadı.", "T", "Uyarı")
            ' An exception from any step above lands here, and a non-empty stored code and
            ' password are then accepted without verification. FirmaLisansBil is not set on this
            ' path.
            If genel.RegLisans.LisansKodu.Length > 0 And genel.RegLisans.LisansSifresi.Length > 0 Then
                genel.paket_mod = 1
                genel.demo_mod = False
                Me.Close()
            Else
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        Dim lisans As New ELisansExtensions.LannolixLisans
        ' The activation is tied to the hardware information gathered here.
        Dim lstatus As LicenseStatus = lisans.ActivateLicense(txtLisansKod.Text, txtLisansSifre.Text, HardwareInfo.GetAll, ELisansController.ProductName.EPOSSYS)

        Select Case lstatus

            ' Rejected activations set demo mode and keep the form open for a retry. Statuses not
            ' listed here show nothing and change no flags.
            Case LicenseStatus.InvalidInputParameter
                genel.demo_mod = True
                MKUTU("Hatalı Lisans bilgisi girilmiştir! Yeniden deneyiniz. ", "T", "HATA")
                Exit Sub

            Case LicenseStatus.InvalidProductKey
                genel.demo_mod = True

                MKUTU("Girilen lisans bilgisi bu ürüne ait değildir! ", "T", "HATA")
                Exit Sub

            Case LicenseStatus.UserLimitExceeded
                genel.demo_mod = True

                MKUTU("Kullancı sınırı aşıldı! ", "T", "HATA")
                Exit Sub

            Case LicenseStatus.Valid

                genel.paket_mod = 1
                genel.demo_mod = False

                Dim rstatus As LicenseTool.RegDurum = LicenseTool.InstallRegRecord(ELisansController.ProductName.EPOSSYS, HardwareInfo.GetVolumeInfo, txtLisansKod.Text, txtLisansSifre.Text, "99")

                ' An AccessDenied result, and also an Ok result, revokes the activation just made
                ' and ends the whole process. Any other result goes on to the details query.
                If rstatus <> LicenseTool.RegDurum.AccessDenied Then

                    If rstatus = LicenseTool.RegDurum.Ok Then

                        'Registry yazılamadı işlem tamamlandı mesajı verdi.!! Bu durumda lisansı iptal edip çıkış yapması gerekir.
                        lisans.LicenseRevocation(txtLisansKod.Text, txtLisansSifre.Text, HardwareInfo.GetAll)
                        MKUTU("Registry kayıt hatası oluştu!" + vbNewLine + "Lütfen Lannolix teknik destek ekibi ile iletişime geçiniz.", "T", "HATA")
                        Environment.Exit(Environment.ExitCode)

                    End If

                Else

                    'Yetki yetersiz, kayıt oluşturulamadı!
                    lisans.LicenseRevocation(txtLisansKod.Text, txtLisansSifre.Text, HardwareInfo.GetAll)
                    MKUTU("Lisanslama yapabilmek için programı YONETICI olarak çalıştırmanız gerekmektedir." + vbNewLine +
                          "POS-SYS programını yönetici olarak çalıştırıp tekrar deneyiniz!", "T", "Uyarı")
                    Environment.Exit(Environment.ExitCode)


                End If

                Dim f As New LicenseInfo
                ' The details are fetched with an empty machine name. If that query is not Valid,
                ' a shorter confirmation is shown instead, and the form closes either way.
                Dim st As LicenseStatus = lisans.GetLicenseInformation(txtLisansKod.Text, txtLisansSifre.Text, "", f)
                If st = LicenseStatus.Valid Then


                    MKUTU(String.Format("LannoLix Yazılımı tercih ettiğiniz için teşekkürler !{0}{0}Etkinleştirilen Yazılım lisans bilgileriniz aşağıdaki gibidir : {0}Lisans Sahibi Firma : {1}{0}Lisans Satın Alım Tarihi : {2}{0}Paket Bilgisi : {3}{0}{0}Bayi Adı : {4}{0}Bayi İletişim Bilgileri : {5}{0}", vbNewLine, f.CompanyName, f.LicenseDate.ToShortDateString, f.LicensePackageInfo, f.DealerName, f.DealerAddress), "T", "Bilgi")
                Else

                    MKUTU("Ürün aktivasyonu tamamlandı.", "T", "Bilgi")

                End If

                Me.Close()

                Exit Sub

        End Select

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Demo still sets paket_mod to 1, the same value a licensed start uses.
        genel.demo_mod = True
        genel.paket_mod = 1
        Me.Close()
    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Ends the entire process with its current exit code, not just this form.
        Environment.Exit(Environment.ExitCode)
    End Sub
End Class
