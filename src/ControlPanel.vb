' Lets a user look up an order by its numeric ID and move it to another pharmacy through web
' service proxies. On load, LoadSettings copies registry values into Settings, and then
' CheckOptions gates the form. The license and password must be set and pass IsLicensed, and the
' company and data target must be set and pass IsGoodConnection, before order entry is enabled.
' Finding an order records its current pharmacy, and LoadPharmacies fills the combo box and a
' parallel ID list. Choosing a different pharmacy enables the change button, which calls
' ChangePharmacy and then locks the pharmacy controls again.
Option Explicit On

Imports LanroraCrypt

Public Class ControlPanel

#Region " Variables "
    ''' <summary>
    ''' Holds pharmacy IDs in the same order as cboPharmacyID.Items, so combo index i maps to the ID
    ''' at index i; LoadPharmacies clears and fills both together to keep them aligned.
    ''' </summary>
    Private mArrPharmacyID As ArrayList = New ArrayList()
    ''' <summary>
    ''' ID of the pharmacy currently chosen in the combo box; it is set only when a real item is
    ''' selected and is what ChangePharmacy sends.
    ''' </summary>
    Private m_nPharmacyID As Integer = 0
    ''' <summary>
    ''' Pharmacy the found order currently belongs to; 0 means no order is loaded or the lookup
    ''' failed, and any value above 0 counts as found.
    ''' </summary>
    Private m_nOldPharmacyID As Integer = 0
    ''' <summary>
    ''' Combo index of the order's current pharmacy; it stays 0 when that ID is not in the list, so
    ''' the first pharmacy is preselected.
    ''' </summary>
    Private m_nOldPharmacyIndex As Integer = 0
    Private m_sPharmacyName As String = ""
    ''' <summary>
    ''' Product identifier passed to checkLicense with the license and password.
    ''' </summary>
    Private Const PRODUCT_NUMBER As Integer = 10
#End Region

    ''' <summary>
    ''' Windows Forms needs the single-threaded apartment on the UI thread, so the entry point
    ''' carries STAThread.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New ControlPanel)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Settings must be loaded before CheckOptions, because every check reads Settings.
    ''' </summary>
    Private Sub ControlPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadSettings()

        'Check options
        CheckOptions()

    End Sub

    ''' <summary>
    ''' Values come from the per-user Visual Basic registry area keyed by the product name. Version
    ''' and DataTarget fall back to defaults when empty, while Company and License may stay empty
    ''' and are caught by CheckOptions.
    ''' </summary>
    Private Sub LoadSettings()
        'Get registry values and store to settings
        Dim Version As String
        Dim DataTarget As String
        Dim Password As String

        Version = GetSetting(Application.ProductName, "Settings", "Version", "")
        If Version <> "" Then Settings.Version = Version Else Settings.Version = Application.ProductVersion

        Settings.Company = GetSetting(Application.ProductName, "Settings", "CompanyName", "")

        DataTarget = GetSetting(Application.ProductName, "Settings", "DataTarget", "")
        If DataTarget <> "" Then Settings.DataTarget = DataTarget Else Settings.DataTarget = "http://www.sitename.com/Services/ChangePharmacy.asmx"

        Settings.License = GetSetting(Application.ProductName, "Settings", "License", "")

        ' The password is stored encrypted and is decrypted only when present; if it is absent,
        ' Settings.Password keeps whatever value it already had.
        Password = GetSetting(Application.ProductName, "Settings", "Password", "")
        If Password <> "" Then
            Dim oCrypt As LanroraCrypt.LanroraCrypt = New LanroraCrypt.LanroraCrypt
            Settings.Password = oCrypt.LanroraDeCrypt(Password)
            oCrypt = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Controls are disabled first, so any failed check leaves the form locked; the menu handler
    ''' calls this again after the Options dialog closes.
    ''' </summary>
    Private Sub CheckOptions()

        'First disable all the controls
        DisableControls()

        'Check options
        If Settings.License <> "" And Settings.Password <> "" Then
            If IsLicensed() Then
                If Settings.Company <> "" And Settings.DataTarget <> "" Then
                    If IsGoodConnection() Then
                        EnableControls()
                        txtOrderID.Focus()
                    End If
                Else
                    MessageBox.Show("Your Company and/or DataTarget settings are empty!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Dim oOptions As Options = New Options()
                    oOptions.ShowDialog()
                    oOptions = Nothing
                End If
            End If
        Else
            MessageBox.Show("Your License and/or Password settings are empty!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim oOptions As Options = New Options()
            oOptions.ShowDialog()
            oOptions = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Loops until an outcome is reached. The service returns an expiry date, and the license is
    ''' good while that date is not before now. Choosing Yes at either prompt opens Options and
    ''' retries with the current Settings. Choosing No after an expired license falls back to the
    ''' trial counter, and choosing No after a service exception returns False.
    ''' </summary>
    Private Function IsLicensed() As Boolean
        'Check license
        While True
            Dim oUnlock As Change_Pharmacy.LicenseService.UnlockService
            Try
                oUnlock = New Change_Pharmacy.LicenseService.UnlockService()
                Dim d As DateTime = oUnlock.checkLicense(Settings.License, Settings.Password, PRODUCT_NUMBER)
                If d >= Now() Then
                    Return True 'license is good
                Else
                    If MessageBox.Show("Your license is either expired or invalid, would you like to check your license information?", "Options Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Dim oOptions As Options = New Options()
                        oOptions.ShowDialog()
                        oOptions = Nothing
                    Else
                        'Try the trial period
                        Dim oCrypt As LanroraCrypt.LanroraCrypt = New LanroraCrypt.LanroraCrypt
                        ' The trial counter is an encrypted registry value of remaining uses; a
                        ' missing value, one that fails to decrypt, a non-numeric value or zero
                        ' all count as expired.
                        Dim sTrial As String = GetSetting(Application.ProductName, "Settings", "Trial", "")
                        If Not sTrial = "" Then
                            Try
                                sTrial = oCrypt.LanroraDeCrypt(sTrial)
                            Catch ex As Exception
                                MessageBox.Show("Your trial period has expired." & vbCrLf & "You must call Northwind Licensing to license this software." & vbCrLf & "Telephone: (555) 010-0123 or (555) 010-0199", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End Try
                            If IsNumeric(sTrial) Then
                                If sTrial = "0" Then
                                    MessageBox.Show("Your trial period has expired." & vbCrLf & "You must call Northwind Licensing to license this software." & vbCrLf & "Telephone: (555) 010-0123 or (555) 010-0199", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Return False
                                Else
                                    ' Each licensed start through the trial spends one use. For
                                    ' example, a stored 3 becomes 2, is encrypted and saved back,
                                    ' and the message says 2 more uses; a later start that reads 0
                                    ' is refused.
                                    sTrial = (CInt(sTrial) - 1).ToString
                                    SaveSetting(Application.ProductName, "Settings", "Trial", oCrypt.LanroraEnCrypt(sTrial))
                                    MessageBox.Show("Your trial period ends after " & sTrial & " more uses." & vbCrLf & "To license this software now, you must call Northwind Licensing." & vbCrLf & "Telephone: (555) 010-0123 or (555) 010-0199", "Trial Period", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Return True
                                End If
                            Else
                                MessageBox.Show("Your trial period has expired." & vbCrLf & "You must call Northwind Licensing to license this software." & vbCrLf & "Telephone: (555) 010-0123 or (555) 010-0199", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Else
                            MessageBox.Show("Your trial period has expired." & vbCrLf & "You must call Northwind Licensing to license this software." & vbCrLf & "Telephone: (555) 010-0123 or (555) 010-0199", "Trial Expired", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return False
                        End If
                        ' Reached only by the non-numeric branch, which shows its message without
                        ' returning.
                        Return False
                    End If
                End If
            Catch ex As Exception
                If MessageBox.Show("Your license is either expired or invalid, would you like to check your license information?", "Options Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Dim oOptions As Options = New Options()
                    oOptions.ShowDialog()
                    oOptions = Nothing
                Else
                    Return False
                End If
            Finally
                ' Finally runs on every pass, including passes that return.
                oUnlock = Nothing
            End Try
        End While
    End Function

    ''' <summary>
    ''' Uses GetPharmacyList as a connectivity probe and succeeds when the returned DataSet has a
    ''' first table. If the result has no tables or is Nothing, indexing it throws, which lands in
    ''' Catch and gives the same prompt. Choosing Yes loops after the Options dialog and choosing No
    ''' returns False.
    ''' </summary>
    Private Function IsGoodConnection() As Boolean
        'Check connection
        Dim oChangePharmacy As Change_Pharmacy.ChangePharmacy.ChangePharmacy
        Dim oPharmacyList As DataSet
        While True
            Try
                oChangePharmacy = New Change_Pharmacy.ChangePharmacy.ChangePharmacy
                oPharmacyList = New DataSet()
                oPharmacyList = oChangePharmacy.GetPharmacyList()
                If IsNothing(oPharmacyList.Tables(0)) Then
                    If MessageBox.Show("Your company name and/or target is incorrect, would you like to check your company settings?", "Options Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        Dim oOptions As Options = New Options()
                        oOptions.ShowDialog()
                        oOptions = Nothing
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Catch ex As Exception
                If MessageBox.Show("Your company name and/or target is incorrect, would you like to check your company settings?", "Options Error", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Dim oOptions As Options = New Options()
                    oOptions.ShowDialog()
                    oOptions = Nothing
                Else
                    Return False
                End If
            Finally
                oChangePharmacy = Nothing
                oPharmacyList = Nothing
            End Try
        End While
    End Function

    ''' <summary>
    ''' Only order entry is enabled here; the pharmacy combo and change button are enabled later by
    ''' a successful find and by selection.
    ''' </summary>
    Private Sub EnableControls()

        'Enable all the controls
        txtOrderID.Enabled = True
        btnFindOrder.Enabled = True

    End Sub

    Private Sub DisableControls()

        'Now disable all the controls
        txtOrderID.Enabled = False
        btnFindOrder.Enabled = False
        cboPharmacyID.Enabled = False
        btnChangePharmacy.Enabled = False

    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        Dim oOptions As Options = New Options
        oOptions.ShowDialog()
        oOptions = Nothing
        CheckOptions()

    End Sub

    ''' <summary>
    ''' This runs on every keystroke. An empty box is allowed so the user can clear it. IsNumeric
    ''' also accepts text such as 12.5, which CInt later rounds to the even 12.
    ''' </summary>
    Private Sub txtOrderID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOrderID.TextChanged

        'Ensure txtOrderID input is numeric
        If txtOrderID.Text <> "" And Not IsNumeric(txtOrderID.Text) Then
            MessageBox.Show("You must enter numeric values only!", "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtOrderID.SelectAll()
            txtOrderID.Focus()
        End If

    End Sub

    Private Sub btnFindOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindOrder.Click

        'Ensure txtOrderID input is numeric
        If IsNumeric(txtOrderID.Text) Then
            'Get the old pharmacy ID for the order
            Dim oChangePharmacy As Change_Pharmacy.ChangePharmacy.ChangePharmacy
            Try
                oChangePharmacy = New Change_Pharmacy.ChangePharmacy.ChangePharmacy
                ' The service maps the order to its current pharmacy ID; if the call throws, Catch
                ' resets the ID to 0, so the failure gets the not-found message.
                m_nOldPharmacyID = oChangePharmacy.GetPharmacyID(CInt(txtOrderID.Text.Trim()))
            Catch ex As Exception
                ' A failed lookup must not leave the previous order's pharmacy.
                m_nOldPharmacyID = 0
            Finally
                oChangePharmacy = Nothing
            End Try
            ' LoadPharmacies ends by setting SelectedIndex, which raises SelectedIndexChanged.
            ' That sets m_nPharmacyID to the order's current pharmacy, so the change button starts
            ' disabled.
            If m_nOldPharmacyID > 0 Then
                If LoadPharmacies() Then cboPharmacyID.Enabled = True Else cboPharmacyID.Enabled = False
            Else
                MessageBox.Show("The OrderID does not exists or there is no pharmacy set for this order!", "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtOrderID.SelectAll()
                txtOrderID.Focus()
            End If
        Else
            MessageBox.Show("You must enter numeric values only!", "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtOrderID.SelectAll()
            txtOrderID.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Clearing the combo in LoadPharmacies raises this event with index -1, which is why the guard
    ''' exits before indexing the ID list.
    ''' </summary>
    Private Sub cboPharmacyID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPharmacyID.SelectedIndexChanged
        'When you select the cboPharmacyID
        'Get the PharmacyID
        m_sPharmacyName = CStr(cboPharmacyID.SelectedItem)
        ' No selection (-1), as when the list is cleared, has no PharmacyID.
        If cboPharmacyID.SelectedIndex = -1 Then Exit Sub
        ' Relies on the combo and mArrPharmacyID sharing indexes; an index past the ID list would
        ' throw.
        m_nPharmacyID = CInt(mArrPharmacyID.Item(cboPharmacyID.SelectedIndex))

        ' A change is offered only when the chosen pharmacy differs from the one the order already
        ' has.
        If m_nPharmacyID <> m_nOldPharmacyID Then
            btnChangePharmacy.Enabled = True
        Else
            btnChangePharmacy.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The order ID is read again from the text box at click time, because it can be edited after
    ''' Find; the pharmacy comes from the last selection.
    ''' </summary>
    Private Sub btnChangePharmacy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePharmacy.Click

        'Ensure we have valid data before we call the ChangePharmacy function
        If txtOrderID.Text <> "" And IsNumeric(txtOrderID.Text) Then
            If cboPharmacyID.SelectedIndex <> -1 Then
                'We call change pharmacy
                Me.ChangePharmacy(CInt(txtOrderID.Text), m_nPharmacyID)
                'change focus to txtOrderID
                txtOrderID.SelectAll()
                txtOrderID.Focus()
            Else
                cboPharmacyID.Focus()
                MessageBox.Show("You must select a Pharmacy!", "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            txtOrderID.SelectAll()
            txtOrderID.Focus()
            MessageBox.Show("You must enter a valid OrderID!", "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Reloads the pharmacy list and preselects the order's current pharmacy; any failure,
    ''' including an empty list where selecting index 0 throws, returns False so the caller leaves
    ''' the combo disabled.
    ''' </summary>
    Private Function LoadPharmacies() As Boolean
        'Call the getPharmacyList Sub to populate the Pharmacy ComboBox
        Dim oChangePharmacy As Change_Pharmacy.ChangePharmacy.ChangePharmacy
        Dim ds As DataSet = New DataSet()
        Try
            oChangePharmacy = New Change_Pharmacy.ChangePharmacy.ChangePharmacy
            ds = oChangePharmacy.GetPharmacyList()

            'Reset the index and load the cboPharmacyID
            m_nOldPharmacyIndex = 0
            ' Clearing Items raises SelectedIndexChanged with -1; the ID list is cleared right
            ' after so both lists start empty.
            cboPharmacyID.Items.Clear()
            mArrPharmacyID.Clear()

            ' Reads the Name and PharmacyID columns of the first table. For example, with IDs 4, 7
            ' and 9 and a current pharmacy of 7, the old index becomes 1. A null ID makes CInt
            ' throw, which returns False.
            For r As Integer = 0 To ds.Tables(0).Rows.Count - 1
                cboPharmacyID.Items.Add(CStr(ds.Tables(0).Rows.Item(r)("Name")))
                mArrPharmacyID.Add(CInt(ds.Tables(0).Rows.Item(r)("PharmacyID")))
                If m_nOldPharmacyID = CInt(ds.Tables(0).Rows.Item(r)("PharmacyID")) Then m_nOldPharmacyIndex = r
            Next

            'Set the cboPharmacyID to the old pharmacy
            cboPharmacyID.SelectedIndex = m_nOldPharmacyIndex
            Return True
        Catch ex As Exception
            Return False
        Finally
            oChangePharmacy = Nothing
            ds = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The service answers with a status code that is mapped to a message. Codes 0 to 3 each have
    ''' text, and any other code leaves sMessage empty, so the box shows no text. Exceptions are
    ''' shown as errors, and the reset below runs in every case.
    ''' </summary>
    Private Sub ChangePharmacy(ByVal nOrderID As Integer, ByVal nPharmacyID As Integer)
        Dim oChangePharmacy As Change_Pharmacy.ChangePharmacy.ChangePharmacy
        Dim nSuccess As Integer = 0
        Dim sMessage As String = ""
        Try
            oChangePharmacy = New Change_Pharmacy.ChangePharmacy.ChangePharmacy
            nSuccess = oChangePharmacy.ChangeToNewPharmacy(nOrderID, nPharmacyID)
            Select Case nSuccess
                Case 0
                    sMessage = "Order #" & txtOrderID.Text & " has been changed to " & cboPharmacyID.Items(cboPharmacyID.SelectedIndex) & "!"
                Case 1
                    sMessage = "Did not find Order #" & txtOrderID.Text & "!"
                Case 2
                    sMessage = "This order already belongs to " & CStr(cboPharmacyID.Items(cboPharmacyID.SelectedIndex)) & "!"
                Case 3
                    ' Code 3 names the pharmacy the order had when it was found, taken by the
                    ' stored old index rather than the current selection.
                    sMessage = "The order has already been filled by " & CStr(cboPharmacyID.Items(m_nOldPharmacyIndex)) & "!"
            End Select
            MessageBox.Show(sMessage, "Change Pharmacy", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Change Pharmacy Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            oChangePharmacy = Nothing
        End Try

        'reset defaults
        cboPharmacyID.Enabled = False
        btnChangePharmacy.Enabled = False
        txtOrderID.SelectAll()
        txtOrderID.Focus()

    End Sub
End Class
