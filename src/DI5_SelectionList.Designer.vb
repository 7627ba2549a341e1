Partial Class DI5_SelectionList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblPanSel As DI5_LabelPanel.DI5_LabelPanel
    Friend WithEvents lblPanAvl As DI5_LabelPanel.DI5_LabelPanel
    Friend WithEvents pnlTreeGrad1 As RTLPanel
    Friend WithEvents pnlTreeGrad2 As RTLPanel
    Friend WithEvents Panel5 As RTLPanel
    Friend WithEvents Panel6 As RTLPanel
    Friend WithEvents pnlAvl As RTLPanel
    Friend WithEvents pnlAvlTop As RTLPanel
    Friend WithEvents pnlSel As RTLPanel
    Friend WithEvents pnlSelTop As RTLPanel
    Friend WithEvents lstAvl As RTLListView
    Friend WithEvents lstSel As RTLListView
    Friend WithEvents btnTrSelAll As DI5_XPControls.Forms.Controls.DI5_HoverGradientButton
    Friend WithEvents btnSelRemoveHighlighted As DI5_XPControls.Forms.Controls.DI5_HoverGradientButton
    Friend WithEvents btnselremoveall As DI5_XPControls.Forms.Controls.DI5_HoverGradientButton
    Friend WithEvents btnAvlSelHighlighted As DI5_XPControls.Forms.Controls.DI5_HoverGradientButton
    Friend WithEvents Pnl_Main As RTLPanel
    Friend WithEvents Splitter1 As RTLSplitter

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Global.DI5_SelectionList.DI5_SelectionList))
        Me.pnlAvl = New RTLPanel()
        Me.lstAvl = New RTLListView()
        Me.pnlTreeGrad2 = New RTLPanel()
        Me.pnlTreeGrad1 = New RTLPanel()
        Me.pnlAvlTop = New RTLPanel()
        Me.btnAvlSelHighlighted = New DI5_XPControls.Forms.Controls.DI5_HoverGradientButton()
        Me.btnTrSelAll = New DI5_XPControls.Forms.Controls.DI5_HoverGradientButton()
        Me.lblPanAvl = New DI5_LabelPanel.DI5_LabelPanel()
        Me.pnlSel = New RTLPanel()
        Me.lstSel = New RTLListView()
        Me.Panel6 = New RTLPanel()
        Me.Panel5 = New RTLPanel()
        Me.pnlSelTop = New RTLPanel()
        Me.btnSelRemoveHighlighted = New DI5_XPControls.Forms.Controls.DI5_HoverGradientButton()
        Me.btnselremoveall = New DI5_XPControls.Forms.Controls.DI5_HoverGradientButton()
        Me.lblPanSel = New DI5_LabelPanel.DI5_LabelPanel()
        Me.Pnl_Main = New RTLPanel()
        Me.Splitter1 = New RTLSplitter()
        Me.pnlAvl.SuspendLayout()
        Me.pnlAvlTop.SuspendLayout()
        Me.pnlSel.SuspendLayout()
        Me.pnlSelTop.SuspendLayout()
        Me.Pnl_Main.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlAvl
        '
        Me.pnlAvl.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlAvl.Controls.Add(Me.lstAvl)
        Me.pnlAvl.Controls.Add(Me.pnlTreeGrad2)
        Me.pnlAvl.Controls.Add(Me.pnlTreeGrad1)
        Me.pnlAvl.Controls.Add(Me.pnlAvlTop)
        Me.pnlAvl.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAvl.Location = New System.Drawing.Point(0, 0)
        Me.pnlAvl.Name = "pnlAvl"
        Me.pnlAvl.Size = New System.Drawing.Size(248, 376)
        Me.pnlAvl.TabIndex = 17
        '
        'lstAvl
        '
        Me.lstAvl.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstAvl.AutoArrange = False
        Me.lstAvl.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstAvl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstAvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAvl.FullRowSelect = True
        Me.lstAvl.HideSelection = False
        Me.lstAvl.Location = New System.Drawing.Point(0, 29)
        Me.lstAvl.Name = "lstAvl"
        Me.lstAvl.Size = New System.Drawing.Size(248, 347)
        Me.lstAvl.TabIndex = 19
        Me.lstAvl.View = System.Windows.Forms.View.Details
        '
        'pnlTreeGrad2
        '
        Me.pnlTreeGrad2.BackColor = System.Drawing.Color.DarkGray
        Me.pnlTreeGrad2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTreeGrad2.Location = New System.Drawing.Point(0, 28)
        Me.pnlTreeGrad2.Name = "pnlTreeGrad2"
        Me.pnlTreeGrad2.Size = New System.Drawing.Size(248, 1)
        Me.pnlTreeGrad2.TabIndex = 18
        '
        'pnlTreeGrad1
        '
        Me.pnlTreeGrad1.BackColor = System.Drawing.Color.Gainsboro
        Me.pnlTreeGrad1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTreeGrad1.Location = New System.Drawing.Point(0, 27)
        Me.pnlTreeGrad1.Name = "pnlTreeGrad1"
        Me.pnlTreeGrad1.Size = New System.Drawing.Size(248, 1)
        Me.pnlTreeGrad1.TabIndex = 17
        '
        'pnlAvlTop
        '
        Me.pnlAvlTop.Controls.Add(Me.btnAvlSelHighlighted)
        Me.pnlAvlTop.Controls.Add(Me.btnTrSelAll)
        Me.pnlAvlTop.Controls.Add(Me.lblPanAvl)
        Me.pnlAvlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAvlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlAvlTop.Name = "pnlAvlTop"
        Me.pnlAvlTop.Size = New System.Drawing.Size(248, 27)
        Me.pnlAvlTop.TabIndex = 16
        '
        'btnAvlSelHighlighted
        '
        Me.btnAvlSelHighlighted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAvlSelHighlighted.BackColor = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.BackColor1 = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.BackColor2 = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.BorderHover = True
        Me.btnAvlSelHighlighted.BorderHoverColor = System.Drawing.Color.Gray
        Me.btnAvlSelHighlighted.BorderNormalColor = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.BorderSelectedColor = System.Drawing.Color.Gray
        Me.btnAvlSelHighlighted.ClickColor1 = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.ClickColor2 = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAvlSelHighlighted.HoverColor1 = System.Drawing.Color.Transparent
        Me.btnAvlSelHighlighted.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAvlSelHighlighted.Image = CType(resources.GetObject("btnAvlSelHighlighted.Image"), System.Drawing.Image)
        Me.btnAvlSelHighlighted.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAvlSelHighlighted.Location = New System.Drawing.Point(223, 4)
        Me.btnAvlSelHighlighted.Name = "btnAvlSelHighlighted"
        Me.btnAvlSelHighlighted.Size = New System.Drawing.Size(20, 20)
        Me.btnAvlSelHighlighted.TabIndex = 43
        '
        'btnTrSelAll
        '
        Me.btnTrSelAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTrSelAll.BackColor = System.Drawing.Color.Transparent
        Me.btnTrSelAll.BackColor1 = System.Drawing.Color.Transparent
        Me.btnTrSelAll.BackColor2 = System.Drawing.Color.Transparent
        Me.btnTrSelAll.BorderHover = True
        Me.btnTrSelAll.BorderHoverColor = System.Drawing.Color.Gray
        Me.btnTrSelAll.BorderNormalColor = System.Drawing.Color.Transparent
        Me.btnTrSelAll.BorderSelectedColor = System.Drawing.Color.Gray
        Me.btnTrSelAll.ClickColor1 = System.Drawing.Color.Transparent
        Me.btnTrSelAll.ClickColor2 = System.Drawing.Color.Transparent
        Me.btnTrSelAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTrSelAll.HoverColor1 = System.Drawing.Color.Transparent
        Me.btnTrSelAll.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnTrSelAll.Image = CType(resources.GetObject("btnTrSelAll.Image"), System.Drawing.Image)
        Me.btnTrSelAll.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnTrSelAll.Location = New System.Drawing.Point(196, 4)
        Me.btnTrSelAll.Name = "btnTrSelAll"
        Me.btnTrSelAll.Size = New System.Drawing.Size(20, 20)
        Me.btnTrSelAll.TabIndex = 41
        '
        'lblPanAvl
        '
        Me.lblPanAvl.Location = New System.Drawing.Point(6, 4)
        Me.lblPanAvl.Name = "lblPanAvl"
        Me.lblPanAvl.Size = New System.Drawing.Size(129, 19)
        Me.lblPanAvl.TabIndex = 26
        '
        'pnlSel
        '
        Me.pnlSel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlSel.Controls.Add(Me.Splitter1)
        Me.pnlSel.Controls.Add(Me.lstSel)
        Me.pnlSel.Controls.Add(Me.Panel6)
        Me.pnlSel.Controls.Add(Me.Panel5)
        Me.pnlSel.Controls.Add(Me.pnlSelTop)
        Me.pnlSel.Controls.Add(Me.pnlAvl)
        Me.pnlSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSel.Location = New System.Drawing.Point(0, 0)
        Me.pnlSel.Name = "pnlSel"
        Me.pnlSel.Size = New System.Drawing.Size(528, 376)
        Me.pnlSel.TabIndex = 27
        '
        'lstSel
        '
        Me.lstSel.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstSel.AllowDrop = True
        Me.lstSel.AutoArrange = False
        Me.lstSel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstSel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lstSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSel.FullRowSelect = True
        Me.lstSel.HideSelection = False
        Me.lstSel.Location = New System.Drawing.Point(248, 29)
        Me.lstSel.Name = "lstSel"
        Me.lstSel.Size = New System.Drawing.Size(280, 347)
        Me.lstSel.TabIndex = 27
        Me.lstSel.View = System.Windows.Forms.View.Details
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.DarkGray
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(248, 28)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(280, 1)
        Me.Panel6.TabIndex = 26
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(248, 27)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(280, 1)
        Me.Panel5.TabIndex = 25
        '
        'pnlSelTop
        '
        Me.pnlSelTop.Controls.Add(Me.btnSelRemoveHighlighted)
        Me.pnlSelTop.Controls.Add(Me.btnselremoveall)
        Me.pnlSelTop.Controls.Add(Me.lblPanSel)
        Me.pnlSelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSelTop.Location = New System.Drawing.Point(248, 0)
        Me.pnlSelTop.Name = "pnlSelTop"
        Me.pnlSelTop.Size = New System.Drawing.Size(280, 27)
        Me.pnlSelTop.TabIndex = 0
        '
        'btnSelRemoveHighlighted
        '
        Me.btnSelRemoveHighlighted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelRemoveHighlighted.BackColor = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.BackColor1 = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.BackColor2 = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.BorderHover = True
        Me.btnSelRemoveHighlighted.BorderHoverColor = System.Drawing.Color.Gray
        Me.btnSelRemoveHighlighted.BorderNormalColor = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.BorderSelectedColor = System.Drawing.Color.Gray
        Me.btnSelRemoveHighlighted.ClickColor1 = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.ClickColor2 = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelRemoveHighlighted.HoverColor1 = System.Drawing.Color.Transparent
        Me.btnSelRemoveHighlighted.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSelRemoveHighlighted.Image = CType(resources.GetObject("btnSelRemoveHighlighted.Image"), System.Drawing.Image)
        Me.btnSelRemoveHighlighted.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSelRemoveHighlighted.Location = New System.Drawing.Point(227, 4)
        Me.btnSelRemoveHighlighted.Name = "btnSelRemoveHighlighted"
        Me.btnSelRemoveHighlighted.Size = New System.Drawing.Size(20, 20)
        Me.btnSelRemoveHighlighted.TabIndex = 42
        '
        'btnselremoveall
        '
        Me.btnselremoveall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnselremoveall.BackColor = System.Drawing.Color.Transparent
        Me.btnselremoveall.BackColor1 = System.Drawing.Color.Transparent
        Me.btnselremoveall.BackColor2 = System.Drawing.Color.Transparent
        Me.btnselremoveall.BorderHover = True
        Me.btnselremoveall.BorderHoverColor = System.Drawing.Color.Gray
        Me.btnselremoveall.BorderNormalColor = System.Drawing.Color.Transparent
        Me.btnselremoveall.BorderSelectedColor = System.Drawing.Color.Gray
        Me.btnselremoveall.ClickColor1 = System.Drawing.Color.Transparent
        Me.btnselremoveall.ClickColor2 = System.Drawing.Color.Transparent
        Me.btnselremoveall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnselremoveall.HoverColor1 = System.Drawing.Color.Transparent
        Me.btnselremoveall.HoverColor2 = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnselremoveall.Image = CType(resources.GetObject("btnselremoveall.Image"), System.Drawing.Image)
        Me.btnselremoveall.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnselremoveall.Location = New System.Drawing.Point(254, 4)
        Me.btnselremoveall.Name = "btnselremoveall"
        Me.btnselremoveall.Size = New System.Drawing.Size(20, 20)
        Me.btnselremoveall.TabIndex = 41
        '
        'lblPanSel
        '
        Me.lblPanSel.Location = New System.Drawing.Point(6, 4)
        Me.lblPanSel.Name = "lblPanSel"
        Me.lblPanSel.Size = New System.Drawing.Size(129, 19)
        Me.lblPanSel.TabIndex = 25
        '
        'Pnl_Main
        '
        Me.Pnl_Main.Controls.Add(Me.pnlSel)
        Me.Pnl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pnl_Main.Location = New System.Drawing.Point(0, 0)
        Me.Pnl_Main.Name = "Pnl_Main"
        Me.Pnl_Main.Size = New System.Drawing.Size(528, 376)
        Me.Pnl_Main.TabIndex = 28
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(248, 29)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 347)
        Me.Splitter1.TabIndex = 28
        Me.Splitter1.TabStop = False
        '
        'DI5_SelectionList
        '
        Me.Controls.Add(Me.Pnl_Main)
        Me.Name = "DI5_SelectionList"
        Me.Size = New System.Drawing.Size(528, 376)
        Me.pnlAvl.ResumeLayout(False)
        Me.pnlAvlTop.ResumeLayout(False)
        Me.pnlSel.ResumeLayout(False)
        Me.pnlSelTop.ResumeLayout(False)
        Me.Pnl_Main.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
