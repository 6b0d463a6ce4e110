' Stand-in for the DevComponents DotNetBar controls that the designers use: thin subclasses of the
' Windows Forms controls, holding the styling properties the designer files set.
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        Office2007 = 7
        StyleManagerControlled = 9
    End Enum

    Public Enum eColorSchemePart
        None
        BarBackground
        BarBackground2
        BarDockedBorder
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eButtonColor
        Flat
        OrangeWithBackground
    End Enum

    Public Enum eCornerType
        Square
    End Enum

    Public Enum eShortcut
        None
        AltDown
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
    End Enum

    Public Class OfficeForm
        Inherits Form
    End Class

    ''' <summary>A colour given either directly or by a part of the colour scheme.</summary>
    Public Class ColorEx
        Public Property Color As Color
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public Property BackColor1 As New ColorEx
        Public Property BackColor2 As New ColorEx
        Public Property BorderColor As New ColorEx
        Public Property ForeColor As New ColorEx
        Public Property GradientAngle As Integer
    End Class

    Public Class ElementStyle
        Public Property [Class] As String
        Public Property CornerType As eCornerType
        Public Property BackColorSchemePart As eColorSchemePart
        Public Property BackColor2SchemePart As eColorSchemePart
        Public Property BackColorGradientAngle As Integer
        Public Property BorderTop As eStyleBorderType
        Public Property BorderTopColorSchemePart As eColorSchemePart
        Public Property BorderTopWidth As Integer
    End Class

    Public Class PanelEx
        Inherits Panel
        ''' <summary>
        ''' These styling properties are only stored, and this PanelEx paints as a plain Panel,
        ''' whereas DotNetBar's PanelEx draws its background, border and text from Style.
        ''' </summary>
        Public Property CanvasColor As Color
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property DisabledBackColor As Color
        Public Property Style As New ItemStyle
    End Class

    Public Class ButtonX
        Inherits Button
        ''' <summary>
        ''' ColorTable, Style and SymbolColor are only stored and the button draws as a plain
        ''' Button, whereas DotNetBar's ButtonX draws its own look from them.
        ''' </summary>
        Public Property ColorTable As eButtonColor
        Public Property CustomColorName As String
        Public Property Style As eDotNetBarStyle
        Public Property SymbolColor As Color

        Public Property TextColor As Color
            Get
                Return ForeColor
            End Get
            Set(value As Color)
                ForeColor = value
            End Set
        End Property
    End Class

    Public Class LabelX
        Inherits Label
        ''' <summary>
        ''' BackgroundStyle is stored but never drawn, whereas DotNetBar's LabelX paints its
        ''' background and border from it.
        ''' </summary>
        Public Property BackgroundStyle As New ElementStyle

        Public Property FontBold As Boolean
            Get
                Return Font.Bold
            End Get
            Set(value As Boolean)
                Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property

        Public Property TextAlignment As StringAlignment
            Get
                Return If(TextAlign = ContentAlignment.MiddleRight, StringAlignment.Far, If(TextAlign = ContentAlignment.MiddleCenter, StringAlignment.Center, StringAlignment.Near))
            End Get
            Set(value As StringAlignment)
                TextAlign = If(value = StringAlignment.Far, ContentAlignment.MiddleRight, If(value = StringAlignment.Center, ContentAlignment.MiddleCenter, ContentAlignment.MiddleLeft))
            End Set
        End Property
    End Class

End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class ComboBoxEx
        Inherits ComboBox
        Public Property Style As eDotNetBarStyle

        ''' <summary>The designer sets owner drawing, so the items are drawn here.</summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

End Namespace

Namespace DevComponents.Editors.DateTimeAdv

    Public Class DropDownButton
        Public Property Shortcut As DevComponents.DotNetBar.eShortcut
        Public Property Visible As Boolean
    End Class

    Public Class MonthCalendarSettings
        Public Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property CommandsBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property NavigationBackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property CalendarDimensions As System.Drawing.Size
        Public Property ClearButtonVisible As Boolean
        Public Property TodayButtonVisible As Boolean
        Public Property DisplayMonth As Date
    End Class

    Public Class DateTimeInput
        Inherits DateTimePicker
        Implements System.ComponentModel.ISupportInitialize
        Public Property BackgroundStyle As New DevComponents.DotNetBar.ElementStyle
        Public Property ButtonDropDown As New DropDownButton
        Public Property MonthCalendar As New MonthCalendarSettings
        Public Property IsPopupCalendarOpen As Boolean
        Public Property Style As DevComponents.DotNetBar.eDotNetBarStyle

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
