' Stand-in for the eyaz library's input controls (TbTarih, TBSaat, Tmetin, Tsayi, TNsayi), which cannot be
' had here. Plain Windows Forms user controls around a TextBox. A control given a form through Yukle calls
' that form's public EYAZ_KeyPress / EYAZ_KeyDown / EYAZ_LostFocus / EYAZ_Click(Ad, sender, e) methods
' by name when it has them; Enter moves to ENT_GIT, the Up key to YUK_GIT.
Imports System.Reflection

Namespace eyaz
    ''' <summary>Calls a form's EYAZ_* callback by name, if the form defines it.</summary>
    Friend NotInheritable Class FormCagri
        Public Shared Sub Cagir(frm As Object, yontem As String, ParamArray args() As Object)
            If frm Is Nothing Then Exit Sub
            For Each m As MethodInfo In frm.GetType().GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                If String.Equals(m.Name, yontem, StringComparison.OrdinalIgnoreCase) AndAlso m.GetParameters().Length = args.Length Then
                    Try
                        m.Invoke(frm, args)
                    Catch ex As TargetInvocationException
                        Throw ex.InnerException
                    End Try
                    Exit Sub
                End If
            Next
        End Sub
    End Class

    ''' <summary>Common body of the one-line eyaz inputs: a TextBox, colours for focus, jumps and callbacks.</summary>
    Public Class EyazMetinKutusu
        Inherits UserControl
        Protected Friend WithEvents Kutu As New TextBox
        Protected Friend Sahip As Form
        Public ENT_GIT As Control
        Public YUK_GIT As Control
        Private OdakYazi As Color = Color.Empty, OdakZemin As Color = Color.Empty
        Private NormalYazi As Color = Color.Empty, NormalZemin As Color = Color.Empty
        Public Event xEYAZ_KeyPress(sender As Object, e As KeyPressEventArgs)
        Public Event xEYAZ_KeyDown(sender As Object, e As KeyEventArgs)

        Public Sub New()
            Kutu.Dock = DockStyle.Fill
            Kutu.BorderStyle = BorderStyle.FixedSingle
            Controls.Add(Kutu)
            Height = Kutu.PreferredHeight
        End Sub

        ''' <summary>Names the control, sets focus colours and normal colours, length, text and the form to call back.</summary>
        Protected Sub Hazirla(ad As String, odakYaziRengi As Color, odakZeminRengi As Color, normalYaziRengi As Color, normalZeminRengi As Color, uzunluk As Integer, metin As String, frm As Form)
            If ad <> "" Then Name = ad
            OdakYazi = odakYaziRengi : OdakZemin = odakZeminRengi : NormalYazi = normalYaziRengi : NormalZemin = normalZeminRengi
            If uzunluk > 0 Then Kutu.MaxLength = uzunluk
            Kutu.Text = metin
            Sahip = frm
            Renk(False)
        End Sub

        Private Sub Renk(odak As Boolean)
            Dim y = If(odak, OdakYazi, NormalYazi), z = If(odak, OdakZemin, NormalZemin)
            If Not y.IsEmpty Then Kutu.ForeColor = y
            If Not z.IsEmpty Then Kutu.BackColor = z
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Kutu.Focus()
        End Sub

        Private Sub Kutu_Enter(sender As Object, e As EventArgs) Handles Kutu.Enter
            Renk(True)
            Kutu.SelectAll()
        End Sub

        Private Sub Kutu_Leave(sender As Object, e As EventArgs) Handles Kutu.Leave
            Renk(False)
            FormCagri.Cagir(Sahip, "EYAZ_LostFocus", Name, Me, e)
        End Sub

        Private Sub Kutu_Click(sender As Object, e As EventArgs) Handles Kutu.Click
            FormCagri.Cagir(Sahip, "EYAZ_Click", Name, Me, e)
        End Sub

        Private Sub Kutu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Kutu.KeyPress
            Dim kabul = KarakterUygun(e.KeyChar)
            If Not kabul Then e.Handled = True
            RaiseEvent xEYAZ_KeyPress(Me, e)
            If e.Handled AndAlso kabul Then Exit Sub
            FormCagri.Cagir(Sahip, "EYAZ_KeyPress", Name, Me, e)
            If e.KeyChar = ChrW(13) AndAlso Not e.Handled Then
                e.Handled = True
                If ENT_GIT IsNot Nothing Then ENT_GIT.Focus() Else Parent?.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Private Sub Kutu_KeyDown(sender As Object, e As KeyEventArgs) Handles Kutu.KeyDown
            RaiseEvent xEYAZ_KeyDown(Me, e)
            FormCagri.Cagir(Sahip, "EYAZ_KeyDown", Name, Me, e)
            If e.KeyCode = Keys.Up AndAlso Not e.Handled AndAlso YUK_GIT IsNot Nothing Then
                e.Handled = True
                YUK_GIT.Focus()
            End If
        End Sub

        ''' <summary>Whether a typed character may go into the box (all, for text inputs).</summary>
        Protected Overridable Function KarakterUygun(c As Char) As Boolean
            Return True
        End Function

        ''' <summary>The box's number: "1.234,5" (Turkish) or "1234.5"; blank or unreadable gives 0.</summary>
        Protected Function Sayi() As Double
            Dim s = Trim(Kutu.Text)
            If s = "" Then Return 0
            Dim d As Double
            If s.Contains(",") Then
                If Double.TryParse(s, Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("tr-TR"), d) Then Return d
            End If
            If Double.TryParse(s, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return Val(s)
        End Function
    End Class

    ''' <summary>Date input (dd.MM.yyyy).</summary>
    Public Class TbTarih
        Inherits EyazMetinKutusu
        Public TextBox1 As TextBox
        Public Sub New()
            TextBox1 = Kutu
            Kutu.MaxLength = 10
        End Sub
        ''' <summary>The date in the form SQL takes (through TTAR.TR2UK).</summary>
        Public Function TarihUk() As String
            Return eyazdll4.TTAR.TR2UK(TextBox1.Text)
        End Function
        Public Sub Yukle(ad As String, odakYaziRengi As Color, odakZeminRengi As Color, normalYaziRengi As Color, normalZeminRengi As Color, uzunluk As Integer, tarih As String, frm As Form)
            Hazirla(ad, odakYaziRengi, odakZeminRengi, normalYaziRengi, normalZeminRengi, uzunluk, tarih, frm)
        End Sub
        Protected Overrides Function KarakterUygun(c As Char) As Boolean
            Return Char.IsControl(c) OrElse Char.IsDigit(c) OrElse c = "."c OrElse c = "/"c
        End Function
    End Class

    ''' <summary>Time input (HH:mm:ss).</summary>
    Public Class TBSaat
        Inherits EyazMetinKutusu
        Public TextBox1 As TextBox
        Public Sub New()
            TextBox1 = Kutu
            Kutu.MaxLength = 8
        End Sub
        Protected Overrides Function KarakterUygun(c As Char) As Boolean
            Return Char.IsControl(c) OrElse Char.IsDigit(c) OrElse c = ":"c
        End Function
    End Class

    ''' <summary>Text input.</summary>
    Public Class Tmetin
        Inherits EyazMetinKutusu
        Public Metin As TextBox
        Public Sub New()
            Metin = Kutu
        End Sub
        Public Sub Yukle(ad As String, odakYaziRengi As Color, odakZeminRengi As Color, normalYaziRengi As Color, normalZeminRengi As Color, uzunluk As Integer, yazi As String, frm As Form)
            Hazirla(ad, odakYaziRengi, odakZeminRengi, normalYaziRengi, normalZeminRengi, uzunluk, yazi, frm)
        End Sub
    End Class

    ''' <summary>Number input; D_Deger is the typed number (0 when blank).</summary>
    Public Class Tsayi
        Inherits EyazMetinKutusu
        Public Sub New()
            Kutu.TextAlign = HorizontalAlignment.Right
        End Sub
        Public ReadOnly Property D_Deger As Double
            Get
                Return Sayi()
            End Get
        End Property
        Protected Overrides Function KarakterUygun(c As Char) As Boolean
            Return Char.IsControl(c) OrElse Char.IsDigit(c) OrElse c = ","c OrElse c = "."c OrElse c = "-"c
        End Function
    End Class

    ''' <summary>Number input with its TextBox public.</summary>
    Public Class TNsayi
        Inherits EyazMetinKutusu
        Public TextBox1 As TextBox
        Public Sub New()
            TextBox1 = Kutu
            Kutu.TextAlign = HorizontalAlignment.Right
        End Sub
        Public Function D_Deger() As Double
            Return Sayi()
        End Function
        Protected Overrides Function KarakterUygun(c As Char) As Boolean
            Return Char.IsControl(c) OrElse Char.IsDigit(c) OrElse c = ","c OrElse c = "."c OrElse c = "-"c
        End Function
    End Class
End Namespace
