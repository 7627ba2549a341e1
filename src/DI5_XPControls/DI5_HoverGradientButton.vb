Imports System.Drawing.Drawing2D

Namespace Global.DI5_XPControls.Forms.Controls
    ''' <summary>
    ''' A button whose face is a gradient of the colour pair for its state (normal, mouse over,
    ''' pressed), with a border in that state's colour and its Image drawn at ImageAlign.
    ''' </summary>
    Public Class DI5_HoverGradientButton
        Inherits Button

        Private Enum FaceState
            Normal
            Hover
            Pressed
        End Enum

        Private meState As FaceState = FaceState.Normal

        Public Property BackColor1 As Color
        Public Property BackColor2 As Color
        Public Property HoverColor1 As Color
        Public Property HoverColor2 As Color
        Public Property ClickColor1 As Color
        Public Property ClickColor2 As Color
        ''' <summary>When False, the border keeps its normal colour under the mouse.</summary>
        Public Property BorderHover As Boolean
        Public Property BorderNormalColor As Color
        Public Property BorderHoverColor As Color
        Public Property BorderSelectedColor As Color

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            SetState(FaceState.Hover)
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            SetState(FaceState.Normal)
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Left Then SetState(FaceState.Pressed)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            SetState(If(ClientRectangle.Contains(e.Location), FaceState.Hover, FaceState.Normal))
            MyBase.OnMouseUp(e)
        End Sub

        Private Sub SetState(ByVal eState As FaceState)
            meState = eState
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            If Width <= 0 OrElse Height <= 0 Then Exit Sub

            Dim oColor1 As Color = BackColor1
            Dim oColor2 As Color = BackColor2
            Dim oBorder As Color = BorderNormalColor

            Select Case meState
                Case FaceState.Hover
                    oColor1 = HoverColor1
                    oColor2 = HoverColor2
                    If BorderHover Then oBorder = BorderHoverColor
                Case FaceState.Pressed
                    oColor1 = ClickColor1
                    oColor2 = ClickColor2
                    oBorder = BorderSelectedColor
            End Select

            Using oBrush As New LinearGradientBrush(ClientRectangle, oColor1, oColor2, LinearGradientMode.Vertical)
                pevent.Graphics.FillRectangle(oBrush, ClientRectangle)
            End Using

            If Image IsNot Nothing Then
                ' ContentAlignment holds one bit a cell: the left column is &H111, the centre &H222,
                ' the top row below &H10 and the middle row below &H100.
                Dim iAlign As Integer = ImageAlign
                Dim x As Integer = If((iAlign And &H111) <> 0, 0, If((iAlign And &H222) <> 0, (Width - Image.Width) \ 2, Width - Image.Width))
                Dim y As Integer = If(iAlign < &H10, 0, If(iAlign < &H100, (Height - Image.Height) \ 2, Height - Image.Height))
                pevent.Graphics.DrawImage(Image, x, y, Image.Width, Image.Height)
            End If

            Using oPen As New Pen(oBorder)
                pevent.Graphics.DrawRectangle(oPen, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub

    End Class
End Namespace
