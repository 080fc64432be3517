Namespace ec
    ''' <summary>
    ''' The basic-settings dialog: how the map service checks the key, where map tiles come from
    ''' and the folder of the tile cache. It shows the stored settings and saves them on OK.
    ''' </summary>
    Friend Class SettingsDialog
        Inherits Form

        ''' <summary>
        ''' Each row is a label and a box placed by AddRow; the boxes sit 32 pixels apart (tops 12,
        ''' 44 and 76), and the OK and Cancel buttons sit below them at 114.
        ''' </summary>
        Friend WithEvents VerificationModeBox As New ComboBox()
        Friend WithEvents LoadMapModeBox As New ComboBox()
        Friend WithEvents MapCachePathBox As New TextBox()
        Friend WithEvents SaveButton As New Button()
        Friend WithEvents CloseButton As New Button()

        Public Sub New()
            Text = "基本设置"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(360, 150)
            AddRow("验证方式", VerificationModeBox, 12)
            AddRow("地图加载方式", LoadMapModeBox, 44)
            AddRow("地图缓存路径", MapCachePathBox, 76)
            VerificationModeBox.DropDownStyle = ComboBoxStyle.DropDownList
            ' The items are the boxed enum values themselves, not their names, so the Load handler
            ' can select the stored value directly and the Save handler can cast the selection
            ' straight back to the enum; as a DropDownList the box offers only these values.
            VerificationModeBox.Items.AddRange([Enum].GetValues(GetType(gl.RunMode)).Cast(Of Object)().ToArray())
            LoadMapModeBox.DropDownStyle = ComboBoxStyle.DropDownList
            LoadMapModeBox.Items.AddRange([Enum].GetValues(GetType(gj.CacheMode)).Cast(Of Object)().ToArray())
            SaveButton.Text = "确定"
            SaveButton.SetBounds(184, 114, 75, 25)
            CloseButton.Text = "取消"
            ' Cancel closes the dialog through its DialogResult without writing anything, so the
            ' stored settings change only in SaveButton_Click.
            CloseButton.DialogResult = DialogResult.Cancel
            CloseButton.SetBounds(270, 114, 75, 25)
            Controls.Add(SaveButton)
            Controls.Add(CloseButton)
            AcceptButton = SaveButton
            CancelButton = CloseButton
        End Sub

        Private Sub AddRow(ByVal caption As String, ByVal box As Control, ByVal top As Integer)
            Dim label As New Label()
            label.Text = caption
            label.SetBounds(12, top + 4, 90, 20)
            box.SetBounds(105, top, 240, 24)
            Controls.Add(label)
            Controls.Add(box)
        End Sub

        ''' <summary>
        ''' The boxes are filled from the stored settings each time the dialog loads, so a reopened
        ''' dialog shows what was last saved, not what was last typed.
        ''' </summary>
        Private Sub SettingsDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            VerificationModeBox.SelectedItem = App.Settings.AppSettings.VerificationMode
            LoadMapModeBox.SelectedItem = App.Settings.AppSettings.LoadMapMode
            MapCachePathBox.Text = App.Settings.AppSettings.GetMapCachePath()
        End Sub

        Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
            ' If nothing is selected, the cast of Nothing gives the enum's 0 member (IpWhitelist
            ' or ServerOnly).
            App.Settings.AppSettings.VerificationMode = CType(VerificationModeBox.SelectedItem, gl.RunMode)
            App.Settings.AppSettings.LoadMapMode = CType(LoadMapModeBox.SelectedItem, gj.CacheMode)
            ' Surrounding spaces are trimmed from the path before it is stored; setting
            ' DialogResult to OK then closes a dialog shown with ShowDialog.
            App.Settings.AppSettings.SetMapCachePath(MapCachePathBox.Text.Trim())
            DialogResult = DialogResult.OK
        End Sub
    End Class
End Namespace
