' A small browser window in which toolbar buttons and the address combo box drive the WebBrowser
' control, and its navigation and status events update the form title, the address text and the
' status label. Requests to open a new window are handled by opening another instance of this same
' form.
Option Explicit On
Public Class Form1
    Private Sub 转到_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 转到.Click
        WebBrowser1.Navigate(ComboBox_url.Text)
    End Sub

    Private Sub 前进_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 前进.Click
        WebBrowser1.GoForward()
    End Sub

    Private Sub 后退_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 后退.Click
        WebBrowser1.GoBack()
    End Sub

    Private Sub 停止_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 停止.Click
        WebBrowser1.Stop()
    End Sub

    Private Sub 刷新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 刷新.Click
        WebBrowser1.Refresh()
    End Sub

    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        Me.Text = WebBrowser1.DocumentTitle
        ' The typed address is replaced by the URL of the loaded document, so the box shows where
        ' navigation ended up.
        ComboBox_url.Text = WebBrowser1.Url.ToString
    End Sub

    Private Sub WebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.StatusTextChanged
        label_state.Text = WebBrowser1.StatusText
    End Sub

    Private Sub ComboBox_url_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox_url.KeyDown
        If e.KeyCode = Keys.Enter Then
            WebBrowser1.Navigate(ComboBox_url.Text)
            ' This keeps the history at five entries: with five items, index 0, the oldest, is
            ' removed and the add brings the count back to five. Repeated addresses are not
            ' filtered.
            If ComboBox_url.Items.Count > 4 Then
                ComboBox_url.Items.RemoveAt(0)
            End If
            ComboBox_url.Items.Add(ComboBox_url.Text)
        End If
    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        ' Cancelling stops the control from opening its own window.
        e.Cancel = True
        ' The target is read from the status text, so this depends on that text holding the link's
        ' address when the request fires.
        Dim url = WebBrowser1.StatusText
        Dim newWindow = New Form1
        newWindow.Show()
        newWindow.WebBrowser1.Navigate(url)
    End Sub
End Class
