' Stand-in for the ComponentOne C1DockingTab / C1DockingTabPage controls, written from the
' program's calls (the members listed in c1-members.md). It is not ComponentOne code.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace C1.Win.C1Command

    ''' <summary>
    ''' Imitates the docking tab as a plain WinForms TabControl drawn by its owner: each tab is
    ''' painted with the colours held by its C1DockingTabPage and its image-list picture. TabLook,
    ''' TabStyle, TabSizeMode, TabsSpacing, TextDirection and the visual-style properties are only
    ''' stored and never change the drawing, whereas in the ComponentOne control VisualStyle
    ''' restyles the tabs.
    ''' </summary>
    Public Enum ButtonLookFlags
        TextAndImage = 3
    End Enum

    Public Enum TabSizeModeEnum
        FitLabel
    End Enum

    Public Enum TabStyleEnum
        Standard
    End Enum

    Public Enum TabTextDirectionEnum
        Horizontal
    End Enum

    Public Enum VisualStyle
        Custom
        Office2010Black
    End Enum

    ' A TabControl whose tabs are drawn with the pages' tab colours.
    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Public Property TabLook As ButtonLookFlags = ButtonLookFlags.TextAndImage
        Public Property TabSizeMode As TabSizeModeEnum
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property TextDirection As TabTextDirectionEnum
        Public Property VisualStyle As Global.C1.Win.C1Command.VisualStyle
        Public Property VisualStyleBase As Global.C1.Win.C1Command.VisualStyle

        Public Sub New()
            DrawMode = TabDrawMode.OwnerDrawFixed
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            If e.Index < 0 OrElse e.Index >= TabPages.Count Then Return
            Dim page As TabPage = TabPages(e.Index)
            Dim dp As C1DockingTabPage = TryCast(page, C1DockingTabPage)
            Dim selected As Boolean = e.Index = SelectedIndex
            Dim back As Color = SystemColors.Control
            Dim fore As Color = ForeColor
            If dp IsNot Nothing Then
                back = If(selected, dp.TabBackColorSelected, dp.TabBackColor)
                If selected Then fore = dp.TabForeColorSelected
            End If
            Using b As New SolidBrush(back)
                e.Graphics.FillRectangle(b, e.Bounds)
            End Using
            Dim rc As Rectangle = e.Bounds
            If ImageList IsNot Nothing AndAlso page.ImageIndex >= 0 AndAlso page.ImageIndex < ImageList.Images.Count Then
                Dim img As Image = ImageList.Images(page.ImageIndex)
                e.Graphics.DrawImage(img, rc.X + 3, rc.Y + (rc.Height - img.Height) \ 2, img.Width, img.Height)
                rc = New Rectangle(rc.X + img.Width + 3, rc.Y, Math.Max(0, rc.Width - img.Width - 3), rc.Height)
            End If
            TextRenderer.DrawText(e.Graphics, page.Text, Font, rc, fore,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
            MyBase.OnDrawItem(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage
        Implements ISupportInitialize

        Public Property TabBackColor As Color = SystemColors.Control
        Public Property TabBackColorSelected As Color = SystemColors.Control
        Public Property TabForeColorSelected As Color = SystemColors.ControlText

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
