' Part of the eyaz stand-in project, not a stand-in itself: Mono glue for modal dialogs that hide
' themselves (Me.Visible = False) instead of closing, as the program's pickers STOK_Y, STOKFIYAT and CARI_Y
' do so that the caller can still read their choice. Mono's Form.ShowDialog disables every other open form
' (Control.Enabled = False, kept in the dialog's private list disabled_by_showdialog) and enables them
' again only in the dialog's OnFormClosed, which a hidden dialog never reaches; on .NET hiding the dialog
' ends the modal loop and the other windows are usable again. Under Mono the main window and the calling
' form would stay disabled for good (and code that tests a control's Enabled, like FListe's grid with
' Button7.Enabled, would ignore the pick).
' ModalUyum.Kur(), called once on the UI thread at start, watches the open forms on Application.Idle;
' when a modal dialog is hidden, or disposed while shown (A_INFO's Kapat), the forms
' its ShowDialog disabled are enabled again. On .NET the private
' list does not exist and Kur does nothing.
Imports System.Reflection

Namespace eyaz
    Public Module ModalUyum
        Private ReadOnly KapaliAlani As FieldInfo = GetType(Form).GetField("disabled_by_showdialog", BindingFlags.NonPublic Or BindingFlags.Instance)
        Private ReadOnly Izlenen As New HashSet(Of Form)
        Private Kurulu As Boolean

        Public Sub Kur()
            If Kurulu OrElse KapaliAlani Is Nothing Then Exit Sub
            Kurulu = True
            AddHandler Application.Idle, AddressOf Izle
        End Sub

        Private Sub Izle(sender As Object, e As EventArgs)
            For Each F As Form In Application.OpenForms
                If F.Modal AndAlso Izlenen.Add(F) Then
                    AddHandler F.VisibleChanged, AddressOf Gorunurluk
                    AddHandler F.Disposed, Sub()
                                               Izlenen.Remove(F)
                                               Gorunurluk(F, EventArgs.Empty)
                                           End Sub
                End If
            Next
        End Sub

        Private Sub Gorunurluk(sender As Object, e As EventArgs)
            Dim F = DirectCast(sender, Form)
            If F.Visible AndAlso Not F.IsDisposed Then Exit Sub
            Dim Kapali = TryCast(KapaliAlani.GetValue(F), ArrayList)
            If Kapali Is Nothing Then Exit Sub
            For Each D As Form In Kapali
                If Not D.IsDisposed Then D.Enabled = True
            Next
            Kapali.Clear()
        End Sub
    End Module
End Namespace
