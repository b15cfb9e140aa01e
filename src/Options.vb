''' <summary>
''' A form for editing the company, data target, license and password values kept in Settings. On
''' load it copies the current Settings values into the text boxes. On save it checks the boxes for
''' blanks in this order: company, license, password, data target. The first blank one gets a
''' warning and focus, and nothing is stored. When all four are filled, the trimmed values go into
''' Settings and into the registry under the application's product name, with only the password
''' encrypted, and then the form closes.
''' </summary>
Public Class Options
#Region "Form Events"

    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Settings starts every value as an empty string, so the boxes stay blank until Settings
        ' is filled.
        txtCompany.Text = Settings.Company.Trim
        txtDataTarget.Text = Settings.DataTarget.Trim
        txtLicense.Text = Settings.License.Trim
        txtPWD.Text = Settings.Password.Trim

    End Sub

#End Region

#Region "Customer Events"

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click

        If txtCompany.Text.Trim <> "" Then

            If txtLicense.Text.Trim <> "" Then

                If txtPWD.Text.Trim <> "" Then

                    If txtDataTarget.Text.Trim <> "" Then

                        ' The encryptor is used only for the stored password.
                        Dim Crypt As New LanroraCrypt.LanroraCrypt

                        Settings.Company = txtCompany.Text.Trim
                        Settings.DataTarget = txtDataTarget.Text.Trim
                        Settings.License = txtLicense.Text.Trim
                        ' Settings keeps the password as plain text; only the registry copy below
                        ' is encrypted. Each of these four assignments also sets
                        ' Settings.ConfigChanged to True.
                        Settings.Password = txtPWD.Text.Trim

                        ' The registry key names differ from the property names; for example,
                        ' Company is stored as "CompanyName".
                        SaveSetting(Application.ProductName, "Settings", "CompanyName", txtCompany.Text.Trim)
                        SaveSetting(Application.ProductName, "Settings", "DataTarget", txtDataTarget.Text.Trim)
                        SaveSetting(Application.ProductName, "Settings", "License", txtLicense.Text.Trim)
                        SaveSetting(Application.ProductName, "Settings", "Password", Crypt.LanroraEnCrypt(txtPWD.Text.Trim))

                        Crypt = Nothing
                        Me.Close()

                    Else
                        MessageBox.Show("You must first enter your company's website address!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtDataTarget.Focus()
                    End If

                Else
                    MessageBox.Show("You must first enter your company's password for PrinoVex!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtPWD.Focus()
                End If

            Else
                MessageBox.Show("You must first enter your company's license for PrinoVex!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtLicense.Focus()
            End If

        Else
            MessageBox.Show("You must first enter your company's name!", "Entry Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCompany.Focus()
        End If

    End Sub

#End Region

End Class
