' LoadTheme fills the myTheme structure from the first row of the theme table and copies it into
' globalModule.ControlTheme. The ControlTheme overloads then walk a form's control tree and copy
' those colours and the gradient mode onto the control types they recognise. LoadTheme, or an
' assignment through the Theme property, has to come first; otherwise controls receive the
' structure's default values. The form overload handles the top level and passes each control that
' has children to the Control overload, which recurses through the rest of the tree.
Imports System.IO
Imports System.Drawing.Drawing2D
''' <summary>
''' Reads a colour theme from DralaNor_theme.xml in the program folder and applies it to a form's
''' controls and their children.
''' </summary>
Public Class clsLoadTheme
    ''' <summary>
    ''' Shared by LoadTheme, both ControlTheme overloads and the Theme property; whatever it holds
    ''' when ControlTheme runs is what gets painted.
    ''' </summary>
    Public myTheme As New ThemeLayout

    Public Structure ThemeLayout
        Dim ThemeName As String
        ''' <summary>
        ''' Applied only to DralaNor_Panel.GradientMode; the colour members go to BackColor or
        ''' ForeColor depending on the control type.
        ''' </summary>
        Dim Gradient As LinearGradientMode
        Dim TextBackColor As Color
        Dim TextBackColor2 As Color
        Dim LabelColor As Color
        Dim TextFocus As Color
        Dim PanelColor As Color

    End Structure

    Public Sub LoadTheme()
        Dim tblTheme As DataTable = New DataTable
        Dim filename As String
        Dim ThemeStream As FileStream
        Dim xmlDS As DataSet = New DataSet()
        filename = Application.StartupPath + "\DralaNor_theme.xml"
        ' The stream is opened before the Try, so a missing DralaNor_theme.xml raises
        ' FileNotFoundException to the caller instead of showing the message box.
        ThemeStream = New FileStream(filename, FileMode.Open)
        Try
            xmlDS.ReadXml(ThemeStream)

            ' Closed right after reading so the file is not held open. The Catch closes it again,
            ' which a FileStream allows.
            ThemeStream.Close()
            ' IndexOf returns -1 when no table named M_FinmergeTheme exists, and Tables(-1) then
            ' throws into the Catch.
            tblTheme = xmlDS.Tables(xmlDS.Tables.IndexOf("M_FinmergeTheme"))

            ' With no rows, myTheme and globalModule.ControlTheme keep whatever values they
            ' already held.
            If tblTheme.Rows.Count > 0 Then
                With tblTheme.Rows(0)
                    ' Columns are read by position, so the XML elements must come in this order:
                    ' name, gradient, text back colour, second text back colour, label colour,
                    ' focus colour, panel colour.
                    myTheme.ThemeName = .Item(0).ToString
                    myTheme.Gradient = CStr(.Item(1))
                    ' FromHtml accepts forms such as "#C0D9F0" or a named colour like "White";
                    ' text it cannot parse throws into the Catch and skips the remaining fields.
                    myTheme.TextBackColor = System.Drawing.ColorTranslator.FromHtml(.Item(2).ToString)
                    myTheme.TextBackColor2 = System.Drawing.ColorTranslator.FromHtml(.Item(3).ToString)
                    myTheme.LabelColor = System.Drawing.ColorTranslator.FromHtml(.Item(4).ToString)
                    myTheme.TextFocus = System.Drawing.ColorTranslator.FromHtml(.Item(5).ToString)
                    myTheme.PanelColor = System.Drawing.ColorTranslator.FromHtml(.Item(6).ToString)
                    ' Copies the loaded values into the global, so other code reading
                    ' globalModule.ControlTheme sees this theme.
                    globalModule.ControlTheme = myTheme
                End With
            End If
        Catch ex As Exception
            ThemeStream.Close()
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Overloads Sub ControlTheme(ByRef inForm As Form, Optional ByVal inCtrl As Control = Nothing)
        '======================================================================================================
        ' Objective   : To set the control interface to current company setting 
        ' Method
        '       Input   : inForm - Form object
        'Option      : inCtrl -  Control collection of form
        '       Output  : none
        '======================================================================================================
        Dim ctrlForm As DralaNor_Panel
        Dim txtBox As DralaNor_TextBox
        Dim numBox As DralaNor_NumberBox
        Dim chkBox As CheckBox
        Dim lkBox As DralaNor_LookUp
        Dim pnlBox As DralaNor_Panel
        Dim tcBox As TabControl
        Dim lbBox As Label
        Dim objCtrl As Control
        Dim bTextBox As Boolean
        ' Expects the form's first control to have at least one child. This lookup sits outside
        ' the Try, so a form without that nesting throws to the caller. A missing pnlFormBG just
        ' yields Nothing.
        ctrlForm = inForm.Controls.Item(0).Controls.Item(0).Controls.Item("pnlFormBG")

        If Not IsNothing(ctrlForm) Then
            ' The background panel is hidden here and is not shown again anywhere in this class.
            ctrlForm.Visible = False
        End If

        'To loop each control.
        'If an control is a object, than
        'specific properties for such control is assigned.
        Try
            For Each objCtrl In inForm.Controls
                bTextBox = True
                ' bTextBox is always True, so this works as Select Case True. The first TypeOf
                ' case that matches wins, and a control that fits several cases gets only the
                ' earliest one.
                Select Case bTextBox
                    Case TypeOf objCtrl Is DralaNor_TextBox
                        txtBox = objCtrl
                        txtBox.BackColor = myTheme.TextBackColor
                        txtBox.Refresh()

                    Case TypeOf objCtrl Is DralaNor_NumberBox
                        numBox = objCtrl
                        numBox.BackColor = myTheme.TextBackColor
                        numBox.Refresh()

                    Case TypeOf objCtrl Is CheckBox
                        chkBox = objCtrl
                        chkBox.BackColor = myTheme.TextBackColor
                        chkBox.Refresh()

                    Case TypeOf objCtrl Is DralaNor_LookUp
                        lkBox = objCtrl
                        lkBox.BackColor = myTheme.TextBackColor
                        lkBox.Refresh()

                    Case TypeOf objCtrl Is DralaNor_Panel
                        pnlBox = objCtrl
                        pnlBox.GradientMode = myTheme.Gradient
                        pnlBox.BackColor = myTheme.PanelColor
                        pnlBox.Refresh()

                    Case TypeOf objCtrl Is TabControl
                        tcBox = objCtrl
                        tcBox.BackColor = myTheme.PanelColor
                        tcBox.Refresh()

                    Case TypeOf objCtrl Is Label
                        lbBox = objCtrl
                        lbBox.ForeColor = myTheme.LabelColor
                        lbBox.Refresh()

                End Select

                If objCtrl.Controls.Count > 0 Then
                    ' objCtrl is typed Control, so this call resolves to the Control overload, not
                    ' back to this one.
                    ControlTheme(objCtrl)
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub

    Overloads Sub ControlTheme(ByVal inCtrl As Control)
        Dim txtBox As DralaNor_TextBox
        Dim numBox As DralaNor_NumberBox
        Dim chkBox As System.Windows.Forms.CheckBox
        Dim lkBox As DralaNor_LookUp
        Dim pnlBox As DralaNor_Panel
        Dim tcBox As System.Windows.Forms.TabControl
        Dim lbBox As Label
        Dim loop1 As Integer = 0
        Dim loop2 As Integer

        Try

            ' An exception inside this loop skips the remaining siblings at this level. An
            ' exception in a nested call is caught and shown by that call, so the caller's loop
            ' carries on.
            For loop1 = 0 To inCtrl.Controls.Count - 1
                Select Case True
                    Case TypeOf inCtrl.Controls.Item(loop1) Is DralaNor_TextBox
                        txtBox = inCtrl.Controls.Item(loop1)
                        txtBox.BackColor = myTheme.TextBackColor
                        txtBox.Refresh()

                    Case TypeOf inCtrl.Controls.Item(loop1) Is DralaNor_NumberBox
                        numBox = inCtrl.Controls.Item(loop1)
                        numBox.BackColor = myTheme.TextBackColor
                        numBox.Refresh()

                    Case TypeOf inCtrl.Controls.Item(loop1) Is CheckBox
                        chkBox = inCtrl.Controls.Item(loop1)
                        chkBox.BackColor = myTheme.TextBackColor
                        chkBox.Refresh()

                    Case TypeOf inCtrl.Controls.Item(loop1) Is DralaNor_LookUp

                        lkBox = inCtrl.Controls.Item(loop1)
                        lkBox.BackColor = myTheme.TextBackColor
                        lkBox.Refresh()

                    Case TypeOf inCtrl.Controls.Item(loop1) Is DralaNor_Panel
                        pnlBox = inCtrl.Controls.Item(loop1)
                        pnlBox.GradientMode = myTheme.Gradient
                        pnlBox.BackColor = myTheme.PanelColor
                        pnlBox.Refresh()

                    Case TypeOf inCtrl.Controls.Item(loop1) Is System.Windows.Forms.TabControl
                        tcBox = inCtrl.Controls.Item(loop1)
                        tcBox.BackColor = myTheme.PanelColor

                        ' Tab pages get the panel colour only here. In the form overload, a
                        ' top-level TabControl is coloured but its pages are not.
                        For loop2 = 0 To tcBox.TabPages.Count - 1
                            tcBox.TabPages(loop2).BackColor = myTheme.PanelColor
                            tcBox.TabPages(loop2).Refresh()
                        Next

                    Case TypeOf inCtrl.Controls.Item(loop1) Is TabControl
                        tcBox = inCtrl.Controls.Item(loop1)
                        tcBox.BackColor = myTheme.PanelColor
                        For loop2 = 0 To tcBox.TabPages.Count - 1
                            tcBox.TabPages(loop2).BackColor = myTheme.PanelColor
                            tcBox.TabPages(loop2).Refresh()
                        Next

                    ' Labels get only the text colour, and no Refresh is called.
                    Case TypeOf inCtrl.Controls.Item(loop1) Is Label
                        lbBox = inCtrl.Controls.Item(loop1)
                        lbBox.ForeColor = myTheme.LabelColor
                        loop2 = 0

                End Select

                If inCtrl.Controls.Item(loop1).Controls.Count > 0 Then
                    ControlTheme(inCtrl.Controls.Item(loop1))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' ThemeLayout is a structure, so Get hands out a copy, and only a whole value assigned through
    ''' Set changes myTheme.
    ''' </summary>
    Public Property Theme() As ThemeLayout
        Get
            Return myTheme
        End Get

        Set(ByVal value As ThemeLayout)
            myTheme = value
        End Set
    End Property
End Class
