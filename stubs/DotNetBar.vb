' Stand-in for the DevComponents DotNetBar control suite (DevComponents.DotNetBar, DevComponents.DotNetBar.Controls,
' DevComponents.Editors.DateTimeAdv): each control is the nearest Windows Forms control; designer-only appearance
' properties are stored and otherwise ignored.

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        StyleManagerControlled = 13
    End Enum

    Public Enum eButtonColor
        BlueWithBackground = 1
    End Enum

    Public Enum eColorSchemePart
        PanelBackground = 1
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eBorderType
        SingleLine = 1
    End Enum

    Public Enum eCornerType
        Square = 1
    End Enum

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum

    Public Class RoundRectangleShapeDescriptor
        ''' <summary>
        ''' cornerSize is discarded, so ButtonX.Shape rounds nothing in this stub. In DotNetBar the
        ''' descriptor sets the button's corner rounding.
        ''' </summary>
        Public Sub New(cornerSize As Integer)
        End Sub
    End Class

    Public Class ElementStyle
        Public Property [Class] As String = ""
        Public Property CornerType As eCornerType
    End Class

    Public Class ColorEx
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ColorEx
        Public ReadOnly Property BackColor2 As New ColorEx
        Public ReadOnly Property BorderColor As New ColorEx
        Public ReadOnly Property ForeColor As New ColorEx
        Public Property Border As eBorderType
        Public Property GradientAngle As Integer
    End Class

    Public Class OfficeForm
        Inherits Form
    End Class

    Public Class ButtonX
        Inherits Button
        Public Property ColorTable As eButtonColor
        Public Property Shape As RoundRectangleShapeDescriptor
        Public Property Style As eDotNetBarStyle
        Public Property SubItemsExpandWidth As Integer
        Public Property Symbol As String = ""
        Public Property SymbolColor As Color
        Public Property SymbolSize As Single
    End Class

    Public Class LabelX
        Inherits Label
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property SingleLineColor As Color
        Public Property SymbolColor As Color
        Public Property TextAlignment As StringAlignment
    End Class

    Public Class PanelEx
        Inherits Panel
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color
        Public ReadOnly Property Style As New ItemStyle
    End Class

    Public Class DockSite
        Inherits Panel
    End Class

    Public Class DotNetBarManager
        Inherits Component
    End Class

    ''' <summary>A menu/toolbar item; its sub-items are the drop-down items.</summary>
    Public Class ButtonItem
        Inherits ToolStripMenuItem

        Public ReadOnly Property SubItems As ToolStripItemCollection
            Get
                Return DropDownItems
            End Get
        End Property

        ''' <summary>The value last set (a ToolStripItem on no shown strip would read False).</summary>
        Public Shadows Property Visible As Boolean
            Get
                Return Available
            End Get
            Set(value As Boolean)
                Available = value
            End Set
        End Property
    End Class

    Public Class ComboBoxItem
        Inherits ToolStripComboBox

        Public Shadows Property Visible As Boolean
            Get
                Return Available
            End Get
            Set(value As Boolean)
                Available = value
            End Set
        End Property
    End Class

    Public Class ContextMenuBar
        Inherits Component
        Private ReadOnly _menu As New ContextMenuStrip

        ''' <summary>Pops the item's visible sub-items up at the mouse as the control's context menu; choosing one clicks it.</summary>
        Public Sub SetContextMenuEx(control As Control, item As ButtonItem)
            If control Is Nothing OrElse item Is Nothing Then Exit Sub
            _menu.Items.Clear()
            For Each subItem As ToolStripItem In item.DropDownItems
                If subItem.Available Then _menu.Items.Add(subItem.Text, subItem.Image, Sub() subItem.PerformClick())
            Next
            ' The menu opens at once when this is called. In DotNetBar the call only attaches the
            ' menu, which then opens on later right-clicks of the control.
            If control.IsHandleCreated AndAlso control.Visible Then _menu.Show(control, control.PointToClient(Cursor.Position))
        End Sub
    End Class

    Public Class SuperTabStripSelectedTabChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>One tab (a TabPage); its content is a SuperTabControlPanel placed in it.</summary>
    Public Class SuperTabItem
        Inherits TabPage
    End Class

    Public Class SuperTabControlPanel
        Inherits Panel
    End Class

    Public Class SuperTabControl
        Inherits TabControl

        ''' <summary>
        ''' The event arguments here carry nothing. In DotNetBar they give the old and the new tab.
        ''' </summary>
        Public Event SelectedTabChanged(sender As Object, e As SuperTabStripSelectedTabChangedEventArgs)
        Private _raised As Boolean

        Public Property SelectedTabIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(value As Integer)
                If value = SelectedIndex Then Exit Property
                _raised = False
                SelectedIndex = value
                If Not _raised Then RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs)
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            _raised = True
            RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs)
        End Sub
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class TextBoxX
        Inherits TextBox
        Public ReadOnly Property Border As New ElementStyle
        Public Property PreventEnterBeep As Boolean
    End Class

    ''' <summary>A check box; with CheckBoxStyle RadioButton, checking it unchecks the radio-style boxes of the same parent.</summary>
    Public Class CheckBoxX
        Inherits CheckBox

        Public Property CheckBoxStyle As eCheckBoxStyle

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each c As Control In Parent.Controls
                    Dim o = TryCast(c, CheckBoxX)
                    If o IsNot Nothing AndAlso o IsNot Me AndAlso o.CheckBoxStyle = eCheckBoxStyle.RadioButton Then o.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Checked Then
                AutoCheck = False
                MyBase.OnClick(e)
                AutoCheck = True
            Else
                MyBase.OnClick(e)
            End If
        End Sub
    End Class

    ''' <summary>A combo box that also paints its items when the designer sets DrawMode OwnerDrawFixed.</summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        Public Property Style As eDotNetBarStyle

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Using b As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(GetItemText(Items(e.Index)), e.Font, b, e.Bounds.X + 1, e.Bounds.Y + 1)
                End Using
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

    Public Class ProgressBarX
        Inherits ProgressBar
        Public ReadOnly Property BackgroundStyle As New ElementStyle
    End Class

    Public Class GroupPanel
        Inherits GroupBox
    End Class

End Namespace

Namespace DevComponents.Editors.DateTimeAdv

    ''' <summary>A date picker whose Text reads yyyy-MM-dd.</summary>
    Public Class DateTimeInput
        Inherits DateTimePicker

        Public Sub New()
            Format = DateTimePickerFormat.Custom
            CustomFormat = "yyyy-MM-dd"
        End Sub

        Public Overrides Property Text As String
            Get
                Return Value.ToString(If(Format = DateTimePickerFormat.Custom, CustomFormat, "yyyy-MM-dd"), Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

End Namespace
