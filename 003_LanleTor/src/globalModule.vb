' Holds application-wide state shared across the program: registration and licence data, key
' strings, version text read from the running assembly, and a lookup of resource strings.
' InitializeResources has to run before any GetString call, because the resource manager stays
' Nothing until then.
Imports System.IO

Module globalModule

    Public gclsRegsiterUser As New clsM_RegisterUser
    Public sActivationKey As String
    Public sUniqueKey As String
    Public drSecurity As DataTable
    Public cInfo As FileStream
    Public fs As FileStream
    Public ExportPath As String
    Public DetVer As String = GetType(globalModule).Assembly.GetName().Version.ToString(2)
    Public patchVer As String = CStr(GetType(globalModule).Assembly.GetName().Version.Build)
    Public myApplicationProfile As ApplicationProfile
    Public myLicenseStructure As LicenseStructure
    Private gResourcesManager As System.Resources.ResourceManager

    Public Structure ApplicationProfile
        Public CompanyName As String
        Public CompanyReg As String
        Public CompanyWeb As String
        Public CompanyEmail As String
        Public WebService As String
        Public ApplicationCode As String
    End Structure

    Public Structure LicenseStructure
        Public CompanyName As String
        Public CompanyRegister As String
        Public RegisterUser As String
        Public RegisterEmail As String
        Public RegisterUnique As String
        Public RegisterKey As String
        Public ProductID As String
        Public ActivationKey As String
        Public EntityAllow As Integer
        Public TrialVersion As Boolean
    End Structure

    Public Sub InitializeResources()
        gResourcesManager = My.Resources.ResourceManager
    End Sub

    ''' <summary>
    ''' Returns Nothing when the key is not in the resources, so callers get no exception for an
    ''' unknown key.
    ''' </summary>
    Public Function GetString(ByVal key As String) As String
        Return gResourcesManager.GetString(key)
    End Function
End Module
