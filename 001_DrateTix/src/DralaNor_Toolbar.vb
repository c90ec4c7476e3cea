''' <summary>
''' Wraps a row of toolbar buttons, a set of alternative click items and a recurring-item drop-down
''' into one control that a form drives through properties and listens to through events. Each
''' ShowXxx property hides its button by shrinking it to zero width and removing it from the tab
''' order, or restores a fixed width. Each EnabledXxx property toggles Enabled and, for some
''' buttons, a gray tint. Focus handlers paint the focused button light yellow and clear it on
''' leave, while hover handlers re-apply the gray tint on disabled buttons. Clicks on the buttons,
''' and on items such as SaveClose or Delete, become parameterless events, so the host form handles
''' each action once without knowing which control started it.
''' </summary>
Public Class DralaNor_Toolbar

    ''' <summary>
    ''' Visibility flags read back by the ShowXxx getters; blnSave backs the Save-and-Close button
    ''' and blnNew backs Save-and-New. The initializer sets only the field, so until a ShowXxx
    ''' setter runs the button keeps whatever width the layout gave it, while the getter already
    ''' reports True.
    ''' </summary>
    Dim blnNew As Boolean = True
    Dim blnSave As Boolean = True
    Dim blnDelete As Boolean = True
    Dim blnUp As Boolean = True
    Dim blnDown As Boolean = True
    Dim blnProcess As Boolean = True
    Dim blnPrint As Boolean = True
    Dim blnExport As Boolean = True
    Dim blnImport As Boolean = True
    Dim blnGenerate As Boolean = True
    Dim blnClose As Boolean = True
    Dim blnCopy As Boolean = True
    Dim blnRecurring As Boolean = True

    ''' <summary>
    ''' Enabled flags read back by the EnabledXxx getters. They are kept apart from the visibility
    ''' flags, so a button can be hidden yet enabled or shown yet disabled; neither setter family
    ''' reads the other's flag. As with the Show fields, the True start value reaches the controls
    ''' only once a setter runs.
    ''' </summary>
    Dim blnSaveEnable As Boolean = True
    Dim blnNewEnable As Boolean = True
    Dim blnDeleteEnable As Boolean = True
    Dim blnUpEnable As Boolean = True
    Dim blnDownEnable As Boolean = True
    Dim blnProcessEnable As Boolean = True
    Dim blnPrintEnable As Boolean = True
    Dim blnExportEnable As Boolean = True
    Dim blnImportEnable As Boolean = True
    Dim blnGenerateEnable As Boolean = True
    Dim blnCloseEnable As Boolean = True
    Dim blnRecurringEnable As Boolean = True
    Dim blnCopyEnable As Boolean = True

    ''' <summary>
    ''' Each ShowXxx property follows one pattern: store the flag, then resize the button instead of
    ''' toggling Visible. Example: setting False turns the 109-pixel Save-and-Close button into a
    ''' zero-width one that still sits in the control and keeps its Enabled state and tint.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowSaveNCloseButton() As Boolean
        Get
            Return blnSave
        End Get
        Set(ByVal value As Boolean)

            ' The stored flag is what the getter returns; the button's Width is never read back,
            ' so a width changed elsewhere is not reflected here.
            blnSave = value

            With btnSaveNClose
                If blnSave Then
                    ' The restore width is a fixed pixel count per button rather than a remembered
                    ' one. If this button's text or image changes, this number must change with
                    ' it, or the button will be clipped or padded.
                    .Width = 109
                    .TabStop = True
                Else
                    ' Zero width makes the button take no room, and TabStop False keeps the Tab
                    ' key from giving focus to a control the user cannot see.
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowSaveNNewButton() As Boolean
        Get
            Return blnNew
        End Get
        Set(ByVal value As Boolean)

            blnNew = value

            With btnSaveNNew
                If blnNew Then
                    ' Save-and-New comes back at 102 pixels. Each button has its own restore
                    ' width, so a setter copied from a neighbour needs this value adjusted.
                    .Width = 102
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowDeleteButton() As Boolean
        Get
            Return blnDelete
        End Get
        Set(ByVal value As Boolean)

            blnDelete = value

            With btnDelete
                If blnDelete Then
                    ' Delete, Export and Import share the same 56-pixel restore width.
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowUpButton() As Boolean
        Get
            Return blnUp
        End Get
        Set(ByVal value As Boolean)

            blnUp = value
            With btnUp
                If blnUp Then
                    ' Up uses the narrowest restore width, 36 pixels.
                    .Width = 36
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowDownButton() As Boolean
        Get
            Return blnDown
        End Get
        Set(ByVal value As Boolean)

            blnDown = value

            With btnDown
                If blnDown Then
                    ' Down, Close and Copy each come back at 52 pixels.
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowProcessButton() As Boolean
        Get
            Return blnProcess
        End Get
        Set(ByVal value As Boolean)

            blnProcess = value

            With btnProcess
                If blnProcess Then
                    ' Process comes back at 65 pixels.
                    .Width = 65
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowPrintButton() As Boolean
        Get
            Return blnPrint
        End Get
        Set(ByVal value As Boolean)

            blnPrint = value

            With btnPrint
                If blnPrint Then
                    ' Print comes back at 46 pixels.
                    .Width = 46
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowExportButton() As Boolean
        Get
            Return blnExport
        End Get
        Set(ByVal value As Boolean)

            blnExport = value

            With btnExport
                If blnExport Then
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowImportButton() As Boolean
        Get
            Return blnImport
        End Get
        Set(ByVal value As Boolean)

            blnImport = value

            With btnImport
                If blnImport Then
                    .Width = 56
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowGenerateButton() As Boolean
        Get
            Return blnGenerate
        End Get
        Set(ByVal value As Boolean)

            blnGenerate = value

            With btnGenerate
                If blnGenerate Then
                    ' Generate comes back at 76 pixels.
                    .Width = 76
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowCloseButton() As Boolean
        Get
            Return blnClose
        End Get
        Set(ByVal value As Boolean)

            blnClose = value

            With btnClose
                If blnClose Then
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowRecurringMenu() As Boolean
        Get
            Return blnRecurring
        End Get
        Set(ByVal value As Boolean)

            blnRecurring = value

            ' The recurring strip is hidden through Visible rather than zero width. TabStop is
            ' still cleared alongside it, so the pair of assignments mirrors the button setters.
            With ToolStrip
                If blnRecurring Then
                    .Visible = True
                    .TabStop = True
                Else
                    .Visible = False
                    .TabStop = False
                End If

            End With


        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property ShowCopyButton() As Boolean
        Get
            Return blnCopy
        End Get
        Set(ByVal value As Boolean)

            blnCopy = value

            ' The width here must stay in step with the Copy button's content, like the other
            ' fixed restore widths.
            With btnCopy
                If blnCopy Then
                    .Width = 52
                    .TabStop = True
                Else
                    .Width = 0
                    .TabStop = False
                End If

            End With


        End Set
    End Property

    ''' <summary>
    ''' Enabled* setters only change Enabled and, for most buttons, the tint: gray when disabled,
    ''' clear again when enabled.
    ''' </summary>
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledSaveNCloseButton() As Boolean
        Get
            Return blnSaveEnable
        End Get
        Set(ByVal value As Boolean)
            ' The Enabled setters also store the flag first. The Show flag is not consulted, so
            ' disabling a hidden button is allowed and is still in force once the button is shown
            ' again.
            blnSaveEnable = value

            If blnSaveEnable Then
                btnSaveNClose.Enabled = True
                ' Transparent clears the gray overlay. If the button holds focus at this moment,
                ' its yellow tint from the Enter handler is also lost and returns only when focus
                ' leaves and comes back.
                btnSaveNClose.TransparentColor = Color.Transparent
            Else
                btnSaveNClose.Enabled = False
                ' The gray tint set here remains until the Enter or Leave handler assigns another
                ' colour, or the button is enabled again.
                btnSaveNClose.TransparentColor = Color.LightGray
            End If

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledSaveNNewButton() As Boolean
        Get
            Return blnNewEnable
        End Get
        Set(ByVal value As Boolean)
            ' Same pattern as Save-and-Close: the gray tint is applied together with Enabled False
            ' and cleared together with Enabled True.
            blnNewEnable = value
            If blnNewEnable Then
                btnSaveNNew.Enabled = True
                btnSaveNNew.TransparentColor = Color.Transparent
            Else
                btnSaveNNew.Enabled = False
                btnSaveNNew.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledDeleteButton() As Boolean
        Get
            Return blnDeleteEnable
        End Get
        Set(ByVal value As Boolean)
            ' Delete follows the tinting pattern, so its hover and mouse-leave handlers below can
            ' restore the gray after a Leave clears it.
            blnDeleteEnable = value
            If blnDeleteEnable Then
                btnDelete.Enabled = True
                btnDelete.TransparentColor = Color.Transparent
            Else
                btnDelete.Enabled = False
                btnDelete.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledUpButton() As Boolean
        Get
            Return blnUpEnable
        End Get
        Set(ByVal value As Boolean)

            blnUpEnable = value

            ' Up, Down, Close and Copy change only Enabled. They get no gray tint, and no hover
            ' handlers in this control re-apply one for them.
            If blnUpEnable Then
                btnUp.Enabled = True

            Else
                btnUp.Enabled = False

            End If

        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledDownButton() As Boolean
        Get
            Return blnDownEnable
        End Get
        Set(ByVal value As Boolean)

            blnDownEnable = value

            If blnDownEnable Then
                btnDown.Enabled = True

            Else
                btnDown.Enabled = False

            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledProcessButton() As Boolean
        Get
            Return blnProcessEnable
        End Get
        Set(ByVal value As Boolean)
            ' Process, Print, Export, Import and Generate use the same gray-when-disabled,
            ' clear-when-enabled pairing.
            blnProcessEnable = value
            If blnProcessEnable Then
                btnProcess.Enabled = True
                btnProcess.TransparentColor = Color.Transparent
            Else
                btnProcess.Enabled = False
                btnProcess.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledPrintButton() As Boolean
        Get
            Return blnPrintEnable
        End Get
        Set(ByVal value As Boolean)
            blnPrintEnable = value
            If blnPrintEnable Then
                btnPrint.Enabled = True
                btnPrint.TransparentColor = Color.Transparent
            Else
                btnPrint.Enabled = False
                btnPrint.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledExportButton() As Boolean
        Get
            Return blnExportEnable
        End Get
        Set(ByVal value As Boolean)
            blnExportEnable = value
            If blnExportEnable Then
                btnExport.Enabled = True
                btnExport.TransparentColor = Color.Transparent
            Else
                btnExport.Enabled = False
                btnExport.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledImportButton() As Boolean
        Get
            Return blnImportEnable
        End Get
        Set(ByVal value As Boolean)
            blnImportEnable = value
            If blnImportEnable Then
                btnImport.Enabled = True
                btnImport.TransparentColor = Color.Transparent
            Else
                btnImport.Enabled = False
                btnImport.TransparentColor = Color.LightGray
            End If
        End Set
    End Property

    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledGenerateButton() As Boolean
        Get
            Return blnGenerateEnable
        End Get
        Set(ByVal value As Boolean)
            blnGenerateEnable = value
            If blnGenerateEnable Then
                btnGenerate.Enabled = True
                btnGenerate.TransparentColor = Color.Transparent
            Else
                btnGenerate.Enabled = False
                btnGenerate.TransparentColor = Color.LightGray
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledCloseButton() As Boolean
        Get
            Return blnCloseEnable
        End Get
        Set(ByVal value As Boolean)
            blnCloseEnable = value
            ' Close is enabled or disabled without any tint change, matching its lack of hover
            ' handlers.
            If blnCloseEnable Then
                btnClose.Enabled = True
            Else
                btnClose.Enabled = False

            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledRecurringButton() As Boolean
        Get
            Return blnRecurringEnable
        End Get
        Set(ByVal value As Boolean)
            blnRecurringEnable = value
            ' Both the strip and its drop-down button are switched together, so the drop-down
            ' holding the Use, Save and Edit items is disabled along with its host while the strip
            ' stays visible.
            If blnRecurringEnable Then
                ToolStrip.Enabled = True
                ToolStripDropDownButton.Enabled = True
            Else
                ToolStrip.Enabled = False
                ToolStripDropDownButton.Enabled = False
            End If
        End Set
    End Property
    <System.ComponentModel.Category("DralaNor_Custom")> _
    Public Property EnabledCopyButton() As Boolean
        Get
            Return blnCopyEnable
        End Get
        Set(ByVal value As Boolean)
            blnCopyEnable = value

            ' Copy changes only Enabled, like Up, Down and Close.
            If blnCopyEnable Then
                btnCopy.Enabled = True
            Else
                btnCopy.Enabled = False

            End If

        End Set
    End Property

    ''' <summary>
    ''' Forwards the button click as the parameterless ToolBarbtnSaveNClose_Click event. The
    ''' SaveClose item raises the same event, so subscribers see one action whichever control was
    ''' used. With no subscribers, RaiseEvent does nothing.
    ''' </summary>
    Private Sub btnSaveNClose_Click(ByVal sender As Object) Handles btnSaveNClose.Click
        RaiseEvent ToolBarbtnSaveNClose_Click()
    End Sub

    ''' <summary>
    ''' Focus tint: entering paints the button light yellow, and Refresh repaints at once so the
    ''' highlight follows the Tab key without waiting for the next paint cycle.
    ''' </summary>
    Private Sub btnSaveNClose_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.Enter
        With btnSaveNClose
            .TransparentColor = Color.LightYellow
            .Refresh()

        End With
    End Sub
 
    ''' <summary>
    ''' Hover and mouse-leave both re-apply LightGray only when the button is disabled. A gray tint
    ''' lost to the Leave handler, which always sets Transparent, therefore comes back the next time
    ''' the mouse passes over; enabled buttons are left untouched.
    ''' </summary>
    Private Sub btnSaveNClose_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.MouseHover
        With btnSaveNClose
            ' The check reads the control's own Enabled property rather than blnSaveEnable, so it
            ' follows the button's actual state.
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Same check as the hover handler: enabled buttons are untouched, so the mouse leaving never
    ''' disturbs the yellow focus tint.
    ''' </summary>
    Private Sub btnSaveNClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.MouseLeave
        With btnSaveNClose
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clearing to Transparent happens whether or not the button is enabled. This is why a disabled
    ''' button's gray can vanish after focus moves on and relies on the hover handlers to return it.
    ''' </summary>
    Private Sub btnSaveNClose_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNClose.Leave
        With btnSaveNClose
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Same forwarding as Save-and-Close; the SaveNew item raises this event too.
    ''' </summary>
    Private Sub btnSaveNNew_Click(ByVal sender As Object) Handles btnSaveNNew.Click
        RaiseEvent ToolBarbtnSaveNNew_Click()
    End Sub
    ''' <summary>
    ''' Restores the gray tint on a disabled Save-and-New button, mirroring the Save-and-Close pair.
    ''' </summary>
    Private Sub btnSaveNNew_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.MouseHover
        With btnSaveNNew
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnSaveNNew_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.MouseLeave
        With btnSaveNNew
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Yellow on focus and Transparent on leave, the same as every button in this control.
    ''' </summary>
    Private Sub btnSaveNNew_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.Enter
        With btnSaveNNew
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnSaveNNew_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveNNew.Leave
        With btnSaveNNew
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Delete; the Delete item raises the same event.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object) Handles btnDelete.Click
        RaiseEvent ToolBarbtnDelete_Click()
    End Sub

    ''' <summary>
    ''' Gray is re-applied only while disabled, matching EnabledDeleteButton's tint.
    ''' </summary>
    Private Sub btnDelete_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.MouseHover
        With btnDelete
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.MouseLeave
        With btnDelete
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnDelete_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Enter
        With btnDelete
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnDelete_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Leave
        With btnDelete
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Up; the Up item raises the same event.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As Object) Handles btnUp.Click
        RaiseEvent ToolBarbtnUp_Click()
    End Sub

    ''' <summary>
    ''' Up and Down have Enter and Leave tints but no hover handlers, matching their Enabled
    ''' setters, which never apply gray.
    ''' </summary>
    Private Sub btnUp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Enter
        With btnUp
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnUp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Leave
        With btnUp
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Down; the Down item raises the same event.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As Object) Handles btnDown.Click
        RaiseEvent ToolBarbtnDown_Click()
    End Sub

    Private Sub btnDown_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Enter
        With btnDown
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Leave
        With btnDown
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Process; the Process item raises the same event.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As Object) Handles btnProcess.Click
        RaiseEvent ToolBarbtnProcess_Click()
    End Sub
    ''' <summary>
    ''' Gray is re-applied only while disabled, the same as the other tinted buttons.
    ''' </summary>
    Private Sub btnProcess_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.MouseHover
        With btnProcess
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnProcess_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.MouseLeave
        With btnProcess
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnProcess_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Enter
        With btnProcess
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnProcess_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProcess.Leave
        With btnProcess
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Print; the Print item raises the same event.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object) Handles btnPrint.Click
        RaiseEvent ToolBarbtnPrint_Click()
    End Sub

    Private Sub btnPrint_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Enter
        With btnPrint
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnPrint_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Leave
        With btnPrint
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Export. No item in this control raises ToolBarbtnExport_Click, so this button is
    ''' its only source.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object) Handles btnExport.Click
        RaiseEvent ToolBarbtnExport_Click()
    End Sub
    ''' <summary>
    ''' Re-applies gray on a disabled Export button when hovered.
    ''' </summary>
    Private Sub btnExport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.MouseHover
        With btnExport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnExport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.MouseLeave
        With btnExport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnExport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Enter
        With btnExport
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnExport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExport.Leave
        With btnExport
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Import. As with Export, the button is the event's only source in this control.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As Object) Handles btnImport.Click
        RaiseEvent ToolBarbtnImport_Click()
    End Sub
    Private Sub btnImport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.MouseHover
        With btnImport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnImport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.MouseLeave
        With btnImport
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnImport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Enter
        With btnImport
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnImport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImport.Leave
        With btnImport
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Generate, again with the button as the event's only source here.
    ''' </summary>
    Private Sub btnGenerate_Click(ByVal sender As Object) Handles btnGenerate.Click
        RaiseEvent ToolBarbtnGenerate_Click()
    End Sub
    Private Sub btnGenerate_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.MouseHover
        With btnGenerate
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnGenerate_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.MouseLeave
        With btnGenerate
            If .Enabled = False Then
                .TransparentColor = Color.LightGray
                .Refresh()
            End If
        End With
    End Sub

    Private Sub btnGenerate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Enter
        With btnGenerate
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnGenerate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGenerate.Leave
        With btnGenerate
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Close; the Close item raises the same event.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object) Handles btnClose.Click
        RaiseEvent ToolBarbtnClose_Click()
    End Sub

    ''' <summary>
    ''' Close keeps the focus tint but has no hover handlers, like Up, Down and Copy.
    ''' </summary>
    Private Sub btnClose_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Enter
        With btnClose
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnClose_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Leave
        With btnClose
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Forwards Copy; the Copy item raises the same event.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As Object) Handles btnCopy.Click
        RaiseEvent ToolBarbtnCopy_Click()
    End Sub

    Private Sub btnCopy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Enter
        With btnCopy
            .TransparentColor = Color.LightYellow
            .Refresh()
        End With
    End Sub

    Private Sub btnCopy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Leave
        With btnCopy
            .TransparentColor = Color.Transparent
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' The events carry no arguments, so a subscriber cannot tell whether the button or the
    ''' matching item was clicked; the forwarders also drop the sender they receive.
    ''' </summary>
    Public Event ToolBarbtnSaveNClose_Click()
    Public Event ToolBarbtnSaveNNew_Click()
    Public Event ToolBarbtnDelete_Click()
    Public Event ToolBarbtnUp_Click()
    Public Event ToolBarbtnDown_Click()
    Public Event ToolBarbtnProcess_Click()
    Public Event ToolBarbtnPrint_Click()
    Public Event ToolBarbtnExport_Click()
    Public Event ToolBarbtnImport_Click()
    Public Event ToolBarbtnGenerate_Click()
    Public Event ToolBarbtnClose_Click()
    ''' <summary>
    ''' The three recurring events are raised only by the items in the recurring drop-down and have
    ''' no button counterpart.
    ''' </summary>
    Public Event UseRecurringMenuItem_Click()
    Public Event SaveRecurringMenuItem_Click()
    Public Event EditRecurringMenuItem_Click()
    Public Event ToolBarbtnCopy_Click()

    ''' <summary>
    ''' Alternative click sources: each item below forwards to the same event as its button without
    ''' checking the Enabled or Show flags, and the setters above never change these items.
    ''' </summary>
    Private Sub SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveClose.Click
        RaiseEvent ToolBarbtnSaveNClose_Click()
    End Sub

    Private Sub SaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveNew.Click
        RaiseEvent ToolBarbtnSaveNNew_Click()
    End Sub

    Private Sub Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete.Click
        RaiseEvent ToolBarbtnDelete_Click()
    End Sub

    Private Sub Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Up.Click
        RaiseEvent ToolBarbtnUp_Click()
    End Sub

    Private Sub Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Down.Click
        RaiseEvent ToolBarbtnDown_Click()
    End Sub

    Private Sub Process_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Process.Click
        RaiseEvent ToolBarbtnProcess_Click()
    End Sub

    Private Sub Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print.Click
        RaiseEvent ToolBarbtnPrint_Click()
    End Sub

    ''' <summary>
    ''' The Close item shares ToolBarbtnClose_Click with btnClose.
    ''' </summary>
    Private Sub Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Close.Click
        RaiseEvent ToolBarbtnClose_Click()
    End Sub

    ''' <summary>
    ''' Raised from the drop-down controlled by ShowRecurringMenu and EnabledRecurringButton, so
    ''' hiding or disabling the strip governs whether these three events can occur.
    ''' </summary>
    Private Sub UseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseToolStripMenuItem.Click
        RaiseEvent UseRecurringMenuItem_Click()
    End Sub

    ''' <summary>
    ''' Save item of the recurring drop-down.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        RaiseEvent SaveRecurringMenuItem_Click()
    End Sub

    ''' <summary>
    ''' Edit item of the recurring drop-down.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        RaiseEvent EditRecurringMenuItem_Click()
    End Sub

    ''' <summary>
    ''' The Copy item shares ToolBarbtnCopy_Click with btnCopy, so a handler written for the button
    ''' also serves the item.
    ''' </summary>
    Private Sub Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy.Click
        RaiseEvent ToolBarbtnCopy_Click()
    End Sub
End Class
