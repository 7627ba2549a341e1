' Mirrors a panel right to left: Mirrored stores a flag, and CreateParams adds the layout-RTL and
' no-inherit-layout styles when the window handle is created.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class RTLPanel
    Inherits Panel
    Private Const WS_EX_LAYOUTRTL As Integer = &H400000
    ''' <summary>
    ''' Win32 style that stops child windows from inheriting this panel's mirrored layout.
    ''' </summary>
    Private Const WS_EX_NOINHERITLAYOUT As Integer = &H100000

    <Category("Appearance"), Localizable(True), DefaultValue(False), Description("Change to the right-to-left layout.")> _
    Public Property Mirrored() As Boolean
        Get
            Return _RTL
        End Get
        Set(ByVal value As Boolean)
            If Not _RTL.Equals(value) Then
                _RTL = value
                OnRightToLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property
    Private _RTL As Boolean = False

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Cp As CreateParams = MyBase.CreateParams
            ' The styles are skipped in the designer, so the panel is laid out left to right
            ' there.
            If Me.Mirrored AndAlso Not Me.DesignMode Then
                Cp.ExStyle = Cp.ExStyle Or WS_EX_LAYOUTRTL Or WS_EX_NOINHERITLAYOUT
            End If
            Return Cp
        End Get
    End Property
End Class
