Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: answers the modal message boxes and Options dialogs that the program opens, as the
''' operator would, and keeps what each one said.
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    ''' <summary>The text of each message box answered, in order; an Options dialog counts as "Options".</summary>
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly m_oHandled As New HashSet(Of Form)
    Private WithEvents m_oTimer As New Timer With {.Interval = 50}

    ''' <summary>Every message box gets No, and every Options dialog Cancel.</summary>
    Public Sub New()
        m_oTimer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles m_oTimer.Tick
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not oForm.Modal OrElse Not m_oHandled.Add(oForm) Then Continue For
            Dim oTextField As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Seen.Add(If(oTextField Is Nothing, oForm.Name, CStr(oTextField.GetValue(oForm))))
            oForm.DialogResult = If(TypeOf oForm Is Options, DialogResult.Cancel, DialogResult.No)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oTimer.Dispose()
    End Sub

    ''' <summary>The program's own product name, which keys its registry settings (in a test run the
    ''' entry assembly is the test host's).</summary>
    Public Shared ReadOnly Product As String = GetType(ControlPanel).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product

    ''' <summary>Clears the program's registry settings and the Settings module, as on a first start.</summary>
    Public Shared Sub ClearSettings()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\" & Product, False)
        Settings.Company = "" : Settings.DataTarget = "" : Settings.License = "" : Settings.Password = ""
    End Sub

End Class

''' <summary>Each test starts with no settings, as on a first start, and closes the forms it opened.</summary>
Public MustInherit Class FormTests
    Implements IDisposable

    Protected Sub New()
        Dialogs.ClearSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            oForm.Dispose()
        Next
    End Sub

End Class
