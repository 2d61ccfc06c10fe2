' Builds a demonstration form in which each clickable item shows an information message box naming
' what was clicked, and a combo box switches the TaskBar1 control between its themes. The click
' handlers share no state and can fire in any order. The combo box handler maps the selected index
' to a theme and writes a matching description into Label3.
Partial Public Class Example
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The click handlers take no sender or event arguments, which Visual Basic allows through
    ''' relaxed delegate conversion. Each one only shows a fixed, modal OK dialog and changes
    ''' nothing else.
    ''' </summary>
    Private Sub renFolder_Click() Handles renFolder.Click
        MessageBox.Show("Rename this folder clicked", "Rename this folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub mvFolder_Click() Handles mvFolder.Click
        MessageBox.Show("Move this folder clicked", "Move this folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub cpFolder_Click() Handles cpFolder.Click
        MessageBox.Show("Copy this folder clicked", "Copy this folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub shFolder_Click() Handles shFolder.Click
        MessageBox.Show("Share this folder clicked", "Share this folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub aDrive_Click() Handles aDrive.Click
        MessageBox.Show("Floppy Drive clicked", "Floppy Drive", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub desktop_Click() Handles desktop.Click
        MessageBox.Show("Desktop clicked", "Desktop", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub shDocs_Click() Handles shDocs.Click
        MessageBox.Show("Share Documents clicked", "Share Documents", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub myDocs_Click() Handles myDocs.Click
        MessageBox.Show("My Documents clicked", "My Documents", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub myComp_Click() Handles myComp.Click
        MessageBox.Show("My Computer clicked", "My Computer", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub delFolder_Click() Handles delFolder.Click
        MessageBox.Show(" Delete this folder clicked", "Delete this folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The case order must match the order of the combo box items. For example, selecting index
        ' 2 sets the Silver theme. Any index outside 0 to 3, including -1 when nothing is
        ' selected, matches no case and leaves both the theme and the label unchanged.
        Select Case ComboBox1.SelectedIndex
            Case 0
                TaskBar1.Themes = Britevan.Windows.Forms.TaskBar.mNumTheme.Blue
                Label3.Text = "Applies Windows XP and TaskBar Default Blue Theme."
            Case 1
                TaskBar1.Themes = Britevan.Windows.Forms.TaskBar.mNumTheme.OliveGreen
                Label3.Text = "Applies Windows XP Olive Green Theme."
            Case 2
                TaskBar1.Themes = Britevan.Windows.Forms.TaskBar.mNumTheme.Silver
                Label3.Text = "Applies Windows XP Silver Theme."
            Case 3
                ' With this theme, the colors come from whatever TaskBar properties were set in
                ' design mode rather than from a preset.
                TaskBar1.Themes = Britevan.Windows.Forms.TaskBar.mNumTheme.Custom
                Label3.Text = "Enables you to change the colors through TaskBar Properties in Design Mode."
        End Select
    End Sub

End Class
