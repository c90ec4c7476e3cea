Imports System.ComponentModel
Imports System.ComponentModel.Design

''' <summary>
''' Smart-tag action list for Dralanor_DropDownPanel. Getters read the live control, and setters go
''' through SetControlProperty so the designer sees each change.
''' </summary>
Public Class DDPActionList
    Inherits System.ComponentModel.Design.DesignerActionList


#Region " Constructor & Variables "

  Private _DDPSelector As Dralanor_DropDownPanel
  Private _DesignerService As System.ComponentModel.Design.DesignerActionUIService = Nothing


#End Region


#Region " Properties "

  ' Corresponds to the DDP control's PanelGradientType property
  Public Property PanelGradientType() As Dralanor_DropDownPanel.eGradientType
    Get
      Return _DDPSelector.PanelGradientType
    End Get
    Set(ByVal value As Dralanor_DropDownPanel.eGradientType)
      SetControlProperty("PanelGradientType", value)
    End Set
  End Property

  ' Corresponds to the DDP control's PanelBackColorA property
  Public Property PanelBackColorA() As Color
    Get
      Return _DDPSelector.PanelBackColorA
    End Get
    Set(ByVal value As Color)
      SetControlProperty("PanelBackColorA", value)
    End Set
  End Property

  ' Corresponds to the DDP control's PanelBackColorB property
  Public Property PanelBackColorB() As Color
    Get
      Return _DDPSelector.PanelBackColorB
    End Get
    Set(ByVal value As Color)
      SetControlProperty("PanelBackColorB", value)
    End Set
  End Property

  ' Corresponds to the DDP control's PanelBorderColor property
  Public Property PanelBorderColor() As Color
    Get
      Return _DDPSelector.PanelBorderColor
    End Get
    Set(ByVal value As Color)
      SetControlProperty("PanelBorderColor", value)
    End Set
  End Property

  ' Corresponds to the DDP control's PanelCornerRadius property
  Public Property PanelCornerRadius() As Integer
    Get
      Return _DDPSelector.PanelCornerRadius
    End Get
    Set(ByVal value As Integer)
      SetControlProperty("PanelCornerRadius", value)
    End Set
  End Property


  ' Corresponds to the DDP control's HeaderWidth property
  Public Property HeaderWidth() As Integer
    Get
      Return _DDPSelector.HeaderWidth
    End Get
    Set(ByVal value As Integer)
      ' Only this setter refreshes the smart-tag panel after the change.
      SetControlProperty("HeaderWidth", value)
      ' update designer with the changes
      _DesignerService.Refresh(_DDPSelector)
    End Set
  End Property

  ' Corresponds to the DDP control's TextBoxGradientType property
  Public Property TextBoxGradientType() As Dralanor_DropDownPanel.eGradientType
    Get
      Return _DDPSelector.TextBoxGradientType
    End Get
    Set(ByVal value As Dralanor_DropDownPanel.eGradientType)
      SetControlProperty("TextBoxGradientType", value)
    End Set
  End Property

  ' Corresponds to the DDP control's TextBoxBackColorA property
  Public Property TextBoxBackColorA() As Color
    Get
      Return _DDPSelector.TextBoxBackColorA
    End Get
    Set(ByVal value As Color)
      SetControlProperty("TextBoxBackColorA", value)
    End Set
  End Property

  ' Corresponds to the DDP control's TextBoxBackColorB property
  Public Property TextBoxBackColorB() As Color
    Get
      Return _DDPSelector.TextBoxBackColorB
    End Get
    Set(ByVal value As Color)
      SetControlProperty("TextBoxBackColorB", value)
    End Set
  End Property

  ' Corresponds to the DDP control's TextBoxBorderColor property
  Public Property TextBoxBorderColor() As Color
    Get
      Return _DDPSelector.TextBoxBorderColor
    End Get
    Set(ByVal value As Color)
      SetControlProperty("TextBoxBorderColor", value)
    End Set
  End Property

  ' Corresponds to the DDP control's TextBoxCornerRadius property
  Public Property TextBoxCornerRadius() As Integer
    Get
      Return _DDPSelector.TextBoxCornerRadius
    End Get
    Set(ByVal value As Integer)
      SetControlProperty("TextBoxCornerRadius", value)
    End Set
  End Property

  ' Corresponds to the DDP control's ForeColor property
  Public Property ForeColor() As Color
    Get
      Return _DDPSelector.ForeColor
    End Get
    Set(ByVal value As Color)
      SetControlProperty("ForeColor", value)
    End Set
  End Property

  ' Corresponds to the DDP control's AutoControlMargin property
  Public Property AutoControlMargin() As Integer
    Get
      Return _DDPSelector.AutoControlMargin
    End Get
    Set(ByVal value As Integer)
      SetControlProperty("AutoControlMargin", value)
    End Set
  End Property

  ' Corresponds to the DDP control's ShowPushPin property
  Public Property ShowPushPin() As Boolean
    Get
      Return _DDPSelector.ShowPushPin
    End Get
    Set(ByVal value As Boolean)
      SetControlProperty("ShowPushPin", value)
    End Set
  End Property

  ' Corresponds to the DDP control's ButtonShape property
  Public Property ButtonShape() As Dralanor_DropDownPanel.eButtonShape
    Get
      Return _DDPSelector.ButtonShape
    End Get
    Set(ByVal value As Dralanor_DropDownPanel.eButtonShape)
      SetControlProperty("ButtonShape", value)
    End Set
  End Property

  ' Corresponds to the DDP control's GraphicBorderColor property
  Public Property GraphicBorderColor() As Color
    Get
      Return _DDPSelector.GraphicBorderColor
    End Get
    Set(ByVal value As Color)
      SetControlProperty("GraphicBorderColor", value)
    End Set
  End Property

  ' Corresponds to the DDP control's GraphicWidth property
  Public Property GraphicWidth() As Integer
    Get
      Return _DDPSelector.GraphicWidth
    End Get
    Set(ByVal value As Integer)
      SetControlProperty("GraphicWidth", value)
    End Set
  End Property

  ' Corresponds to the DDP control's GraphicAutoWidth property
  Public Property GraphicAutoWidth() As Boolean
    Get
      Return _DDPSelector.GraphicAutoWidth
    End Get
    Set(ByVal value As Boolean)
      SetControlProperty("GraphicAutoWidth", value)
    End Set
  End Property


