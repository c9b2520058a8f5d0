<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptDlg
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptDlg))
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.KryptonListBox1 = New ComponentFactory.Krypton.Toolkit.KryptonListBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BW_Boot = New System.ComponentModel.BackgroundWorker()
        Me.BW_Registry = New System.ComponentModel.BackgroundWorker()
        Me.BW_RB = New System.ComponentModel.BackgroundWorker()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(8, 7)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.KryptonListBox1)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(574, 254)
        Me.KryptonHeaderGroup1.TabIndex = 0
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Optimization Report..."
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = My.Resources.Resources.Update
        '
        'KryptonListBox1
        '
        Me.KryptonListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonListBox1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonListBox1.Name = "KryptonListBox1"
        Me.KryptonListBox1.ScrollAlwaysVisible = True
        Me.KryptonListBox1.Size = New System.Drawing.Size(572, 229)
        Me.KryptonListBox1.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(130, 43)
        Me.ProgressBar1.Maximum = 11
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(437, 20)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 5
        Me.ProgressBar1.Value = 1
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar2.Location = New System.Drawing.Point(130, 7)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(437, 20)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.TabIndex = 3
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 43)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(108, 20)
        Me.KryptonLabel2.TabIndex = 1
        Me.KryptonLabel2.Values.Image = My.Resources.Resources.Chart
        Me.KryptonLabel2.Values.Text = "Total Progress:"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 7)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(121, 20)
        Me.KryptonLabel1.TabIndex = 4
        Me.KryptonLabel1.Values.Image = My.Resources.Resources.GoLtrHS
        Me.KryptonLabel1.Values.Text = "Current Progress:"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.TableLayoutPanel1)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(591, 337)
        Me.KryptonPanel1.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonLabel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonLabel2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 263)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(570, 71)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "Search 2.png")
        Me.ImageList1.Images.SetKeyName(1, "Windows System Files.png")
        Me.ImageList1.Images.SetKeyName(2, "Vista Disk Cleanup.png")
        Me.ImageList1.Images.SetKeyName(3, "Windows Folder.png")
        Me.ImageList1.Images.SetKeyName(4, "Control Panel Folder.png")
        Me.ImageList1.Images.SetKeyName(5, "Administrator.png")
        Me.ImageList1.Images.SetKeyName(6, "Memory.png")
        Me.ImageList1.Images.SetKeyName(7, "Hardware Error.png")
        Me.ImageList1.Images.SetKeyName(8, "Hardware.png")
        Me.ImageList1.Images.SetKeyName(9, "Hard Drive.png")
        Me.ImageList1.Images.SetKeyName(10, "Cache 1.png")
        Me.ImageList1.Images.SetKeyName(11, "dialog-ok-apply-2.png")
        Me.ImageList1.Images.SetKeyName(12, "list-remove-4.png")
        Me.ImageList1.Images.SetKeyName(13, "Settings 3.png")
        Me.ImageList1.Images.SetKeyName(14, "Engine.png")
        Me.ImageList1.Images.SetKeyName(15, "Settings 1.png")
        Me.ImageList1.Images.SetKeyName(16, "Cache 2.png")
        Me.ImageList1.Images.SetKeyName(17, "Counters.png")
        Me.ImageList1.Images.SetKeyName(18, "Shutdown 2.png")
        Me.ImageList1.Images.SetKeyName(19, "Clean 2.png")
        Me.ImageList1.Images.SetKeyName(20, "Mozilla Firefox.png")
        Me.ImageList1.Images.SetKeyName(21, "Vista Disk Defragmenter.png")
        Me.ImageList1.Images.SetKeyName(22, "Registry.png")
        Me.ImageList1.Images.SetKeyName(23, "Time.png")
        Me.ImageList1.Images.SetKeyName(24, "Vista Internet Security ON.png")
        Me.ImageList1.Images.SetKeyName(25, "Medic.png")
        Me.ImageList1.Images.SetKeyName(26, "Windows Theme.png")
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'BW_Boot
        '
        Me.BW_Boot.WorkerSupportsCancellation = True
        '
        'BW_Registry
        '
        Me.BW_Registry.WorkerSupportsCancellation = True
        '
        'BW_RB
        '
        Me.BW_RB.WorkerReportsProgress = True
        Me.BW_RB.WorkerSupportsCancellation = True
        '
        'OptDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(591, 337)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OptDlg"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Please wait, optimizing..."
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonListBox1 As ComponentFactory.Krypton.Toolkit.KryptonListBox
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BW_Boot As System.ComponentModel.BackgroundWorker
    Friend WithEvents BW_Registry As System.ComponentModel.BackgroundWorker
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BW_RB As System.ComponentModel.BackgroundWorker
End Class
