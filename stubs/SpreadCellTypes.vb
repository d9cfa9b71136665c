' Stand-in for the FarPoint Spread cell types (FarPoint.Win.Spread.CellType, FarPoint.Win.Spread.Model) and the
' GrapeCity InputMan combo cell type (GrapeCity.Win.Spread.InputMan.CellType, GrapeCity.Win.PluginInputMan):
' each type turns a cell value into its shown text and an edited text back into a value.
Namespace FarPoint.Win.Spread.CellType

    Public Enum CharacterSet
        AllIME = 1
    End Enum

    Public MustInherit Class BaseCellType
        Friend Overridable Function ShowText(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return CStr(value)
        End Function

        Friend Overridable Function ParseText(text As String, old As Object) As Object
            Return text
        End Function
    End Class

    Public Class TextCellType
        Inherits BaseCellType
        ''' <summary>
        ''' Multiline, WordWrap and CharacterSet are never read in this stub, so editing stays on
        ''' one line and takes any character, unlike Spread's text cell.
        ''' </summary>
        Public Property Multiline As Boolean
        Public Property WordWrap As Boolean
        Public Property MaxLength As Integer = 255
        Public Property CharacterSet As CharacterSet
    End Class

    ''' <summary>Holds a Double; shows it with DecimalPlaces decimals.</summary>
    Public Class NumberCellType
        Inherits BaseCellType
        Public Property DecimalPlaces As Integer = 2

        Friend Overrides Function ShowText(value As Object) As String
            If TypeOf value Is String OrElse Not IsNumeric(value) Then Return MyBase.ShowText(value)
            Return CDbl(value).ToString("F" & DecimalPlaces)
        End Function

        Friend Overrides Function ParseText(text As String, old As Object) As Object
            If Trim(text) = "" Then Return Nothing
            If IsNumeric(text) Then Return CDbl(text)
            Return old
        End Function
    End Class

    ''' <summary>Holds a Boolean; a click toggles it.</summary>
    Public Class CheckBoxCellType
        Inherits BaseCellType
    End Class

End Namespace

Namespace FarPoint.Win.Spread.Model

    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

End Namespace

Namespace GrapeCity.Win.Spread.InputMan.CellType

    Public Class ListItemInfo
        Friend ReadOnly SubItems() As String

        Public Sub New(ParamArray subItems() As String)
            Me.SubItems = subItems
        End Sub

        Friend Function SubItem(i As Integer) As String
            If i >= 0 AndAlso i < SubItems.Length Then Return SubItems(i)
            Return ""
        End Function
    End Class

    Public Class ListColumnInfo
        Public Property Header As String = ""
        Public Property Width As Integer
    End Class

    Public Class ListColumnCollection
        Inherits List(Of ListColumnInfo)

        Public Overloads Sub Add(header As String)
            Add(New ListColumnInfo With {.Header = header, .Width = 60})
        End Sub
    End Class

    Public Class DropDownSettings
        Public Property Width As Integer
    End Class

    ''' <summary>A drop-down cell listing items of sub-items (code, name); the value is sub-item ValueSubItemIndex.</summary>
    Public Class GcComboBoxCellType
        Inherits FarPoint.Win.Spread.CellType.BaseCellType

        ''' <summary>
        ''' ListColumns and DropDownMaxHeight are never read here, and the editor lists each item as
        ''' its sub-items joined by spaces, without InputMan's header columns.
        ''' </summary>
        Public ReadOnly Property ListColumns As New ListColumnCollection
        Public ReadOnly Property DropDown As New DropDownSettings
        Public Property DropDownMaxHeight As Integer
        Public Property TextSubItemIndex As Integer
        Public Property ValueSubItemIndex As Integer
        Public ReadOnly Property Items As New List(Of ListItemInfo)

        Friend Function IndexOfValue(value As Object) As Integer
            Dim s As String = MyBase.ShowText(value)
            Return Items.FindIndex(Function(i) i.SubItem(ValueSubItemIndex) = s)
        End Function

        Friend Overrides Function ShowText(value As Object) As String
            Dim i As Integer = IndexOfValue(value)
            If i < 0 Then Return MyBase.ShowText(value)
            Return Items(i).SubItem(TextSubItemIndex)
        End Function
    End Class

End Namespace

Namespace GrapeCity.Win.PluginInputMan

    Friend Class PluginInputManPlaceholder
    End Class

End Namespace