#End Region

#Region " Public Methods for Action List Items "

  Public Sub SizePanelToControl()

    ' Does nothing while the panel is closed, as the menu label warns.
    If _DDPSelector.IsOpen Then
      ' Panel height is 21 px less than the control height. For a 200x150 control the panel
      ' becomes 200x129.
      _DDPSelector.PanelSize = New System.Drawing.Size(_DDPSelector.Width, _DDPSelector.Height - 21)
      ' The direct assignment updates the live control. The descriptor call with the same value
      ' lets the designer record it.
      SetControlProperty("PanelSize", _DDPSelector.PanelSize)
      ' update designer with the changes
      _DesignerService.Refresh(_DDPSelector)
      _DDPSelector.Refresh()
    End If

  End Sub

  Public Sub OpenClosePanel()

    ' The toggled value is written back through the descriptor so the new open state is kept by
    ' the designer.
    _DDPSelector.IsOpen = Not _DDPSelector.IsOpen
    SetControlProperty("IsOpen", _DDPSelector.IsOpen)
    ' Update designer with the changes
    _DesignerService.Refresh(_DDPSelector)
    _DDPSelector.Refresh()
  End Sub

  Public Sub SizeToChildControls()
    If _DDPSelector.IsOpen Then

      Dim MaxWidth As Integer = 0
      Dim MaxHeight As Integer = 0

      ' Only direct children are measured, and nested controls count through their container's
      ' bounds.
      For Each c As Control In _DDPSelector.Controls
        If Not "IgnoreMe".Equals(c.Tag) Then
          ' Only right and bottom edges are taken, so left and top offsets stay as they are. If
          ' nothing is measured, both sizes end up equal to the margin alone.
          MaxWidth = Math.Max(c.Location.X + c.Width, MaxWidth)
          MaxHeight = Math.Max(c.Location.Y + c.Height, MaxHeight)
        End If
      Next c

      ' For children ending at 180,120 with a margin of 10, the control becomes 190x130 and the
      ' panel 190x109.
      MaxWidth = MaxWidth + _DDPSelector.AutoControlMargin
      MaxHeight = MaxHeight + _DDPSelector.AutoControlMargin
      _DDPSelector.Width = MaxWidth
      _DDPSelector.Height = MaxHeight
      _DDPSelector.PanelSize = New System.Drawing.Size(MaxWidth, MaxHeight - 21)

      ' Width and Height also go through descriptors so the new size is kept, not just drawn.
      SetControlProperty("Width", MaxWidth)
      SetControlProperty("Height", MaxHeight)
      SetControlProperty("PanelSize", _DDPSelector.PanelSize)
      ' update designer with the changes
      _DesignerService.Refresh(_DDPSelector)
      _DDPSelector.Refresh()

    End If

  End Sub


#End Region

