''' <summary>
''' Runs the application with no arguments while an Idle handler closes the first open form whenever
''' the message loop goes idle, then asserts that the settings-saving event fired before Run
''' returned.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsAreSavedWhenTheProgramShutsDown()
        Dim saved As Boolean = False
        AddHandler Global.My.Settings.SettingsSaving, Sub(sender, e) saved = True
        AddHandler Global.System.Windows.Forms.Application.Idle,
            Sub(sender, e)
                If Global.System.Windows.Forms.Application.OpenForms.Count > 0 Then
                    Global.System.Windows.Forms.Application.OpenForms(0).Close()
                End If
            End Sub
        Global.My.Application.Run(New String() {})
        Assert.True(saved)
    End Sub
End Class
