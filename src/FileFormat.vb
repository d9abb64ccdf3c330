''' <summary>
''' Builds a file name pattern from typed text and placeholders picked from a list, and shows a
''' sample name as the pattern changes. Double-clicking a list item appends that item's text to the
''' pattern. Typed characters that file names can't contain are rejected. Each preview replaces
''' &lt;deviceid&gt; and &lt;counter&gt; with fixed values and &lt;date&gt; and &lt;time&gt; with
''' the current clock, then adds ".csv". Add and Cancel both set DialogResult and hide the form, and
''' the caller reads the pattern afterwards.
''' </summary>
Public Class FileFormat

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If Me.ListView1.SelectedItems.Count > 0 Then
            Me.txtFormat.Text = Me.txtFormat.Text & Me.ListView1.SelectedItems(0).Text
            ' For example, the pattern "<deviceid>_<counter>" shows "Sample: 123456_1.csv".
            Me.lblExample.Text = "Sample: " & Me.txtFormat.Text.Replace("<deviceid>", "123456").Replace("<date>", Format(Today(), "yyyyMMdd")).Replace("<time>", Format(Now(), "HHmmss")).Replace("<counter>", "1") & ".csv"
            Me.txtFormat.Focus()
            ' The caret goes to the end so further typing follows the inserted placeholder.
            Me.txtFormat.SelectionStart = Me.txtFormat.Text.Length
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Clearing the text raises TextChanged, which resets the sample to "Sample: .csv".
        Me.txtFormat.Text = ""

    End Sub

    Private Sub txtFormat_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFormat.KeyPress
        Select Case e.KeyChar
            ' Only typed keys are checked. Because "<" and ">" are blocked, placeholders can be
            ' entered only by double-clicking the list.
            Case "*", "|", "\", "/", ":", """", "<", ">", "?"
                ' Because it is Static, one ToolTip is created on the first rejected key and
                ' reused after that.
                Static tooltip As New ToolTip
                tooltip.IsBalloon = True
                tooltip.Show("A file name can't contain any of the following characters: " & vbCrLf & "* | \ / : "" < > ?", Me.txtFormat, CInt(Me.txtFormat.Left + (Me.txtFormat.Width / 2)), -60, 3000)
                ' Marking the key handled drops it, so it never reaches the text box.
                e.Handled = True
        End Select

    End Sub

    Private Sub txtFormat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormat.TextChanged
        Me.lblExample.Text = "Sample: " & Me.txtFormat.Text.Replace("<deviceid>", "123456").Replace("<date>", Format(Today(), "yyyyMMdd")).Replace("<time>", Format(Now(), "HHmmss")).Replace("<counter>", "1") & ".csv"

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel tells the caller to ignore whatever pattern was entered.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Hide, not Close, so the caller can still read txtFormat.Text.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
