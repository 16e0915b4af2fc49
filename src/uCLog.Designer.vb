<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uCLog
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents iListuCLog As System.Windows.Forms.ImageList
    Friend WithEvents LBLog As System.Windows.Forms.ListBox
    Friend WithEvents nUpDownTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownTimeUnit As System.Windows.Forms.DomainUpDown
    Friend WithEvents BtnStart As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTipuCLog As System.Windows.Forms.ToolTip
    Friend WithEvents LblIntervalo As System.Windows.Forms.Label
    Friend WithEvents TmrLog As System.Windows.Forms.Timer
    Friend WithEvents LblGTemps As System.Windows.Forms.Label
    Friend WithEvents BtnPause As System.Windows.Forms.Button
    Friend WithEvents BtnStop As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents BtnClear As System.Windows.Forms.Button
    Friend WithEvents TmrBlPaused As System.Windows.Forms.Timer
    Friend WithEvents BtnSaveAs As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.iListuCLog = New System.Windows.Forms.ImageList(Me.components)
        Me.LBLog = New System.Windows.Forms.ListBox()
        Me.nUpDownTime = New System.Windows.Forms.NumericUpDown()
        Me.UpDownTimeUnit = New System.Windows.Forms.DomainUpDown()
        Me.BtnStart = New System.Windows.Forms.Button()
        Me.ToolTipuCLog = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnPause = New System.Windows.Forms.Button()
        Me.BtnStop = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnSaveAs = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.LblIntervalo = New System.Windows.Forms.Label()
        Me.LblGTemps = New System.Windows.Forms.Label()
        Me.TmrLog = New System.Windows.Forms.Timer(Me.components)
        Me.TmrBlPaused = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        CType(Me.nUpDownTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'iListuCLog
        '
        Me.iListuCLog.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.iListuCLog.ImageSize = New System.Drawing.Size(16, 16)
        Me.iListuCLog.TransparentColor = System.Drawing.Color.Transparent
        Me.iListuCLog.Images.AddRange(New System.Drawing.Image() {New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16), New System.Drawing.Bitmap(16, 16)})
        '
        'LBLog
        '
        Me.LBLog.HorizontalScrollbar = True
        Me.LBLog.Location = New System.Drawing.Point(8, 80)
        Me.LBLog.Name = "LBLog"
        Me.LBLog.Size = New System.Drawing.Size(376, 381)
        Me.LBLog.TabIndex = 0
        '
        'LblIntervalo
        '
        Me.LblIntervalo.BackColor = System.Drawing.Color.Transparent
        Me.LblIntervalo.ForeColor = System.Drawing.Color.White
        Me.LblIntervalo.Location = New System.Drawing.Point(8, 12)
        Me.LblIntervalo.Name = "LblIntervalo"
        Me.LblIntervalo.Size = New System.Drawing.Size(80, 16)
        Me.LblIntervalo.TabIndex = 1
        Me.LblIntervalo.Text = "Intervalo"
        '
        'nUpDownTime
        '
        Me.nUpDownTime.Location = New System.Drawing.Point(96, 8)
        Me.nUpDownTime.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nUpDownTime.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nUpDownTime.Name = "nUpDownTime"
        Me.nUpDownTime.Size = New System.Drawing.Size(48, 21)
        Me.nUpDownTime.TabIndex = 2
        Me.nUpDownTime.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'UpDownTimeUnit
        '
        Me.UpDownTimeUnit.Items.Add("S")
        Me.UpDownTimeUnit.Items.Add("M")
        Me.UpDownTimeUnit.Items.Add("H")
        Me.UpDownTimeUnit.Location = New System.Drawing.Point(152, 8)
        Me.UpDownTimeUnit.Name = "UpDownTimeUnit"
        Me.UpDownTimeUnit.ReadOnly = True
        Me.UpDownTimeUnit.SelectedIndex = 0
        Me.UpDownTimeUnit.Size = New System.Drawing.Size(40, 21)
        Me.UpDownTimeUnit.TabIndex = 3
        Me.UpDownTimeUnit.Text = "S"
        '
        'LblGTemps
        '
        Me.LblGTemps.BackColor = System.Drawing.Color.Transparent
        Me.LblGTemps.ForeColor = System.Drawing.Color.White
        Me.LblGTemps.Location = New System.Drawing.Point(200, 12)
        Me.LblGTemps.Name = "LblGTemps"
        Me.LblGTemps.Size = New System.Drawing.Size(96, 16)
        Me.LblGTemps.TabIndex = 4
        Me.LblGTemps.Text = "Seg/Min/Hr"
        '
        'BtnStart
        '
        Me.BtnStart.ImageIndex = 0
        Me.BtnStart.ImageList = Me.iListuCLog
        Me.BtnStart.Location = New System.Drawing.Point(8, 40)
        Me.BtnStart.Name = "BtnStart"
        Me.BtnStart.Size = New System.Drawing.Size(40, 32)
        Me.BtnStart.TabIndex = 5
        '
        'BtnPause
        '
        Me.BtnPause.ImageIndex = 7
        Me.BtnPause.ImageList = Me.iListuCLog
        Me.BtnPause.Location = New System.Drawing.Point(56, 40)
        Me.BtnPause.Name = "BtnPause"
        Me.BtnPause.Size = New System.Drawing.Size(40, 32)
        Me.BtnPause.TabIndex = 6
        Me.BtnPause.Enabled = False
        '
        'BtnStop
        '
        Me.BtnStop.ImageIndex = 3
        Me.BtnStop.ImageList = Me.iListuCLog
        Me.BtnStop.Location = New System.Drawing.Point(104, 40)
        Me.BtnStop.Name = "BtnStop"
        Me.BtnStop.Size = New System.Drawing.Size(40, 32)
        Me.BtnStop.TabIndex = 7
        Me.BtnStop.Enabled = False
        '
        'BtnSave
        '
        Me.BtnSave.ImageIndex = 4
        Me.BtnSave.ImageList = Me.iListuCLog
        Me.BtnSave.Location = New System.Drawing.Point(168, 40)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(40, 32)
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Enabled = False
        '
        'BtnSaveAs
        '
        Me.BtnSaveAs.ImageIndex = 5
        Me.BtnSaveAs.ImageList = Me.iListuCLog
        Me.BtnSaveAs.Location = New System.Drawing.Point(216, 40)
        Me.BtnSaveAs.Name = "BtnSaveAs"
        Me.BtnSaveAs.Size = New System.Drawing.Size(40, 32)
        Me.BtnSaveAs.TabIndex = 9
        Me.BtnSaveAs.Enabled = False
        '
        'BtnClear
        '
        Me.BtnClear.ImageIndex = 6
        Me.BtnClear.ImageList = Me.iListuCLog
        Me.BtnClear.Location = New System.Drawing.Point(280, 40)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(40, 32)
        Me.BtnClear.TabIndex = 10
        Me.BtnClear.Enabled = False
        '
        'TmrLog
        '
        Me.TmrLog.Interval = 1000
        '
        'TmrBlPaused
        '
        Me.TmrBlPaused.Interval = 200
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "txt"
        Me.SaveFileDialog.Filter = "(*.txt)|*.txt|(*.*)|*.*"
        '
        'uCLog
        '
        Me.BackColor = System.Drawing.Color.Teal
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnSaveAs)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnStop)
        Me.Controls.Add(Me.BtnPause)
        Me.Controls.Add(Me.BtnStart)
        Me.Controls.Add(Me.LblGTemps)
        Me.Controls.Add(Me.UpDownTimeUnit)
        Me.Controls.Add(Me.nUpDownTime)
        Me.Controls.Add(Me.LblIntervalo)
        Me.Controls.Add(Me.LBLog)
        Me.Name = "uCLog"
        Me.Size = New System.Drawing.Size(392, 474)
        CType(Me.nUpDownTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
