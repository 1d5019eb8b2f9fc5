<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SecurityForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SecurityForm))
        Me.BackBTN = New System.Windows.Forms.Button()
        Me.SaveBTN = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.SuspendLayout()
        '
        'BackBTN
        '
        Me.BackBTN.Location = New System.Drawing.Point(387, 10)
        Me.BackBTN.Name = "BackBTN"
        Me.BackBTN.Size = New System.Drawing.Size(113, 23)
        Me.BackBTN.TabIndex = 16
        Me.BackBTN.TabStop = False
        Me.BackBTN.Text = "Back"
        Me.BackBTN.UseVisualStyleBackColor = True
        '
        'SaveBTN
        '
        Me.SaveBTN.Location = New System.Drawing.Point(268, 10)
        Me.SaveBTN.Name = "SaveBTN"
        Me.SaveBTN.Size = New System.Drawing.Size(113, 23)
        Me.SaveBTN.TabIndex = 15
        Me.SaveBTN.TabStop = False
        Me.SaveBTN.Text = "Save"
        Me.SaveBTN.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        Me.TextBox1.TabIndex = 14
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Items.AddRange(New Object() {"android.permission.SEND_SMS", "android.permission.SEND_SMS_NO_CONFIRMATION", "android.permission.RECEIVE_SMS", "android.permission.RECEIVE_MMS", "android.permission.RECEIVE_EMERGENCY_BROADCAST", "android.permission.READ_CELL_BROADCASTS", "android.permission.READ_SMS", "android.permission.WRITE_SMS", "android.permission.RECEIVE_WAP_PUSH", "android.permission.READ_CONTACTS", "android.permission.WRITE_CONTACTS", "android.permission.BIND_DIRECTORY_SEARCH", "android.permission.READ_CALL_LOG", "android.permission.WRITE_CALL_LOG", "android.permission.READ_SOCIAL_STREAM", "android.permission.WRITE_SOCIAL_STREAM", "android.permission.READ_PROFILE", "android.permission.WRITE_PROFILE", "android.permission.READ_CALENDAR", "android.permission.WRITE_CALENDAR", "android.permission.READ_USER_DICTIONARY", "android.permission.WRITE_USER_DICTIONARY", "com.android.browser.permission.READ_HISTORY_BOOKMARKS", "com.android.browser.permission.WRITE_HISTORY_BOOKMARKS", "com.android.alarm.permission.SET_ALARM", "com.android.voicemail.permission.ADD_VOICEMAIL", "android.permission.ACCESS_FINE_LOCATION", "android.permission.ACCESS_COARSE_LOCATION", "android.permission.ACCESS_MOCK_LOCATION", "android.permission.ACCESS_LOCATION_EXTRA_COMMANDS", "android.permission.INSTALL_LOCATION_PROVIDER", "android.permission.INTERNET", "android.permission.ACCESS_NETWORK_STATE", "android.permission.ACCESS_WIFI_STATE", "android.permission.CHANGE_WIFI_STATE", "android.permission.ACCESS_WIMAX_STATE", "android.permission.CHANGE_WIMAX_STATE", "android.permission.BLUETOOTH", "android.permission.BLUETOOTH_ADMIN", "android.permission.BLUETOOTH_STACK", "android.permission.NFC", "android.permission.CONNECTIVITY_INTERNAL", "android.permission.RECEIVE_DATA_ACTIVITY_CHANGE", "android.permission.GET_ACCOUNTS", "android.permission.AUTHENTICATE_ACCOUNTS", "android.permission.USE_CREDENTIALS", "android.permission.MANAGE_ACCOUNTS", "android.permission.ACCOUNT_MANAGER", "android.permission.CHANGE_WIFI_MULTICAST_STATE", "android.permission.VIBRATE", "android.permission.FLASHLIGHT", "android.permission.WAKE_LOCK", "android.permission.MODIFY_AUDIO_SETTINGS", "android.permission.MANAGE_USB", "android.permission.ACCESS_MTP", "android.permission.HARDWARE_TEST", "android.permission.NET_ADMIN", "android.permission.REMOTE_AUDIO_PLAYBACK", "android.permission.RECORD_AUDIO", "android.permission.CAMERA", "android.permission.PROCESS_OUTGOING_CALLS", "android.permission.MODIFY_PHONE_STATE", "android.permission.READ_PHONE_STATE", "android.permission.READ_PRIVILEGED_PHONE_STATE", "android.permission.CALL_PHONE", "android.permission.USE_SIP", "android.permission.READ_EXTERNAL_STORAGE", "android.permission.WRITE_EXTERNAL_STORAGE", "android.permission.WRITE_MEDIA_STORAGE", "android.permission.DISABLE_KEYGUARD", "android.permission.GET_TASKS", "android.permission.INTERACT_ACROSS_USERS", "android.permission.INTERACT_ACROSS_USERS_FULL", "android.permission.MANAGE_USERS", "android.permission.GET_DETAILED_TASKS", "android.permission.REORDER_TASKS", "android.permission.REMOVE_TASKS", "android.permission.START_ANY_ACTIVITY", "android.permission.RESTART_PACKAGES", "android.permission.KILL_BACKGROUND_PROCESSES", "android.permission.SYSTEM_ALERT_WINDOW", "android.permission.SET_WALLPAPER", "android.permission.SET_WALLPAPER_HINTS", "android.permission.SET_TIME", "android.permission.SET_TIME_ZONE", "android.permission.EXPAND_STATUS_BAR", "android.permission.READ_SYNC_SETTINGS", "android.permission.WRITE_SYNC_SETTINGS", "android.permission.READ_SYNC_STATS", "android.permission.SET_SCREEN_COMPATIBILITY", "android.permission.ACCESS_ALL_EXTERNAL_STORAGE", "android.permission.CHANGE_CONFIGURATION", "android.permission.WRITE_SETTINGS", "android.permission.WRITE_GSERVICES", "android.permission.SET_SCREEN_COMPATIBILITY", "android.permission.CHANGE_CONFIGURATION", "android.permission.FORCE_STOP_PACKAGES", "android.permission.RETRIEVE_WINDOW_CONTENT", "android.permission.SET_ANIMATION_SCALE", "android.permission.PERSISTENT_ACTIVITY", "android.permission.GET_PACKAGE_SIZE", "android.permission.SET_PREFERRED_APPLICATIONS", "android.permission.RECEIVE_BOOT_COMPLETED", "android.permission.BROADCAST_STICKY", "android.permission.MOUNT_UNMOUNT_FILESYSTEMS", "android.permission.MOUNT_FORMAT_FILESYSTEMS", "android.permission.ASEC_ACCESS", "android.permission.ASEC_CREATE", "android.permission.ASEC_DESTROY", "android.permission.ASEC_MOUNT_UNMOUNT", "android.permission.ASEC_RENAME", "android.permission.WRITE_APN_SETTINGS", "android.permission.SUBSCRIBED_FEEDS_READ", "android.permission.SUBSCRIBED_FEEDS_WRITE", "android.permission.CHANGE_NETWORK_STATE", "android.permission.CLEAR_APP_CACHE", "android.permission.ALLOW_ANY_CODEC_FOR_PLAYBACK", "android.permission.WRITE_SECURE_SETTINGS", "android.permission.DUMP", "android.permission.READ_LOGS", "android.permission.SET_DEBUG_APP", "android.permission.SET_PROCESS_LIMIT", "android.permission.SET_ALWAYS_FINISH", "android.permission.SIGNAL_PERSISTENT_PROCESSES", "android.permission.DIAGNOSTIC", "android.permission.STATUS_BAR", "android.permission.STATUS_BAR_SERVICE", "android.permission.FORCE_BACK", "android.permission.UPDATE_DEVICE_STATS", "android.permission.INTERNAL_SYSTEM_WINDOW", "android.permission.MANAGE_APP_TOKENS", "android.permission.FREEZE_SCREEN", "android.permission.INJECT_EVENTS", "android.permission.FILTER_EVENTS", "android.permission.RETRIEVE_WINDOW_INFO", "android.permission.TEMPORARY_ENABLE_ACCESSIBILITY", "android.permission.MAGNIFY_DISPLAY", "android.permission.SET_ACTIVITY_WATCHER", "android.permission.SHUTDOWN", "android.permission.STOP_APP_SWITCHES", "android.permission.READ_INPUT_STATE", "android.permission.BIND_INPUT_METHOD", "android.permission.BIND_ACCESSIBILITY_SERVICE", "android.permission.BIND_TEXT_SERVICE", "android.permission.BIND_VPN_SERVICE", "android.permission.BIND_WALLPAPER", "android.permission.BIND_DEVICE_ADMIN", "android.permission.SET_ORIENTATION", "android.permission.SET_POINTER_SPEED", "android.permission.SET_KEYBOARD_LAYOUT", "android.permission.INSTALL_PACKAGES", "android.permission.CLEAR_APP_USER_DATA", "android.permission.DELETE_CACHE_FILES", "android.permission.DELETE_PACKAGES", "android.permission.MOVE_PACKAGE", "android.permission.CHANGE_COMPONENT_ENABLED_STATE", "android.permission.GRANT_REVOKE_PERMISSIONS", "android.permission.ACCESS_SURFACE_FLINGER", "android.permission.READ_FRAME_BUFFER", "android.permission.CONFIGURE_WIFI_DISPLAY", "android.permission.CONTROL_WIFI_DISPLAY", "android.permission.BRICK", "android.permission.REBOOT", "android.permission.DEVICE_POWER", "android.permission.NET_TUNNELING", "android.permission.FACTORY_TEST", "android.permission.BROADCAST_PACKAGE_REMOVED", "android.permission.BROADCAST_SMS", "android.permission.BROADCAST_WAP_PUSH", "android.permission.MASTER_CLEAR", "android.permission.CALL_PRIVILEGED", "android.permission.PERFORM_CDMA_PROVISIONING", "android.permission.CONTROL_LOCATION_UPDATES", "android.permission.ACCESS_CHECKIN_PROPERTIES", "android.permission.PACKAGE_USAGE_STATS", "android.permission.BATTERY_STATS", "android.permission.BACKUP", "android.permission.CONFIRM_FULL_BACKUP", "android.permission.BIND_REMOTEVIEWS", "android.permission.BIND_APPWIDGET", "android.permission.BIND_KEYGUARD_APPWIDGET", "android.permission.MODIFY_APPWIDGET_BIND_PERMISSIONS", "android.permission.CHANGE_BACKGROUND_DATA_SETTING", "android.permission.GLOBAL_SEARCH", "android.permission.GLOBAL_SEARCH_CONTROL", "android.permission.SET_WALLPAPER_COMPONENT", "android.permission.READ_DREAM_STATE", "android.permission.WRITE_DREAM_STATE", "android.permission.ACCESS_CACHE_FILESYSTEM", "android.permission.COPY_PROTECTED_DATA", "android.permission.CRYPT_KEEPER", "android.permission.READ_NETWORK_USAGE_HISTORY", "android.permission.MANAGE_NETWORK_POLICY", "android.permission.MODIFY_NETWORK_ACCOUNTING", "android.intent.category.MASTER_CLEAR.permission.C2D_MESSAGE", "android.permission.PACKAGE_VERIFICATION_AGENT", "android.permission.BIND_PACKAGE_VERIFIER", "android.permission.SERIAL_PORT", "android.permission.ACCESS_CONTENT_PROVIDERS_EXTERNALLY", "android.permission.UPDATE_LOCK"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(12, 39)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(488, 304)
        Me.CheckedListBox1.TabIndex = 13
        '
        'SecurityForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 357)
        Me.ControlBox = False
        Me.Controls.Add(Me.BackBTN)
        Me.Controls.Add(Me.SaveBTN)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SecurityForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Check confirm needed permissions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BackBTN As System.Windows.Forms.Button
    Friend WithEvents SaveBTN As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
End Class
