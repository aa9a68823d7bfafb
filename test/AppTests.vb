''' <summary>
''' Runs the application with no arguments and asserts that the settings-saving event fired exactly
''' once.
''' </summary>
Public Class AppTests

    <Fact>
    Public Sub RunShowsMainWindowAndSavesSettingsOnceOnExit()
        Dim saves = 0
        Dim settings = My.Settings
        AddHandler My.Settings.SettingsSaving, Sub() saves += 1
        ' Idle fires once pending messages are processed, so a form is closed only after it is
        ' shown.
        AddHandler System.Windows.Forms.Application.Idle,
            Sub()
                If My.Application.OpenForms.Count > 0 Then My.Application.OpenForms(0).Close()
            End Sub
        My.Application.Run(New String() {})
        Assert.Equal(1, saves)
    End Sub
End Class
