''' <summary>
''' Saving the Options dialog writes the settings to the registry with the password encrypted, and
''' starting the control panel reads them back into the Settings module. Blank or whitespace-only
''' fields are refused one at a time, in field order, with focus moved to the offending box and
''' nothing saved. When no licence is stored, the start shows its message and then the Options
''' dialog. FormTests clears the settings before each test, so every test starts as on a first
''' start.
''' </summary>
Public Class StartAndOptionsTests
    Inherits FormTests

    Private Shared Function ShowOptions(ByVal sCompany As String, ByVal sLicense As String, ByVal sPassword As String, ByVal sDataTarget As String) As Options
        Dim oOptions As New Options()
        oOptions.Show()
        oOptions.txtCompany.Text = sCompany
        oOptions.txtLicense.Text = sLicense
        oOptions.txtPWD.Text = sPassword
        oOptions.txtDataTarget.Text = sDataTarget
        Return oOptions
    End Function

    <Fact>
    Public Sub Options_Save_IsReadBackByStart_WithThePasswordEncrypted()
        ' The company is given with surrounding spaces and read back as "Acme", so it is trimmed
        ' on the way through. After a successful save the dialog is hidden.
        Dim oOptions As Options = ShowOptions(" Acme ", "LIC-1", "secret", "http://127.0.0.1:1/ChangePharmacy.asmx")
        oOptions.ButtonSave.PerformClick()
        Assert.False(oOptions.Visible)

        Dim sStored As String = GetSetting(Dialogs.Product, "Settings", "Password", "")
        ' LanroraEnCrypt uses a fresh IV on each call, so the stored text can only be checked by
        ' decrypting it, not by comparing it with a second encryption.
        Assert.NotEqual("secret", sStored)
        Assert.Equal("secret", New LanroraCrypt.LanroraCrypt().LanroraDeCrypt(sStored))

        ' Only the module is cleared and the registry is left as saved, so the values checked
        ' below can only come from the start reading the registry.
        Settings.Company = "" : Settings.DataTarget = "" : Settings.License = "" : Settings.Password = ""
        SaveSetting(Dialogs.Product, "Settings", "Version", "7.1")
        Using oDialogs As New Dialogs()
            Call New ControlPanel().Show()
        End Using
        Assert.Equal("Acme", Settings.Company)
        Assert.Equal("LIC-1", Settings.License)
        Assert.Equal("secret", Settings.Password)
        Assert.Equal("http://127.0.0.1:1/ChangePharmacy.asmx", Settings.DataTarget)
        Assert.Equal("7.1", Settings.Version)
    End Sub

    <Fact>
    Public Sub Options_Save_WarnsOfTheFirstBlankFieldInOrder_AndSavesNothing()
        Dim oOptions As Options = ShowOptions("   ", "", "", " ")
        Dim arrSteps() As Tuple(Of TextBox, String, String) = {
            Tuple.Create(oOptions.txtCompany, "Acme", "You must first enter your company's name!"),
            Tuple.Create(oOptions.txtLicense, "LIC-1", "You must first enter your company's license for PrinoVex!"),
            Tuple.Create(oOptions.txtPWD, "secret", "You must first enter your company's password for PrinoVex!"),
            Tuple.Create(oOptions.txtDataTarget, "http://127.0.0.1:1/", "You must first enter your company's website address!")}
        ' Each pass warns about the first blank box and focuses it, then fills that box so that
        ' the next pass reaches the next one. The last box is filled after the final click, so
        ' Save never succeeds.
        For Each oStep In arrSteps
            Using oDialogs As New Dialogs()
                oOptions.ButtonSave.PerformClick()
                Assert.Equal({oStep.Item3}, oDialogs.Seen)
            End Using
            Assert.True(oOptions.Visible)
            Assert.Same(oStep.Item1, oOptions.ActiveControl)
            oStep.Item1.Text = oStep.Item2
        Next
        Assert.Equal("", GetSetting(Dialogs.Product, "Settings", "CompanyName", ""))
        Assert.Equal("", Settings.Company)
    End Sub

    <Fact>
    Public Sub Start_WithEmptyLicenceSettings_ShowsItsMessageThenOptions()
        Dim oPanel As New ControlPanel()
        Using oDialogs As New Dialogs()
            oPanel.Show()
            Assert.Equal({"Your License and/or Password settings are empty!", "Options"}, oDialogs.Seen)
        End Using
        ' Nothing is stored and Options was cancelled, yet DataTarget still ends up with this
        ' default address.
        Assert.Equal("http://www.sitename.com/Services/ChangePharmacy.asmx", Settings.DataTarget)
        Assert.False(oPanel.txtOrderID.Enabled)
        Assert.False(oPanel.btnFindOrder.Enabled)
    End Sub

End Class