#Region " Private Methods "

  ' Uses the PropertyDescriptor objects returned by the TypeDescriptor object
  ' to set the properties for the control being edited in the designer.
  Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)
    ' Item returns Nothing for a name the control does not expose, and SetValue then throws. Names
    ' must match the control's property names exactly.
    TypeDescriptor.GetProperties(_DDPSelector) _
        .Item(property_name) _
        .SetValue(_DDPSelector, value)
  End Sub

  ''' <summary>
  ''' Items appear in the order added. Each category string must equal its header text for grouping.
  ''' Property and method item names refer to members of this class, so renaming one means changing
  ''' its string here too.
  ''' </summary>
  Public Overrides Function GetSortedActionItems() As System.ComponentModel.Design.DesignerActionItemCollection
    Dim Items As New DesignerActionItemCollection()

    ' The final True also lists this action as a designer verb on the control's context menu.
    Items.Add(New DesignerActionMethodItem(Me, "OpenClosePanel", "Open/Close Panel", "", "Open or Close Panel", True))

    Items.Add(New DesignerActionHeaderItem("Panel Size"))
    ' The 21 px offset in SizePanelToControl and SizeToChildControls must be changed together.
    Items.Add(New DesignerActionMethodItem(Me, "SizePanelToControl", "Auto Size Panel (Open Panel First)", "Panel Size", "Adjust Panel Size to Fit the Boundries", True))
    Items.Add(New DesignerActionMethodItem(Me, "SizeToChildControls", "Auto Size to Child Controls (Open Panel First)", "Panel Size", "Adjust Panel Size to Fit Controls", True))
    Items.Add(New DesignerActionPropertyItem("AutoControlMargin", "Auto Size Margin", "Panel Size", "The Right and Bottom Margin for Resizing the Panel to the Controls"))

    Items.Add(New DesignerActionHeaderItem("Drop Down Panel"))
    Items.Add(New DesignerActionPropertyItem("PanelGradientType", "Gradient Type", "Drop Down Panel", "The type of gradient to use on the Fill"))
    Items.Add(New DesignerActionPropertyItem("PanelBackColorA", "Fill Color A", "Drop Down Panel", "The color to fill panel with"))
    Items.Add(New DesignerActionPropertyItem("PanelBackColorB", "Fill Color B", "Drop Down Panel", "The second color to fill panel with"))
    Items.Add(New DesignerActionPropertyItem("PanelBorderColor", "Border Color", "Drop Down Panel", "The color of the border around panel"))
    Items.Add(New DesignerActionPropertyItem("PanelCornerRadius", "Panel Corner Radius", "Drop Down Panel", "The amount to curve the corners of the border around panel"))

    Items.Add(New DesignerActionHeaderItem("Text Area"))
    Items.Add(New DesignerActionPropertyItem("ShowPushPin", "Show the Push Pin", "Text Area", "Show or Not Show the Push Pin"))
    Items.Add(New DesignerActionPropertyItem("ButtonShape", "Button Shape", "Text Area", "Shape of Drop Down Button"))
    Items.Add(New DesignerActionPropertyItem("HeaderWidth", "Header Width", "Text Area", "The Width of the Header"))
    Items.Add(New DesignerActionPropertyItem("ForeColor", "Color of Text", "Text Area", "The color to Text in the Text Box"))
    Items.Add(New DesignerActionPropertyItem("TextBoxGradientType", "Gradient Type", "Text Area", "The type of gradient to use on the Fill"))
    Items.Add(New DesignerActionPropertyItem("TextBoxBackColorA", "Fill Color A", "Text Area", "The color to fill Text Box with"))
    Items.Add(New DesignerActionPropertyItem("TextBoxBackColorB", "Fill Color B", "Text Area", "The second color to fill Text Box with"))
    Items.Add(New DesignerActionPropertyItem("TextBoxBorderColor", "Border Color", "Text Area", "The color of the border around the Text Box"))
    Items.Add(New DesignerActionPropertyItem("TextBoxCornerRadius", "TextBox Corner Radius", "Text Area", "The amount to curve the corners of the border around the Text Box"))

    Items.Add(New DesignerActionHeaderItem("Graphic"))
    Items.Add(New DesignerActionPropertyItem("GraphicAutoWidth", "Auto Size Width", "Graphic", "The Automatically Size the Width from the Image Aspect Ratio"))
    Items.Add(New DesignerActionPropertyItem("GraphicWidth", "Width of Image", "Graphic", "The Width of the Image"))
    Items.Add(New DesignerActionPropertyItem("GraphicBorderColor", "Border Color", "Graphic", "The color of the border around the Graphic"))

    Items.Add(New DesignerActionTextItem(Space(28) & "Sample Author", " "))

    Return Items
  End Function

#End Region

  ''' <summary>
  ''' The component must be a Dralanor_DropDownPanel or DirectCast throws.
  ''' </summary>
  Public Sub New(ByVal component As System.ComponentModel.IComponent)
    MyBase.New(component)

    ' Get a reference to the DDPPanel control being designed
    Me._DDPSelector = DirectCast(component, Dralanor_DropDownPanel)

    ' Get a reference to the DesignerActionUIService to later update the designer with changes
    Me._DesignerService = DirectCast(Me.GetService(GetType(DesignerActionUIService)), DesignerActionUIService)

    ' Opens the smart-tag panel automatically when the control is placed on the design surface.
    Me.AutoShow = True
  End Sub
End Class
