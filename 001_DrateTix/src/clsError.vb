''' <summary>
''' Shows error and prompt messages in a message box titled with the application's product name and
''' version. The text comes from an exception, from a literal string, or from a key looked up in the
''' nested resourcesError class. resourcesError holds one shared ResourceManager, so
''' InitializeResources has to run before any lookup returns real text.
''' </summary>
Public Class clsError

    Public Overloads Sub gf_ErrorHandler(ByVal inExeption As System.Exception, _
                               Optional ByVal bDisplayMessage As Boolean = False)
        '======================================================================================================
        ' Objective   : This is a standard error handler for all exception
        ' Method
        '       Input   : iExeption - Exception object
        '       Output  : none
        '======================================================================================================
        System.Windows.Forms.MessageBox.Show(inExeption.ToString, Application.ProductName & " " & Application.ProductVersion, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
    End Sub

    Public Overloads Function gf_ErrorHandler(ByVal errorKey As String, ByVal msgboxButton As MessageBoxButtons, ByVal msgBoxIncon As MessageBoxIcon) As DialogResult
        ' If the key is not found, the box shows the "[?:key]" placeholder from GetString, and the
        ' call still returns the button the user pressed.
        Return MessageBox.Show(resourcesError.GetString(errorKey), Application.ProductName & " " & Application.ProductVersion, msgboxButton, msgBoxIncon)
    End Function

    Public Overloads Sub gf_ErrorHandler(ByVal s As String)
        MessageBox.Show(s, Application.ProductName & " " & Application.ProductVersion, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
    End Sub

    Public Overloads Function gf_GetError(ByVal errorKey As String) As String
        Return resourcesError.GetString(errorKey)
    End Function

    Public Overloads Function gf_DialogResult(ByVal errorKey As String) As DialogResult
        ' If an exception is thrown, no value is returned explicitly, so the caller gets the
        ' default DialogResult, None.
        Try
            Dim sMsg As String = resourcesError.GetString(errorKey)
            Return MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        Catch ex As Exception
        End Try
    End Function

    Public Class resourcesError
        Private Shared gResourcesManager As System.Resources.ResourceManager

        Public Shared Sub InitializeResources()
            ' -- load resource file
            Dim assembly As Reflection.Assembly
            assembly = Reflection.Assembly.GetExecutingAssembly()
            gResourcesManager = New System.Resources.ResourceManager("DrateTix.Resources", assembly)

            ' Keys match without regard to case, so "errSave" and "ERRSAVE" find the same entry.
            gResourcesManager.IgnoreCase = True
        End Sub


        Public Shared Function GetString(ByVal key As String) As String
            Try
                Dim val As String = gResourcesManager.GetString(key)
                ' A missing key makes ResourceManager.GetString return Nothing, and VB compares
                ' Nothing equal to "". So missing and empty entries both reach the Catch, as does
                ' a lookup made before InitializeResources. Example: an absent key "E01" gives
                ' "[?:E01]".
                If ("" = val) Then
                    Throw New System.Exception
                End If

                Return val
            Catch
                Return [String].Format("[?:{0}]", key)
            End Try
        End Function
    End Class
End Class
