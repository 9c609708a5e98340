' Lays a hidden WPF TextBox over the canvas so that the text of a selected text element can be
' typed in place. Activate copies font, alignment and text from the element held in a designer's
' Tag into the box, shows it, and uses Move to size and place it over that designer. Each later
' keystroke is written back to the element and reported through TextChanged. Change re-runs
' Activate while the box is visible, and Deactivate hides the box and stops write-back.
Option Strict On
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Class DesignText
    Public Event TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Declared WithEvents so that m_TextBox_TextChanged receives its edits.
    ''' </summary>
    Private WithEvents m_TextBox As TextBox
    ''' <summary>
    ''' The text element that receives typed text. While it is Nothing, nothing is written back.
    ''' </summary>
    Private m_Control As System.Windows.FrameworkElement
    ''' <summary>
    ''' The designer frame the box is placed over. Deactivate leaves it set.
    ''' </summary>
    Private m_Designer As System.Windows.FrameworkElement
    Public Sub New(ByVal c As Canvas)
        Me.m_TextBox = New TextBox()
        Me.m_TextBox.Visibility = System.Windows.Visibility.Hidden
        ' The transparent background and text keep the box itself unseen while it still takes
        ' keystrokes, so the typed text shows through the element's own rendering.
        Me.m_TextBox.Background = Brushes.Transparent
        Me.m_TextBox.Foreground = Brushes.Transparent
        Me.m_TextBox.TextWrapping = TextWrapping.Wrap
        c.Children.Add(Me.m_TextBox)
        System.Windows.Controls.Panel.SetZIndex(Me.m_TextBox, 2000)
    End Sub

    Public Sub Move()
        If Me.m_TextBox.Visibility = Windows.Visibility.Visible AndAlso (Me.m_Designer IsNot Nothing) Then
            Me.m_TextBox.Width = Me.m_Designer.Width
            Me.m_TextBox.Height = Me.m_Designer.Height
            ' Reads InkCanvas's attached Left and Top, which are separate from Canvas.Left and
            ' Canvas.Top, so the box follows the designer only if it is placed with the InkCanvas
            ' properties.
            Canvas.SetLeft(Me.m_TextBox, Controls.InkCanvas.GetLeft(Me.m_Designer))
            Canvas.SetTop(Me.m_TextBox, Controls.InkCanvas.GetTop(Me.m_Designer))
        End If
    End Sub

    Public Sub Change()
        If Me.m_TextBox.Visibility = Windows.Visibility.Visible AndAlso (Me.m_Designer IsNot Nothing) Then
            Me.Activate(CType(Me.m_Designer, FrameworkElement))
        End If
    End Sub

    Public Sub Activate(ByVal f As FrameworkElement)
        ' Elements whose Tag is neither type are ignored, and the box keeps its previous state.
        If TypeOf f.Tag Is TextBlock Or TypeOf f.Tag Is valdaTix.TextBlockDesign Then
            Dim t As TextBox = Me.m_TextBox
            ' Cleared before copying, so the TextChanged raised by assigning t.Text is not written
            ' back to an element.
            Me.m_Control = Nothing
            If TypeOf f.Tag Is TextBlock Then
                Dim textBlock As TextBlock = CType(f.Tag, TextBlock)
                t.FontFamily = textBlock.FontFamily
                t.FontSize = textBlock.FontSize
                t.FontStyle = textBlock.FontStyle
                t.FontWeight = textBlock.FontWeight
                t.TextAlignment = textBlock.TextAlignment
                t.Text = textBlock.Text
                Me.m_Control = textBlock
            Else
                Dim textBlock As valdaTix.TextBlockDesign = CType(f.Tag, valdaTix.TextBlockDesign)
                t.FontFamily = textBlock.FontFamily
                t.FontSize = textBlock.FontSize
                t.FontStyle = textBlock.FontStyle
                t.FontWeight = textBlock.FontWeight
                t.TextAlignment = textBlock.TextAlignment
                t.Text = textBlock.Text
                Me.m_Control = textBlock
            End If
            t = Nothing
            ' Made visible before Move, because Move does nothing while the box is hidden.
            Me.m_TextBox.Visibility = Windows.Visibility.Visible
            Me.m_Designer = CType(f, FrameworkElement)
            Me.Move()
        End If
    End Sub

    Public Sub Deactivate()
        Me.m_TextBox.Visibility = Windows.Visibility.Hidden
        Me.m_Control = Nothing
    End Sub

    Private Sub m_TextBox_TextChanged(ByVal sender As Object, ByVal e As Controls.TextChangedEventArgs) Handles m_TextBox.TextChanged
        ' Writes back only while the box is visible and bound to an element, so text loaded by
        ' Activate and edits after Deactivate are ignored.
        If Me.m_TextBox.Visibility = Windows.Visibility.Visible AndAlso (Me.m_Control IsNot Nothing) Then
            If TypeOf Me.m_Control Is TextBlock Then
                Dim textBlock As TextBlock = CType(Me.m_Control, TextBlock)
                textBlock.Text = Me.m_TextBox.Text
                RaiseEvent TextChanged(Me, New System.EventArgs)
            ElseIf TypeOf Me.m_Control Is valdaTix.TextBlockDesign Then
                Dim textBlock As valdaTix.TextBlockDesign = CType(Me.m_Control, valdaTix.TextBlockDesign)
                textBlock.Text = Me.m_TextBox.Text
                RaiseEvent TextChanged(Me, New System.EventArgs)
            End If
        End If
    End Sub

End Class
