Public Class StartTests

    <Fact>
    Public Sub ClosingTheMainWindowSavesTheSettingsOnce()
        Dim saved = 0
        AddHandler Global.My.MySettings.Default.SettingsSaving, Sub() saved += 1
        ' a second use of the settings, so a handler registered twice would save twice
        Global.My.Settings.Reload()
        Dim closeMainForm As EventHandler = Nothing
        closeMainForm = Sub()
                            RemoveHandler Application.Idle, closeMainForm
                            Application.OpenForms(0).Close()
                        End Sub
        AddHandler Application.Idle, closeMainForm
        Global.My.MyApplication.Main(New String() {})
        Assert.Equal(1, saved)
    End Sub
End Class
