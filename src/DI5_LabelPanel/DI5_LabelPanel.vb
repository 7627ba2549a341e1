Namespace Global.DI5_LabelPanel
    ''' <summary>
    ''' The caption of a list: shows its text in the given font, right-to-left when asked.
    ''' </summary>
    Public Class DI5_LabelPanel
        Inherits Label

        ''' <param name="iOption">DI5_SelectionList always passes 100; the text shows the same for any value.</param>
        Public Sub dimet_SetText(ByVal sText As String, ByVal sFontName As String, ByVal iFontSize As Integer, ByVal eFontStyle As FontStyle, ByVal bRTL As Boolean, ByVal iOption As Integer)
            Me.Text = sText
            Me.Font = New Font(sFontName, iFontSize, eFontStyle)
            Me.RightToLeft = If(bRTL, RightToLeft.Yes, RightToLeft.No)
        End Sub

    End Class
End Namespace
