' Stand-in for the eyaz library's message boxes and wait cursor (eyazdll4.MKUTU, SORU, FARE).
'
' For a user: MKUTU/SORU show a real modal MessageBox. Tip "T" = OK only; "EH" = Evet/Hayır with Evet
' as the default button; "HE" = Evet/Hayır with Hayır as the default. The answer comes back as XL_Evet
' ("E") or XL_Hayir ("H"); an OK box returns XL_Evet.
'
' TEST HOOK (class eyaz.MesajKutusu): a test sets MesajKutusu.TestModu = True (or enqueues answers);
' then no window opens: every box is recorded in MesajKutusu.Gosterilenler (newest last; each with
' Baslik, Metin, Tip; MesajKutusu.SonMetin is the last text) and is answered from the queue
' MesajKutusu.Cevaplar ("E"/"H"); with the queue empty a question is answered with its default button
' ("EH" -> "E", "HE" -> "H") and an OK box with "E". MesajKutusu.Sifirla() clears both and ends test mode.
'   MesajKutusu.Sifirla() : MesajKutusu.TestModu = True : MesajKutusu.Cevaplar.Enqueue("E")
'   ... call the form's handler ...
'   Assert.Equal("Bağlantı Adı boş olamaz.", MesajKutusu.SonMetin)

Namespace eyaz
    Public Class GosterilenMesaj
        Public Baslik As String
        Public Metin As String
        Public Tip As String
        Public Cevap As String
        Public Overrides Function ToString() As String
            Return Baslik & ": " & Metin
        End Function
    End Class

    Public Class MesajKutusu
        Public Shared TestModu As Boolean = False
        Public Shared ReadOnly Cevaplar As New Queue(Of String)
        Public Shared ReadOnly Gosterilenler As New List(Of GosterilenMesaj)

        Public Shared ReadOnly Property SonMetin As String
            Get
                SyncLock Gosterilenler
                    If Gosterilenler.Count = 0 Then Return ""
                    Return Gosterilenler(Gosterilenler.Count - 1).Metin
                End SyncLock
            End Get
        End Property

        ''' <summary>The texts of all boxes shown so far (oldest first).</summary>
        Public Shared Function Metinler() As List(Of String)
            SyncLock Gosterilenler
                Return Gosterilenler.Select(Function(g) g.Metin).ToList()
            End SyncLock
        End Function

        Public Shared Sub Sifirla()
            SyncLock Gosterilenler
                Gosterilenler.Clear()
                Cevaplar.Clear()
                TestModu = False
            End SyncLock
        End Sub

        Friend Shared Function Goster(baslik As String, metin As String, tip As String) As String
            tip = UCase(Trim(tip & ""))
            Dim soru = (tip = "EH" OrElse tip = "HE")
            Dim kayit As New GosterilenMesaj With {.Baslik = baslik, .Metin = metin, .Tip = tip}
            Dim testte As Boolean
            SyncLock Gosterilenler
                testte = TestModu OrElse Cevaplar.Count > 0
                If testte Then
                    If Cevaplar.Count > 0 Then
                        kayit.Cevap = Cevaplar.Dequeue()
                    ElseIf tip = "HE" Then
                        kayit.Cevap = XL_Hayir
                    Else
                        kayit.Cevap = XL_Evet
                    End If
                    If Not soru Then kayit.Cevap = XL_Evet
                End If
                Gosterilenler.Add(kayit)
            End SyncLock
            If testte Then Return kayit.Cevap

            Dim simge = MessageBoxIcon.Information
            Dim b = LCase(baslik & "")
            If b.StartsWith("hata") Then simge = MessageBoxIcon.Error
            If b.StartsWith("uyar") OrElse b.StartsWith("dikkat") Then simge = MessageBoxIcon.Warning
            If soru Then simge = MessageBoxIcon.Question
            Dim cevap As DialogResult
            If soru Then
                cevap = MessageBox.Show(metin, baslik, MessageBoxButtons.YesNo, simge, If(tip = "HE", MessageBoxDefaultButton.Button2, MessageBoxDefaultButton.Button1))
                kayit.Cevap = If(cevap = DialogResult.Yes, XL_Evet, XL_Hayir)
            Else
                MessageBox.Show(metin, baslik, MessageBoxButtons.OK, simge)
                kayit.Cevap = XL_Evet
            End If
            Return kayit.Cevap
        End Function
    End Class

    Partial Public Module eyazdll4
        Public Function MKUTU(mesaj As String, tip As String, baslik As String) As String
            Return MesajKutusu.Goster(baslik, mesaj, tip)
        End Function

        Public Function SORU(baslik As String, mesaj As String, tip As String) As String
            Return MesajKutusu.Goster(baslik, mesaj, tip)
        End Function

        ''' <summary>durum 1: wait cursor on the form; 0: normal cursor.</summary>
        Public Sub FARE(frm As Form, durum As Integer)
            Dim c = If(durum = 1, Cursors.WaitCursor, Cursors.Default)
            If frm IsNot Nothing Then frm.Cursor = c
            Cursor.Current = c
            Application.UseWaitCursor = False
        End Sub
    End Module
End Namespace
