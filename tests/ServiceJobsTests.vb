Imports System.Net
Imports System.Reflection

''' <summary>The licence check and the jobs behind it, against the service stand-in.</summary>
Public Class ServiceJobsTests
    Inherits FormTests

    ''' <summary>The stand-in runs once for all tests on a free port; the proxy sends every call
    ''' there, the licence call's fixed address included.</summary>
    Private Shared ReadOnly s_sPharmacyUrl As String = StartStandIn()

    Private Shared Function StartStandIn() As String
        Dim oFree As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oFree.Start()
        Dim nPort As Integer = CType(oFree.LocalEndpoint, IPEndPoint).Port
        oFree.Stop()
        ServiceStandIn.Serve(nPort)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & nPort)
        Return "http://127.0.0.1:" & nPort & "/Services/ChangePharmacy.asmx"
    End Function

    ''' <summary>
    ''' GetMethod finds a non-public instance method of ControlPanel by name, and Invoke calls it
    ''' with no arguments and returns its result as an Object. A misspelt name makes GetMethod
    ''' return Nothing, so the call throws NullReferenceException.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal oPanel As ControlPanel, ByVal sName As String) As Object
        Return GetType(ControlPanel).GetMethod(sName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oPanel, Nothing)
    End Function

    ''' <summary>Starts the program with empty settings, so that the start stops before the licence
    ''' check, then goes on from behind it as CheckOptions does: company and target set, the
    ''' connection checked, the controls enabled.</summary>
    Private Shared Function OpenBehindTheLicenceCheck() As ControlPanel
        Dim oPanel As New ControlPanel()
        ' While Show runs, Dialogs answers the empty-settings message with No and the Options
        ' dialog with Cancel, which is why the assertion below expects exactly those two.
        Using oDialogs As New Dialogs()
            oPanel.Show()
            ' These are set only after the start has stopped, so the connection check reads them
            ' and the start itself never did.
            Settings.Company = "Acme"
            Settings.DataTarget = s_sPharmacyUrl
            Assert.True(CallPrivate(oPanel, "IsGoodConnection"))
            Assert.Equal({"Your License and/or Password settings are empty!", "Options"}, oDialogs.Seen)
        End Using
        ' EnableControls is called only after the Dialogs helper is gone, so nothing shown past
        ' this point would be answered.
        CallPrivate(oPanel, "EnableControls")
        Return oPanel
    End Function

    Private Shared Sub FindOrder(ByVal oPanel As ControlPanel, ByVal sOrderID As String)
        oPanel.txtOrderID.Text = sOrderID
        oPanel.btnFindOrder.PerformClick()
    End Sub

    <Fact>
    Public Sub Start_LicenceRefused_AnsweredNo_EndsInTrialExpired_WithTheControlsDisabled()
        SaveSetting(Dialogs.Product, "Settings", "License", "LIC-1")
        SaveSetting(Dialogs.Product, "Settings", "Password", New LanroraCrypt.LanroraCrypt().LanroraEnCrypt("secret"))
        Dim oPanel As New ControlPanel()
        Using oDialogs As New Dialogs()
            oPanel.Show()
            ' The refusal comes first and the trial notice second; both are answered No, which
            ' leaves the order controls disabled.
            Assert.Equal(2, oDialogs.Seen.Count)
            Assert.StartsWith("Your license is either expired or invalid", oDialogs.Seen(0))
            Assert.StartsWith("Your trial period has expired.", oDialogs.Seen(1))
        End Using
        Assert.False(oPanel.txtOrderID.Enabled)
        Assert.False(oPanel.btnFindOrder.Enabled)
    End Sub

    <Fact>
    Public Sub ConnectionCheck_FailsWithItsPrompt_OnABadTarget()
        Dim oPanel As ControlPanel = OpenBehindTheLicenceCheck()
        Settings.DataTarget = s_sPharmacyUrl.Replace("ChangePharmacy.asmx", "Missing.asmx")
        Using oDialogs As New Dialogs()
            Assert.False(CallPrivate(oPanel, "IsGoodConnection"))
            Assert.Equal({"Your company name and/or target is incorrect, would you like to check your company settings?"}, oDialogs.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub OrderID_NonNumeric_GetsItsMessage()
        Dim oPanel As ControlPanel = OpenBehindTheLicenceCheck()
        Using oDialogs As New Dialogs()
            ' Only the text is set and nothing is clicked, so the message comes from the text
            ' change itself.
            oPanel.txtOrderID.Text = "12a"
            Assert.Equal({"You must enter numeric values only!"}, oDialogs.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub FindOrder_ListsThePharmaciesWithTheOrdersOwnChosen_OrSaysItIsUnknown()
        Dim oPanel As ControlPanel = OpenBehindTheLicenceCheck()
        ' Order 1001 belongs to pharmacy ID 2, as the proxy test at the end confirms. The list
        ' keeps the order of Pharmacies.xml, so ID 2 is the second entry, Riverside Drugs.
        FindOrder(oPanel, "1001")
        Assert.True(oPanel.cboPharmacyID.Enabled)
        Assert.Equal({"Main Street Pharmacy", "Riverside Drugs", "Hilltop Chemists"}, oPanel.cboPharmacyID.Items.Cast(Of String)())
        Assert.Equal("Riverside Drugs", oPanel.cboPharmacyID.SelectedItem)
        Using oDialogs As New Dialogs()
            FindOrder(oPanel, "999")
            Assert.Equal({"The OrderID does not exists or there is no pharmacy set for this order!"}, oDialogs.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAPharmacy_EnablesChange_OnlyForAnotherOne()
        Dim oPanel As ControlPanel = OpenBehindTheLicenceCheck()
        FindOrder(oPanel, "1001")
        ' Index 0 is a different pharmacy from the order's own (index 1), so the change is
        ' allowed; choosing index 1 again turns it off.
        oPanel.cboPharmacyID.SelectedIndex = 0
        Assert.True(oPanel.btnChangePharmacy.Enabled)
        oPanel.cboPharmacyID.SelectedIndex = 1
        Assert.False(oPanel.btnChangePharmacy.Enabled)
        ' No selection, as clearing the list gives, has no pharmacy to read.
        oPanel.cboPharmacyID.SelectedIndex = -1
        Assert.False(oPanel.btnChangePharmacy.Enabled)
    End Sub

    <Fact>
    Public Sub ChangeToNewPharmacy_MovesTheOrder_OrSaysWhyNot()
        Dim oPanel As ControlPanel = OpenBehindTheLicenceCheck()
        ' Index 2 is Hilltop Chemists; the check at 331 shows that it has ID 3.
        FindOrder(oPanel, "1002")
        oPanel.cboPharmacyID.SelectedIndex = 2
        Using oDialogs As New Dialogs()
            oPanel.btnChangePharmacy.PerformClick()
            Assert.Equal({"Order #1002 has been changed to Hilltop Chemists!"}, oDialogs.Seen)
        End Using
        Assert.False(oPanel.cboPharmacyID.Enabled Or oPanel.btnChangePharmacy.Enabled)
        Assert.Equal(3, New Change_Pharmacy.ChangePharmacy.ChangePharmacy().GetPharmacyID(1002))

        ' Order 1004 is filled; the last step empties the Order ID before the click.
        For Each oStep In {Tuple.Create("1004", "1004", "The order has already been filled by Hilltop Chemists!"),
                           Tuple.Create("1001", "", "You must enter a valid OrderID!")}
            FindOrder(oPanel, oStep.Item1)
            oPanel.cboPharmacyID.SelectedIndex = 0
            oPanel.txtOrderID.Text = oStep.Item2
            Using oDialogs As New Dialogs()
                oPanel.btnChangePharmacy.PerformClick()
                Assert.Equal({oStep.Item3}, oDialogs.Seen)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Proxy_BeginAndEnd_ReachTheService()
        ' No panel is opened here; the generated proxy is used on its own against the address in
        ' DataTarget. EndGetPharmacyID waits on the result of BeginGetPharmacyID, and order 1001
        ' gives 2.
        Settings.DataTarget = s_sPharmacyUrl
        Dim oProxy As New Change_Pharmacy.ChangePharmacy.ChangePharmacy()
        Assert.Equal(2, oProxy.EndGetPharmacyID(oProxy.BeginGetPharmacyID(1001, Nothing, Nothing)))
    End Sub

End Class
