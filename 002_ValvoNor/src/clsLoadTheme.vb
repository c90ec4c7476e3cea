' Reads the first row of the table M_FinmergeTheme from DralaNor_theme.xml in the startup folder
' into a ThemeLayout, keeps it in myTheme and copies it to globalModule.ControlTheme. The two
' ControlTheme overloads then walk a form's control tree and copy those colours and the gradient
' onto each control according to its type. LoadTheme, or the Theme setter, must run first, or the
' walk applies default values such as Color.Empty and gradient 0. The form overload handles
' top-level controls and hands any control with children to the Control overload, which recurses
' through its own children.
Imports System
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Loads a theme from DralaNor_theme.xml beside the application and applies it to a form's control
''' tree.
''' </summary>
Public Class clsLoadTheme

  ''' <summary>
  ''' Fields line up with the row's columns by position: 0 is the name, 1 the gradient, and 2 to 6
  ''' the colours in declared order.
  ''' </summary>
  Public Structure ThemeLayout
    Dim ThemeName As String
    Dim Gradient As LinearGradientMode
    Dim TextBackColor As Color
    Dim TextBackColor2 As Color
    Dim LabelColor As Color
    Dim TextFocus As Color
    Dim PanelColor As Color
  End Structure

  ''' <summary>
  ''' Holds the same storage that the Theme property reads and writes.
  ''' </summary>
  Public myTheme As ThemeLayout

  Public Sub LoadTheme()
    Dim myTable As New DataTable
    Dim ThemeRow As DataRow
    Dim ThemeFileName As String
    Dim ThemeXmlFile As FileStream
    Dim ThemeDataset As New DataSet

    ThemeFileName = Application.StartupPath & "\DralaNor_theme.xml"
    ' The stream is opened before the Try, so a missing file raises its exception to the caller
    ' rather than to the message box below.
    ThemeXmlFile = New FileStream(ThemeFileName, FileMode.Open)

    Try
      ThemeDataset.ReadXml(ThemeXmlFile)
      ThemeXmlFile.Close()
      ' If the table is absent, IndexOf returns -1, the indexer throws, and the Catch reports it;
      ' an empty table leaves myTheme and the global theme untouched.
      myTable = ThemeDataset.Tables(ThemeDataset.Tables.IndexOf("M_FinmergeTheme"))
      If myTable.Rows.Count > 0 Then
        ThemeRow = myTable.Rows(0)
        myTheme.ThemeName = ThemeRow(0).ToString
        ' Column 1 holds the gradient as integer text, for example "1" becomes
        ' LinearGradientMode.Vertical.
        myTheme.Gradient = CInt(CStr(ThemeRow(1)))
        ' FromHtml accepts forms such as "#FF0000" (red) or a known colour name; a value it cannot
        ' parse throws into the Catch.
        myTheme.TextBackColor = ColorTranslator.FromHtml(ThemeRow(2).ToString)
        myTheme.TextBackColor2 = ColorTranslator.FromHtml(ThemeRow(3).ToString)
        myTheme.LabelColor = ColorTranslator.FromHtml(ThemeRow(4).ToString)
        myTheme.TextFocus = ColorTranslator.FromHtml(ThemeRow(5).ToString)
        myTheme.PanelColor = ColorTranslator.FromHtml(ThemeRow(6).ToString)
        globalModule.ControlTheme = myTheme
        ThemeRow = Nothing
      End If
    Catch ex As Exception
      ' The stream is closed on the failure path as well; closing an already closed FileStream
      ' again does not throw.
      ThemeXmlFile.Close()
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Public Sub ControlTheme(ByRef inForm As Form, Optional inCtrl As Control = Nothing)
    ' This lookup runs before the Try, so the form needs a first control that has a first child;
    ' ControlCollection returns Nothing when no child is keyed pnlFormBG.
    Dim tPanel As DralaNor_Panel = inForm.Controls(0).Controls(0).Controls("pnlFormBG")
    If Not IsNothing(tPanel) Then
      tPanel.Visible = False
    End If
    Try
      For Each cntrl As Control In inForm.Controls
        ' Only the first matching type case runs; controls of any other type keep their colours
        ' but are still descended into below.
        Select Case True
          Case TypeOf cntrl Is DralaNor_TextboxThm
            Dim tbh As DralaNor_TextboxThm = cntrl
            tbh.GradientMode = myTheme.Gradient
            tbh.BackColor = myTheme.TextBackColor
            tbh.BackColor2 = myTheme.TextBackColor2
            tbh.LabelColor = myTheme.LabelColor
            tbh.Refresh()
          Case TypeOf cntrl Is DralaNor_NumberBoxThm
            Dim ntb As DralaNor_NumberBoxThm = cntrl
            ntb.GradientMode = myTheme.Gradient
            ntb.BackColor = myTheme.TextBackColor
            ntb.BackColor2 = myTheme.TextBackColor2
            ntb.LabelColor = myTheme.LabelColor
            ntb.Refresh()
          Case TypeOf cntrl Is DralaNor_CheckBoxThm
            Dim cbh As DralaNor_CheckBoxThm = cntrl
            cbh.GradientMode = myTheme.Gradient
            cbh.BackColor = myTheme.TextBackColor
            cbh.BackColor2 = myTheme.TextBackColor2
            cbh.LabelColor = myTheme.LabelColor
            cbh.Refresh()
          Case TypeOf cntrl Is DralaNor_ComboBoxThm
            Dim cmh As DralaNor_ComboBoxThm = cntrl
            cmh.GradientMode = myTheme.Gradient
            cmh.BackColor = myTheme.TextBackColor
            cmh.BackColor2 = myTheme.TextBackColor2
            cmh.LabelColor = myTheme.LabelColor
            cmh.Refresh()
          Case TypeOf cntrl Is DralaNor_Panel
            ' This reuses the variable that held pnlFormBG, so the hidden background panel is only
            ' referenced before the loop.
            tPanel = cntrl
            tPanel.GradientMode = myTheme.Gradient
            tPanel.BackColor = myTheme.PanelColor
            tPanel.Refresh()
          Case TypeOf cntrl Is DralaNor_TabControl
            Dim tab As DralaNor_TabControl = cntrl
            tab.BackColor = myTheme.PanelColor
            tab.Refresh()
          Case TypeOf cntrl Is Label
            Dim lab As Label = cntrl
            lab.ForeColor = myTheme.LabelColor
            lab.Refresh()
        End Select
        If cntrl.Controls.Count > 0 Then
          ' A Control argument binds to the Control overload, which themes tab pages and plain
          ' TabControls as well.
          ControlTheme(cntrl)
        End If
      Next cntrl
    Catch ex As Exception

    End Try
  End Sub

  Public Sub ControlTheme(inCtrl As Control)
    Dim cControl As Integer = 0
    Dim t As Integer
    Try
      ' Exceptions are caught per call, so a failure stops only this container's remaining
      ' children; the caller's loop then carries on with its next control.
      For cControl = 0 To inCtrl.Controls.Count - 1
        ' The first matching case wins, so DralaNor_TabControl is tested before TabControl.
        Select Case True
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_TextboxThm
            Dim tbh As DralaNor_TextboxThm = inCtrl.Controls(cControl)
            tbh.GradientMode = myTheme.Gradient
            tbh.BackColor = myTheme.TextBackColor
            tbh.Refresh()
            tbh.BackColor2 = myTheme.TextBackColor2
            tbh.LabelColor = myTheme.LabelColor
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_NumberBoxThm
            Dim ntb As DralaNor_NumberBoxThm = inCtrl.Controls(cControl)
            ntb.GradientMode = myTheme.Gradient
            ntb.BackColor = myTheme.TextBackColor
            ntb.BackColor2 = myTheme.TextBackColor2
            ntb.LabelColor = myTheme.LabelColor
            ntb.Refresh()
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_CheckBoxThm
            Dim cbh As DralaNor_CheckBoxThm = inCtrl.Controls(cControl)
            cbh.GradientMode = myTheme.Gradient
            cbh.BackColor = myTheme.TextBackColor
            cbh.BackColor2 = myTheme.TextBackColor2
            cbh.LabelColor = myTheme.LabelColor
            cbh.Refresh()
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_ComboBoxThm
            Dim cmh As DralaNor_ComboBoxThm = inCtrl.Controls(cControl)
            cmh.GradientMode = myTheme.Gradient
            cmh.BackColor = myTheme.TextBackColor
            cmh.BackColor2 = myTheme.TextBackColor2
            cmh.LabelColor = myTheme.LabelColor
            cmh.Refresh()
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_Panel
            Dim pan As DralaNor_Panel
            pan = inCtrl.Controls(cControl)
            pan.GradientMode = myTheme.Gradient
            pan.BackColor = myTheme.PanelColor
            pan.Refresh()
          Case TypeOf inCtrl.Controls(cControl) Is DralaNor_TabControl
            Dim fta As DralaNor_TabControl = inCtrl.Controls(cControl)
            fta.BackColor = myTheme.PanelColor
            t = 0
            ' Tab pages are also children, so the recursion below visits their contents after
            ' their back colour is set here.
            For t = 0 To fta.TabPages.Count - 1
              fta.TabPages(t).BackColor = myTheme.PanelColor
              fta.TabPages(t).Refresh()
            Next
          Case TypeOf inCtrl.Controls(cControl) Is TabControl
            Dim ta As TabControl = inCtrl.Controls(cControl)
            ta.BackColor = myTheme.PanelColor
            t = 0
            For t = 0 To ta.TabPages.Count - 1
              ta.TabPages(t).BackColor = myTheme.PanelColor
              ta.TabPages(t).Refresh()
            Next
          Case TypeOf inCtrl.Controls(cControl) Is Label
            Dim lab As Label = inCtrl.Controls(cControl)
            lab.ForeColor = myTheme.LabelColor
            t = 0
        End Select
        If inCtrl.Controls(cControl).Controls.Count > 0 Then
          ControlTheme(inCtrl.Controls(cControl))
        End If
      Next
    Catch ex As Exception
      MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' ThemeLayout is a structure, so Get returns a copy; callers change the theme by assigning a
  ''' whole value, and doing so doesn't update globalModule.ControlTheme.
  ''' </summary>
  Public Property Theme As ThemeLayout
    Get
      Return myTheme
    End Get
    Set(value As ThemeLayout)
      myTheme = value
    End Set
  End Property
End Class
