Partial Public Class toolbargen
    Inherits System.Windows.Forms.Form

#Region " Codi generat pel Windows Form Designer "

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requis par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(toolbargen))
        Me.ArbreDevices = New System.Windows.Forms.TreeView()
        Me.ToolBarDev = New System.Windows.Forms.ToolBar()
        Me.TBLoadFile = New System.Windows.Forms.ToolBarButton()
        Me.TBSaveFile = New System.Windows.Forms.ToolBarButton()
        Me.TBSaveFileAs = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep1 = New System.Windows.Forms.ToolBarButton()
        Me.TBClose = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep2 = New System.Windows.Forms.ToolBarButton()
        Me.TBReceive = New System.Windows.Forms.ToolBarButton()
        Me.TBSend = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep3 = New System.Windows.Forms.ToolBarButton()
        Me.TBEdit = New System.Windows.Forms.ToolBarButton()
        Me.Dev_sep4 = New System.Windows.Forms.ToolBarButton()
        Me.TBEd_OK = New System.Windows.Forms.ToolBarButton()
        Me.TBEd_Cancel = New System.Windows.Forms.ToolBarButton()
        Me.TBImatgesList = New System.Windows.Forms.ImageList(Me.components)
        Me.TVImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ArbreDevices
        '
        Me.ArbreDevices.Dock = System.Windows.Forms.DockStyle.Left
        Me.ArbreDevices.ImageList = Me.TVImageList
        Me.ArbreDevices.Name = "ArbreDevices"
        Me.ArbreDevices.Size = New System.Drawing.Size(192, 590)
        Me.ArbreDevices.TabIndex = 50
        '
        'ToolBarDev
        '
        Me.ToolBarDev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ToolBarDev.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBLoadFile, Me.TBSaveFile, Me.TBSaveFileAs, Me.Dev_sep1, Me.TBClose, Me.Dev_sep2, Me.TBReceive, Me.TBSend, Me.Dev_sep3, Me.TBEdit, Me.Dev_sep4, Me.TBEd_OK, Me.TBEd_Cancel})
        Me.ToolBarDev.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBarDev.DropDownArrows = True
        Me.ToolBarDev.ImageList = Me.TBImatgesList
        Me.ToolBarDev.Location = New System.Drawing.Point(192, 0)
        Me.ToolBarDev.Name = "ToolBarDev"
        Me.ToolBarDev.ShowToolTips = True
        Me.ToolBarDev.Size = New System.Drawing.Size(648, 43)
        Me.ToolBarDev.TabIndex = 51
        '
        'TBLoadFile
        '
        Me.TBLoadFile.Enabled = False
        Me.TBLoadFile.ImageIndex = 0
        '
        'TBSaveFile
        '
        Me.TBSaveFile.Enabled = False
        Me.TBSaveFile.ImageIndex = 1
        '
        'TBSaveFileAs
        '
        Me.TBSaveFileAs.Enabled = False
        Me.TBSaveFileAs.ImageIndex = 22
        '
        'Dev_sep1
        '
        Me.Dev_sep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBClose
        '
        Me.TBClose.Enabled = False
        Me.TBClose.ImageIndex = 21
        '
        'Dev_sep2
        '
        Me.Dev_sep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBReceive
        '
        Me.TBReceive.Enabled = False
        Me.TBReceive.ImageIndex = 3
        '
        'TBSend
        '
        Me.TBSend.Enabled = False
        Me.TBSend.ImageIndex = 4
        '
        'Dev_sep3
        '
        Me.Dev_sep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBEdit
        '
        Me.TBEdit.Enabled = False
        Me.TBEdit.ImageIndex = 20
        Me.TBEdit.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'Dev_sep4
        '
        Me.Dev_sep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBEd_OK
        '
        Me.TBEd_OK.Enabled = False
        Me.TBEd_OK.ImageIndex = 18
        Me.TBEd_OK.ToolTipText = "Aceptar"
        '
        'TBEd_Cancel
        '
        Me.TBEd_Cancel.Enabled = False
        Me.TBEd_Cancel.ImageIndex = 19
        Me.TBEd_Cancel.ToolTipText = "Cancelar"
        '
        'TBImatgesList
        '
        Me.TBImatgesList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.TBImatgesList.ImageSize = New System.Drawing.Size(32, 32)
        Me.TBImatgesList.ImageStream = CType(resources.GetObject("TBImatgesList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TBImatgesList.TransparentColor = System.Drawing.Color.Silver
        '
        'TVImageList
        '
        Me.TVImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.TVImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.TVImageList.ImageStream = CType(resources.GetObject("TVImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TVImageList.TransparentColor = System.Drawing.Color.White
        '
        'toolbargen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(840, 590)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ToolBarDev, Me.ArbreDevices})
        Me.Name = "toolbargen"
        Me.Text = "toolbargen"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents TBEdit As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBSend As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBEd_OK As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBEd_Cancel As System.Windows.Forms.ToolBarButton
    Friend WithEvents TVImageList As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarDev As System.Windows.Forms.ToolBar
    Friend WithEvents ArbreDevices As System.Windows.Forms.TreeView
    Friend WithEvents Dev_sep4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBReceive As System.Windows.Forms.ToolBarButton
    Friend WithEvents Dev_sep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Dev_sep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Dev_sep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBImatgesList As System.Windows.Forms.ImageList
    Friend WithEvents TBLoadFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBSaveFile As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBClose As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBSaveFileAs As System.Windows.Forms.ToolBarButton
End Class
