' Mirrors a splitter right to left: Mirrored stores a flag, and CreateParams adds the Win32
' layout-RTL extended style when the window handle is created.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class RTLSplitter
    Inherits Splitter
    Private Const WS_EX_LAYOUTRTL As Integer = &H400000

    <Category("Appearance"), Localizable(True), _
    DefaultValue(False), _
    Description("Change to the right-to-left layout.")> _
    Public Property Mirrored() As Boolean
        Get
            Return _RTL
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change raises RightToLeftChanged.
            If _RTL <> value Then
                _RTL = value
                OnRightToLeftChanged(EventArgs.Empty)
            End If
        End Set
    End Property

    Private _RTL As Boolean = False

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim Params As CreateParams = MyBase.CreateParams
            ' Or keeps the base extended styles; when Mirrored is False they pass through
            ' unchanged.
            If Mirrored Then Params.ExStyle = Params.ExStyle Or WS_EX_LAYOUTRTL
            Return Params
        End Get
    End Property
End Class
