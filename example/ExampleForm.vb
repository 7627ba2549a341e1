''' <summary>
''' A host form for DI5_SelectionList: lists the .mdb files of the folder named on the command
''' line and shows the chosen paths whenever the choice changes.
''' </summary>
Public Class ExampleForm
    Inherits Form

    Private WithEvents moList As New DI5_SelectionList.DI5_SelectionList
    Private moChosen As New Label
    Private msFolder As String

    Public Sub New(ByVal sFolder As String)
        msFolder = sFolder
        Text = "DI5_SelectionList example"
        Size = New Size(560, 480)
        moList.Dock = DockStyle.Fill
        moChosen.Dock = DockStyle.Bottom
        moChosen.Height = 60
        Controls.Add(moList)
        Controls.Add(moChosen)
    End Sub

    ' The control fills its lists at its own Load, so the folder is given once the form is shown.
    Private Sub ExampleForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        moList.diprop_SetTextFormat = "mdb"
        moList.diprop_MultiSelect = True
        moList.diprop_Address = msFolder
    End Sub

    Private Sub ShowChoice() Handles moList.DoubleClickAVL, moList.DoubleClickSEL
        moChosen.Text = moList.diprop_GetFilenameWithPath.Replace("{[~]}", vbCrLf)
    End Sub

    <STAThread()>
    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New ExampleForm(args(0)))
    End Sub

End Class
