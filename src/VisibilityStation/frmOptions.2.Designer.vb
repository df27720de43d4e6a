Namespace VisibilityStation
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SubtitleLabel As System.Windows.Forms.Label
    Friend WithEvents GeneralTabPage As System.Windows.Forms.TabPage
    Friend WithEvents IntervalLabel As System.Windows.Forms.Label
    Friend WithEvents IntervalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConfigValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpacityLabel As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents AppearanceTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ColorLabel As System.Windows.Forms.Label
    Friend WithEvents ColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FontLabel As System.Windows.Forms.Label
    Friend WithEvents HostTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PortLabel As System.Windows.Forms.Label
    Friend WithEvents NetworkTabPage As System.Windows.Forms.TabPage
    Friend WithEvents OptionsTabControl As System.Windows.Forms.TabControl
    Friend WithEvents AdvancedTabPage As System.Windows.Forms.TabPage
    Friend WithEvents HotkeyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HotkeyLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ConfirmValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserLabel As System.Windows.Forms.Label
    Friend WithEvents NewValueTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PathLabel As System.Windows.Forms.Label
    Friend WithEvents ApiKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScreenGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents WidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents HeightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WidthLabel As System.Windows.Forms.Label
    Friend WithEvents XOffsetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents YOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents BrowseLabel As System.Windows.Forms.Label
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents ButtonLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents DefaultButton As System.Windows.Forms.Button
    Friend WithEvents AutoConnectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents IconImageList As System.Windows.Forms.ImageList
    Friend WithEvents ShortcutLabel As System.Windows.Forms.Label
    Friend WithEvents KeyboardButton As RenleTro.OnScreenKeyboardButton
    Friend WithEvents LanguageLabel As System.Windows.Forms.Label
    Friend WithEvents LanguageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AlternateButton As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents VersionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetectButton As System.Windows.Forms.Button
    Friend WithEvents ShowWarningsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AutoHideCheckBox As System.Windows.Forms.CheckBox
End Class
End Namespace
