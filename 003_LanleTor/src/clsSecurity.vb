Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Management
Imports System.Windows.Forms
Imports ValvoNor

Public Class clsSecurity
    Public myclsTheme As clsLoadTheme


    Public ReadOnly Property TrialVersion() As Boolean
        Get
            Return myLicenseStructure.TrialVersion
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the shared licence structure, so a value set here is seen by everything
    ''' else that reads myLicenseStructure.
    ''' </summary>
    Public Property EntityAllow() As Integer
        Get
            Return myLicenseStructure.EntityAllow
        End Get
        Set(ByVal value As Integer)
            myLicenseStructure.EntityAllow = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the profile XML from cInfo and copies only the first row's company, web service and
    ''' application-code fields into myApplicationProfile. It returns False when the table has no
    ''' rows.
    ''' </summary>
    Public Function pf_LoadProfile() As Boolean
        Dim bResult As Boolean
        Dim ds As New DataSet
        Try
            bResult = True
            ds.ReadXml(cInfo)
            ' The stream is closed and disposed once read, so a repeated call needs cInfo to point
            ' at a new stream.
            cInfo.Close()
            cInfo.Dispose()
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    myApplicationProfile.CompanyName = .Item("CompanyName")
                    myApplicationProfile.CompanyReg = .Item("CompanyReg")
                    myApplicationProfile.CompanyWeb = .Item("CompanyWeb")
                    myApplicationProfile.CompanyEmail = .Item("CompanyEmail")
                    myApplicationProfile.WebService = .Item("WebService")
                    myApplicationProfile.ApplicationCode = .Item("ApplicationCode")
                    bResult = True
                End With
            Else
                bResult = False
            End If
            Return bResult
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when this machine's key is found and the licence is either not a trial or
    ''' a trial under 30 days old. A missing profile returns False without any form; a missing key
    ''' or an expired trial opens the activation form.
    ''' </summary>
    Public Function gf_LoadSecurity(ByRef ParentFrm As System.Windows.Forms.Form) As Boolean
        drSecurity = New DataTable
        Dim bResult As Boolean
        Dim dr As DataRow
        Dim ds As New DataSet
        Try
            If pf_LoadProfile() = False Then Exit Function
            bResult = True

            sUniqueKey = gf_LoadUniqueKey()
            ds.ReadXml(fs)
            fs.Close()
            fs.Dispose()
            drSecurity = ds.Tables(ds.Tables.IndexOf("M_SecurityInformation"))
            ' RegisterUnique becomes the primary key so that Rows.Find can look up the machine
            ' key. The search runs on the data set's first table, which carries this key only when
            ' that table is M_SecurityInformation.
            drSecurity.PrimaryKey = New DataColumn() {drSecurity.Columns("RegisterUnique")}
            dr = drSecurity.DataSet.Tables(0).Rows.Find(sUniqueKey)
            If Not IsNothing(dr) Then
                If drSecurity.Rows.Count > 0 Then
                    With dr
                        myLicenseStructure.CompanyName = .Item("CompanyName")
                        myLicenseStructure.CompanyRegister = .Item("CompanyRegister")
                        myLicenseStructure.RegisterUser = .Item("RegisterUser")
                        myLicenseStructure.RegisterEmail = .Item("RegisterEmail")
                        myLicenseStructure.RegisterUnique = .Item("RegisterUnique")
                        myLicenseStructure.RegisterKey = .Item("RegisterKey")
                        myLicenseStructure.ProductID = .Item("ProductID")
                        myLicenseStructure.ActivationKey = .Item("ActivationKey")
                        myLicenseStructure.EntityAllow = .Item("EntityAllow")

                        ' An empty TrialVersion value counts as a trial.
                        If CStr(.Item("TrialVersion")) = "" Then
                            myLicenseStructure.TrialVersion = True

                        Else
                            myLicenseStructure.TrialVersion = .Item("TrialVersion")
                        End If

                        If myLicenseStructure.TrialVersion = True Then
                            ' For trials, ActivationKey holds the activation date. One activated
                            ' 30 days ago gives a limit of now or earlier, so it has expired; one
                            ' activated 29 days ago still has a day left.
                            If DateAdd(DateInterval.Day, 30, CDate(.Item("ActivationKey"))) <= Now() Then

                                ' Expired trials open activation with the demo checkbox hidden.
                                Call gf_LoadProductActivation(ParentFrm, True)
                                bResult = False
                            Else
                                bResult = True
                            End If
                        End If


                    End With
                Else
                    bResult = False
                End If
            Else
                ' An unknown machine opens activation with the demo option offered.
                Call gf_LoadProductActivation(ParentFrm, False)
                bResult = False
            End If
            Return bResult

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            bResult = False
            Return bResult
        End Try

    End Function

    ''' <summary>
    ''' Returns the serial number of the last baseboard that WMI reports, falling back to the C:
    ''' volume serial when that baseboard gives none. With no baseboards it returns an empty string.
    ''' </summary>
    Public Function gf_LoadUniqueKey() As String

        Dim wmi As New ManagementClass("Win32_BaseBoard")
        Dim uids As Management.ManagementObjectCollection = wmi.GetInstances()

        Dim HWorM As String = ""
        For Each uid As Management.ManagementObject In uids

            HWorM = CStr(uid.Item("SerialNumber"))

            If HWorM Is Nothing Then
                Dim certByStr = New Management.ManagementObject("Win32_LogicalDisk.DeviceID=""C:""")
                HWorM = CStr(certByStr.Item("VolumeSerialNumber"))

                If HWorM Is Nothing Then HWorM = ""

            End If
        Next
        Return HWorM
    End Function

    ''' <summary>
    ''' The activation form opens as a non-modal MDI child of ParentForm, so this returns before the
    ''' user registers.
    ''' </summary>
    Public Sub gf_LoadProductActivation(ByRef ParentForm As System.Windows.Forms.Form, Optional ByVal HideDemo As Boolean = False)

        Dim myForm As New m_RegisterApplication

        If HideDemo = True Then
            myForm.chkDemo.Visible = False
        Else
            myForm.chkDemo.Visible = True
        End If
        myForm.MdiParent = ParentForm
        myForm.Show()

    End Sub

    Public Function pf_LoadAbout(ByRef ParentFrm As System.Windows.Forms.Form) As Boolean
        Dim myForm As New m_AboutBox

        ' The form opens as a non-modal MDI child. The function never sets a return value, so it
        ' always returns False.
        myForm.MdiParent = ParentFrm
        myForm.Show()


    End Function

End Class
