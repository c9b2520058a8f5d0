<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.KryptonLabel4 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLinkLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.KryptonHeaderGroup2 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.KryptonCheckBox4 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonCheckBox5 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonCheckBox1 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonCheckBox3 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonCheckBox2 = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.KryptonLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonLabel2 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonComboBox1 = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.KryptonComboBox2 = New ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Me.KryptonPanel3 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonLinkLabel1 = New ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
        Me.KryptonLabel3 = New ComponentFactory.Krypton.Toolkit.KryptonLabel
        Me.KryptonBorderEdge1 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonButton3 = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonButton2 = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonButton1 = New ComponentFactory.Krypton.Toolkit.KryptonButton
        Me.KryptonBorderEdge2 = New ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
        Me.KryptonContextMenuColorColumns1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuColorColumns
        Me.KryptonContextMenuHeading1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading
        Me.KryptonContextMenuItems2 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
        Me.KryptonContextMenuCheckButton1 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton
        Me.KryptonContextMenuItems3 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
        Me.KryptonContextMenuItem15 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.KryptonContextMenuItem16 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.KryptonContextMenuItem17 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.KryptonContextMenuHeading2 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading
        Me.KryptonContextMenuItems4 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
        Me.KryptonContextMenuItem18 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.KryptonContextMenuItem19 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.KryptonContextMenuItem20 = New ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.LanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThemeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Office2010BlueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Office2010BlackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Office2010SilverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.Office2007BlueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Office2007BlackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Office2007SilverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.SparkleOrangeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SparklePurpleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SparkleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.Office2003ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProfessionalSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.KryptonManager1 = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup2.Panel.SuspendLayout()
        Me.KryptonHeaderGroup2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.KryptonComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel3.SuspendLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.TableLayoutPanel3)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup2)
        Me.KryptonPanel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonPanel1.Controls.Add(Me.KryptonPanel3)
        Me.KryptonPanel1.Controls.Add(Me.KryptonPanel2)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(35, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(597, 333)
        Me.KryptonPanel1.TabIndex = 0
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel3.Controls.Add(Me.KryptonLabel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.KryptonLinkLabel2, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(19, 250)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(285, 31)
        Me.TableLayoutPanel3.TabIndex = 14
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.KryptonLabel4.Location = New System.Drawing.Point(3, 5)
        Me.KryptonLabel4.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(128, 20)
        Me.KryptonLabel4.TabIndex = 11
        Me.KryptonLabel4.Values.Image = My.Resources.Resources.Driver_Update
        Me.KryptonLabel4.Values.Text = "Last Optimization:"
        '
        'KryptonLinkLabel2
        '
        Me.KryptonLinkLabel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonLinkLabel2.Location = New System.Drawing.Point(131, 5)
        Me.KryptonLinkLabel2.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.KryptonLinkLabel2.Name = "KryptonLinkLabel2"
        Me.KryptonLinkLabel2.Size = New System.Drawing.Size(43, 20)
        Me.KryptonLinkLabel2.TabIndex = 13
        Me.KryptonLinkLabel2.Values.Text = "Never"
        '
        'KryptonHeaderGroup2
        '
        Me.KryptonHeaderGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
                    Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup2.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup2.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup2.Location = New System.Drawing.Point(313, 65)
        Me.KryptonHeaderGroup2.Name = "KryptonHeaderGroup2"
        '
        'KryptonHeaderGroup2.Panel
        '
        Me.KryptonHeaderGroup2.Panel.Controls.Add(Me.TableLayoutPanel2)
        Me.KryptonHeaderGroup2.Size = New System.Drawing.Size(275, 210)
        Me.KryptonHeaderGroup2.TabIndex = 8
        Me.KryptonHeaderGroup2.ValuesPrimary.Heading = "Advance Options"
        Me.KryptonHeaderGroup2.ValuesPrimary.Image = My.Resources.Resources.Vista_Options
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right _
                    Or System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonCheckBox4, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonCheckBox5, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonCheckBox1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonCheckBox3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.KryptonCheckBox2, 0, 1)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(8, 5)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 5
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(261, 180)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'KryptonCheckBox4
        '
        Me.KryptonCheckBox4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonCheckBox4.Checked = True
        Me.KryptonCheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KryptonCheckBox4.Location = New System.Drawing.Point(3, 152)
        Me.KryptonCheckBox4.Name = "KryptonCheckBox4"
        Me.KryptonCheckBox4.Size = New System.Drawing.Size(232, 20)
        Me.KryptonCheckBox4.TabIndex = 17
        Me.KryptonCheckBox4.Values.Image = My.Resources.Resources.Medic
        Me.KryptonCheckBox4.Values.Text = "Automatically Create Restore Point"
        '
        'KryptonCheckBox5
        '
        Me.KryptonCheckBox5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonCheckBox5.Checked = True
        Me.KryptonCheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KryptonCheckBox5.Location = New System.Drawing.Point(3, 116)
        Me.KryptonCheckBox5.Name = "KryptonCheckBox5"
        Me.KryptonCheckBox5.Size = New System.Drawing.Size(222, 20)
        Me.KryptonCheckBox5.TabIndex = 4
        Me.KryptonCheckBox5.Values.Image = My.Resources.Resources.Mozilla_Firefox
        Me.KryptonCheckBox5.Values.Text = "SpeedUp Mozilla Firefox Browser"
        '
        'KryptonCheckBox1
        '
        Me.KryptonCheckBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonCheckBox1.Checked = True
        Me.KryptonCheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KryptonCheckBox1.Location = New System.Drawing.Point(3, 8)
        Me.KryptonCheckBox1.Name = "KryptonCheckBox1"
        Me.KryptonCheckBox1.Size = New System.Drawing.Size(162, 20)
        Me.KryptonCheckBox1.TabIndex = 0
        Me.KryptonCheckBox1.Values.Image = My.Resources.Resources.Clean
        Me.KryptonCheckBox1.Values.Text = "Clean Temporary Files"
        '
        'KryptonCheckBox3
        '
        Me.KryptonCheckBox3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonCheckBox3.Checked = True
        Me.KryptonCheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KryptonCheckBox3.Location = New System.Drawing.Point(3, 80)
        Me.KryptonCheckBox3.Name = "KryptonCheckBox3"
        Me.KryptonCheckBox3.Size = New System.Drawing.Size(205, 20)
        Me.KryptonCheckBox3.TabIndex = 2
        Me.KryptonCheckBox3.Values.Image = My.Resources.Resources.Registry
        Me.KryptonCheckBox3.Values.Text = "Defrag And Compact Registry"
        '
        'KryptonCheckBox2
        '
        Me.KryptonCheckBox2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.KryptonCheckBox2.Checked = True
        Me.KryptonCheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.KryptonCheckBox2.Location = New System.Drawing.Point(3, 44)
        Me.KryptonCheckBox2.Name = "KryptonCheckBox2"
        Me.KryptonCheckBox2.Size = New System.Drawing.Size(202, 20)
        Me.KryptonCheckBox2.TabIndex = 1
        Me.KryptonCheckBox2.Values.Image = My.Resources.Resources.Vista_Disk_Defragmenter
        Me.KryptonCheckBox2.Values.Text = "Optimize Windows Boot Files"
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonHeaderGroup1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(8, 65)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.TableLayoutPanel1)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(299, 179)
        Me.KryptonHeaderGroup1.TabIndex = 7
        Me.KryptonHeaderGroup1.ValuesPrimary.Heading = "Main Options"
        Me.KryptonHeaderGroup1.ValuesPrimary.Image = My.Resources.Resources.Program_Options
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right _
                    Or System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonLabel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonLabel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonComboBox1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.KryptonComboBox2, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 23.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(287, 150)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 11)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(219, 26)
        Me.KryptonLabel1.TabIndex = 0
        Me.KryptonLabel1.Values.Image = My.Resources.Resources.Modem
        Me.KryptonLabel1.Values.Text = "Optimize Internet Connection for:"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 85)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(183, 26)
        Me.KryptonLabel2.TabIndex = 1
        Me.KryptonLabel2.Values.Image = My.Resources.Resources.DLL_File
        Me.KryptonLabel2.Values.Text = "Optimize Computer Usage:"
        '
        'KryptonComboBox1
        '
        Me.KryptonComboBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
                    Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.KryptonComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KryptonComboBox1.DropDownWidth = 235
        Me.KryptonComboBox1.Location = New System.Drawing.Point(3, 43)
        Me.KryptonComboBox1.Name = "KryptonComboBox1"
        Me.KryptonComboBox1.Size = New System.Drawing.Size(281, 21)
        Me.KryptonComboBox1.TabIndex = 5
        '
        'KryptonComboBox2
        '
        Me.KryptonComboBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
                    Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.KryptonComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KryptonComboBox2.DropDownWidth = 235
        Me.KryptonComboBox2.Location = New System.Drawing.Point(3, 117)
        Me.KryptonComboBox2.Name = "KryptonComboBox2"
        Me.KryptonComboBox2.Size = New System.Drawing.Size(281, 21)
        Me.KryptonComboBox2.TabIndex = 6
        '
        'KryptonPanel3
        '
        Me.KryptonPanel3.Controls.Add(Me.KryptonLinkLabel1)
        Me.KryptonPanel3.Controls.Add(Me.KryptonLabel3)
        Me.KryptonPanel3.Controls.Add(Me.KryptonBorderEdge1)
        Me.KryptonPanel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonPanel3.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel3.Name = "KryptonPanel3"
        Me.KryptonPanel3.PanelBackStyle = CType(0, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel3.Size = New System.Drawing.Size(597, 60)
        Me.KryptonPanel3.TabIndex = 4
        '
        'KryptonLinkLabel1
        '
        Me.KryptonLinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
        Me.KryptonLinkLabel1.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLinkLabel1.Location = New System.Drawing.Point(496, 14)
        Me.KryptonLinkLabel1.Name = "KryptonLinkLabel1"
        Me.KryptonLinkLabel1.Size = New System.Drawing.Size(77, 34)
        Me.KryptonLinkLabel1.TabIndex = 1
        Me.KryptonLinkLabel1.Values.Image = My.Resources.Resources.Technical_Support
        Me.KryptonLinkLabel1.Values.Text = "About"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = ComponentFactory.Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel3.Location = New System.Drawing.Point(14, 5)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(363, 50)
        Me.KryptonLabel3.TabIndex = 0
        Me.KryptonLabel3.Values.ExtraText = "Gartalin Ultimate Tools"
        Me.KryptonLabel3.Values.Image = My.Resources.Resources.MzUB
        Me.KryptonLabel3.Values.Text = "Gartalin Ultimate Booster"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.AutoSize = False
        Me.KryptonBorderEdge1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(0, 59)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(597, 1)
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Controls.Add(Me.KryptonButton3)
        Me.KryptonPanel2.Controls.Add(Me.KryptonButton2)
        Me.KryptonPanel2.Controls.Add(Me.KryptonButton1)
        Me.KryptonPanel2.Controls.Add(Me.KryptonBorderEdge2)
        Me.KryptonPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 282)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(0, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(597, 51)
        Me.KryptonPanel2.TabIndex = 1
        '
        'KryptonButton3
        '
        Me.KryptonButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton3.Location = New System.Drawing.Point(22, 10)
        Me.KryptonButton3.Name = "KryptonButton3"
        Me.KryptonButton3.Size = New System.Drawing.Size(130, 30)
        Me.KryptonButton3.TabIndex = 2
        Me.KryptonButton3.Values.Image = My.Resources.Resources.Settings_2
        Me.KryptonButton3.Values.Text = "Settings"
        '
        'KryptonButton2
        '
        Me.KryptonButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton2.Location = New System.Drawing.Point(209, 9)
        Me.KryptonButton2.Name = "KryptonButton2"
        Me.KryptonButton2.Size = New System.Drawing.Size(175, 32)
        Me.KryptonButton2.TabIndex = 1
        Me.KryptonButton2.Values.Image = My.Resources.Resources.Support
        Me.KryptonButton2.Values.Text = "Backup - Restore"
        '
        'KryptonButton1
        '
        Me.KryptonButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.KryptonButton1.Location = New System.Drawing.Point(390, 7)
        Me.KryptonButton1.Name = "KryptonButton1"
        Me.KryptonButton1.Size = New System.Drawing.Size(190, 36)
        Me.KryptonButton1.TabIndex = 0
        Me.KryptonButton1.Values.Image = My.Resources.Resources.Update
        Me.KryptonButton1.Values.Text = "Start Boost"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.AutoSize = False
        Me.KryptonBorderEdge2.Dock = System.Windows.Forms.DockStyle.Top
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(597, 1)
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'KryptonContextMenuHeading1
        '
        Me.KryptonContextMenuHeading1.ExtraText = ""
        '
        'KryptonContextMenuCheckButton1
        '
        Me.KryptonContextMenuCheckButton1.Text = "CheckButton"
        '
        'KryptonContextMenuItem15
        '
        Me.KryptonContextMenuItem15.Text = "Menu Item"
        '
        'KryptonContextMenuItem16
        '
        Me.KryptonContextMenuItem16.Text = "Menu Item"
        '
        'KryptonContextMenuItem17
        '
        Me.KryptonContextMenuItem17.Text = "Menu Item"
        '
        'KryptonContextMenuHeading2
        '
        Me.KryptonContextMenuHeading2.ExtraText = ""
        '
        'KryptonContextMenuItem18
        '
        Me.KryptonContextMenuItem18.Text = "Menu Item"
        '
        'KryptonContextMenuItem19
        '
        Me.KryptonContextMenuItem19.Text = "Menu Item"
        '
        'KryptonContextMenuItem20
        '
        Me.KryptonContextMenuItem20.Text = "Menu Item"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportsToolStripMenuItem, Me.ToolStripSeparator1, Me.LanguageToolStripMenuItem, Me.ThemeToolStripMenuItem, Me.ToolStripSeparator5, Me.CheckForUpdatesToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(187, 148)
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.Image = My.Resources.Resources.Vista_Options
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ReportsToolStripMenuItem.Text = "Optimization Reports"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(183, 6)
        '
        'LanguageToolStripMenuItem
        '
        Me.LanguageToolStripMenuItem.Image = My.Resources.Resources.DLL_File1
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.LanguageToolStripMenuItem.Text = "Language"
        '
        'ThemeToolStripMenuItem
        '
        Me.ThemeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Office2010BlueToolStripMenuItem, Me.Office2010BlackToolStripMenuItem, Me.Office2010SilverToolStripMenuItem, Me.ToolStripSeparator9, Me.Office2007BlueToolStripMenuItem, Me.Office2007BlackToolStripMenuItem, Me.Office2007SilverToolStripMenuItem, Me.ToolStripSeparator7, Me.SparkleOrangeToolStripMenuItem, Me.SparklePurpleToolStripMenuItem, Me.SparkleToolStripMenuItem, Me.ToolStripSeparator8, Me.Office2003ToolStripMenuItem, Me.ProfessionalSystemToolStripMenuItem})
        Me.ThemeToolStripMenuItem.Image = My.Resources.Resources.Window_Style
        Me.ThemeToolStripMenuItem.Name = "ThemeToolStripMenuItem"
        Me.ThemeToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ThemeToolStripMenuItem.Text = "Theme"
        '
        'Office2010BlueToolStripMenuItem
        '
        Me.Office2010BlueToolStripMenuItem.Name = "Office2010BlueToolStripMenuItem"
        Me.Office2010BlueToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2010BlueToolStripMenuItem.Text = "Office 2010 - Blue"
        '
        'Office2010BlackToolStripMenuItem
        '
        Me.Office2010BlackToolStripMenuItem.Name = "Office2010BlackToolStripMenuItem"
        Me.Office2010BlackToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2010BlackToolStripMenuItem.Text = "Office 2010 - Black"
        '
        'Office2010SilverToolStripMenuItem
        '
        Me.Office2010SilverToolStripMenuItem.Name = "Office2010SilverToolStripMenuItem"
        Me.Office2010SilverToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2010SilverToolStripMenuItem.Text = "Office 2010 - Silver"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(205, 6)
        '
        'Office2007BlueToolStripMenuItem
        '
        Me.Office2007BlueToolStripMenuItem.Name = "Office2007BlueToolStripMenuItem"
        Me.Office2007BlueToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2007BlueToolStripMenuItem.Text = "Office 2007 - Blue"
        '
        'Office2007BlackToolStripMenuItem
        '
        Me.Office2007BlackToolStripMenuItem.Name = "Office2007BlackToolStripMenuItem"
        Me.Office2007BlackToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2007BlackToolStripMenuItem.Text = "Office 2007 - Black"
        '
        'Office2007SilverToolStripMenuItem
        '
        Me.Office2007SilverToolStripMenuItem.Name = "Office2007SilverToolStripMenuItem"
        Me.Office2007SilverToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2007SilverToolStripMenuItem.Text = "Office 2007 - Silver"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(205, 6)
        '
        'SparkleOrangeToolStripMenuItem
        '
        Me.SparkleOrangeToolStripMenuItem.Name = "SparkleOrangeToolStripMenuItem"
        Me.SparkleOrangeToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SparkleOrangeToolStripMenuItem.Text = "Sparkle - Orange"
        '
        'SparklePurpleToolStripMenuItem
        '
        Me.SparklePurpleToolStripMenuItem.Name = "SparklePurpleToolStripMenuItem"
        Me.SparklePurpleToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SparklePurpleToolStripMenuItem.Text = "Sparkle - Purple"
        '
        'SparkleToolStripMenuItem
        '
        Me.SparkleToolStripMenuItem.Name = "SparkleToolStripMenuItem"
        Me.SparkleToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SparkleToolStripMenuItem.Text = "Sparkle - Blue"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(205, 6)
        '
        'Office2003ToolStripMenuItem
        '
        Me.Office2003ToolStripMenuItem.Name = "Office2003ToolStripMenuItem"
        Me.Office2003ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.Office2003ToolStripMenuItem.Text = "Professional - Office 2003"
        '
        'ProfessionalSystemToolStripMenuItem
        '
        Me.ProfessionalSystemToolStripMenuItem.Name = "ProfessionalSystemToolStripMenuItem"
        Me.ProfessionalSystemToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ProfessionalSystemToolStripMenuItem.Text = "Professional - System"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(183, 6)
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Image = My.Resources.Resources.Update1
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for updates"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = My.Resources.Resources.Technical_Support
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources._Error
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'Main
        '
        Me.AcceptButton = Me.KryptonButton1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(597, 333)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(613, 371)
        Me.Name = "Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gartalin Ultimate Booster"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.KryptonHeaderGroup2.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup2.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.KryptonComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel3.ResumeLayout(False)
        Me.KryptonPanel3.PerformLayout()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonCheckBox5 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox3 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox2 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonCheckBox1 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonBorderEdge2 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonBorderEdge1 As ComponentFactory.Krypton.Toolkit.KryptonBorderEdge
    Friend WithEvents KryptonPanel3 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonLinkLabel1 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents KryptonLabel3 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonButton3 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton2 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonButton1 As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonContextMenuColorColumns1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuColorColumns
    Friend WithEvents KryptonContextMenuHeading1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading
    Friend WithEvents KryptonContextMenuItems2 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuCheckButton1 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuCheckButton
    Friend WithEvents KryptonContextMenuItems3 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuItem15 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem16 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem17 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuHeading2 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuHeading
    Friend WithEvents KryptonContextMenuItems4 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItems
    Friend WithEvents KryptonContextMenuItem18 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem19 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonContextMenuItem20 As ComponentFactory.Krypton.Toolkit.KryptonContextMenuItem
    Friend WithEvents KryptonComboBox1 As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents KryptonComboBox2 As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents KryptonLabel4 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents KryptonLinkLabel2 As ComponentFactory.Krypton.Toolkit.KryptonLinkLabel
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2010BlueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2010BlackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2010SilverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Office2007BlueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2007BlackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Office2007SilverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SparkleOrangeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SparklePurpleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SparkleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Office2003ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfessionalSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KryptonManager1 As ComponentFactory.Krypton.Toolkit.KryptonManager
    Friend WithEvents KryptonCheckBox4 As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
