' Stand-in for the ComponentFactory.Krypton.Toolkit library: each control is the plain
' Windows Forms control it stands for, with only the members that the program uses.
' There is no palette drawing; themes are only remembered.
Namespace ComponentFactory.Krypton.Toolkit

    Public Enum PaletteModeManager
        ProfessionalSystem
        ProfessionalOffice2003
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Office2010Silver
        Office2010Black
        SparkleBlue
        SparkleOrange
        SparklePurple
    End Enum

    Public Enum PaletteBackStyle
        PanelClient
    End Enum

    Public Enum HeaderStyle
        Secondary
    End Enum

    Public Enum LabelStyle
        TitleControl
        TitlePanel
    End Enum

    ''' <summary>Text, extra text and image of a control; Text and Image are the control's own.</summary>
    Public Class LabelValues
        Private ReadOnly owner As Control
        Public Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub
        Public Property Text As String
            Get
                Return owner.Text
            End Get
            Set(ByVal value As String)
                owner.Text = value
            End Set
        End Property
        ''' <summary>
        ''' Krypton's labels and buttons draw ExtraText beside Text; this stub only stores it and
        ''' never shows it.
        ''' </summary>
        Public Property ExtraText As String
        Public Property Image As Image
            Get
                Return CallByName(owner, "Image", CallType.Get)
            End Get
            Set(ByVal value As Image)
                CallByName(owner, "Image", CallType.Set, value)
            End Set
        End Property
    End Class

    Public Class HeaderValues
        Private ReadOnly owner As Control
        Public Sub New(ByVal owner As Control)
            Me.owner = owner
        End Sub
        Public Property Heading As String
            Get
                Return owner.Text
            End Get
            Set(ByVal value As String)
                owner.Text = value
            End Set
        End Property
        ''' <summary>
        ''' Stored but never drawn, unlike Krypton's header, which shows this image beside the
        ''' heading.
        ''' </summary>
        Public Property Image As Image
    End Class

    ''' <summary>
    ''' A form closed during its own Load (the close not cancelled) is not shown and raises no
    ''' Shown, as in .NET; Mono raises Shown all the same, so it is kept back here.
    ''' </summary>
    Public Class KryptonForm
        Inherits Form
        Private loading As Boolean
        Private closedInLoad As Boolean
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            closedInLoad = False
            loading = True
            MyBase.OnLoad(e)
            loading = False
        End Sub
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If loading AndAlso Not e.Cancel Then closedInLoad = True
        End Sub
        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            If Not closedInLoad Then MyBase.OnShown(e)
        End Sub
    End Class

    Public Class KryptonPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property PanelBackStyle As PaletteBackStyle
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonHeaderGroup
        Inherits GroupBox
        Implements ISupportInitialize
        Public ReadOnly Property Panel As New KryptonPanel With {.Dock = DockStyle.Fill}
        Public ReadOnly Property ValuesPrimary As HeaderValues
        Public Property HeaderStylePrimary As HeaderStyle
        ''' <summary>
        ''' The real header group shows or hides its secondary header with this; here it is only
        ''' stored, and a GroupBox has no second header.
        ''' </summary>
        Public Property HeaderVisibleSecondary As Boolean
        Public Sub New()
            ValuesPrimary = New HeaderValues(Me)
            Controls.Add(Panel)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ' The panel takes its size at once, so that the controls anchored in it keep their places.
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            Panel.Bounds = DisplayRectangle
        End Sub
    End Class

    Public Class KryptonLabel
        Inherits Label
        Public ReadOnly Property Values As LabelValues
        Public Property LabelStyle As LabelStyle
        Public Sub New()
            Values = New LabelValues(Me)
            AutoSize = True
        End Sub
    End Class

    Public Class KryptonLinkLabel
        Inherits LinkLabel
        Public ReadOnly Property Values As LabelValues
        Public Property LabelStyle As LabelStyle
        Public Sub New()
            Values = New LabelValues(Me)
            AutoSize = True
        End Sub
    End Class

    Public Class KryptonButton
        Inherits Button
        Public ReadOnly Property Values As LabelValues
        Public Sub New()
            Values = New LabelValues(Me)
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub
    End Class

    Public Class KryptonCheckBox
        Inherits CheckBox
        Public ReadOnly Property Values As LabelValues
        Public Sub New()
            Values = New LabelValues(Me)
            AutoSize = True
        End Sub
    End Class

    Public Class KryptonComboBox
        Inherits ComboBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonBorderEdge
        Inherits Label
    End Class

    Public Class KryptonListBox
        Inherits ListBox
    End Class

    ''' <summary>A list entry; the list shows its ShortText and LongText.</summary>
    Public Class KryptonListItem
        Public Property ShortText As String
        Public Property LongText As String
        Public Property Image As Image
        Public Overrides Function ToString() As String
            Return (ShortText & " " & LongText).Trim()
        End Function
    End Class

    Public Class KryptonMessageBox
        Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            ' Krypton shows its own themed message form; this stub hands the call to the standard
            ' Windows Forms MessageBox, so no palette applies.
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
    End Class

    ''' <summary>Holds the palette chosen for every Krypton control of the process.</summary>
    Public Class KryptonManager
        Inherits Component
        Private Shared globalMode As PaletteModeManager = PaletteModeManager.Office2007Blue
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
        Public Property GlobalPaletteMode As PaletteModeManager
            Get
                Return globalMode
            End Get
            Set(ByVal value As PaletteModeManager)
                globalMode = value
            End Set
        End Property
    End Class

    Public Class KryptonContextMenuItems
        Inherits Component
    End Class

    Public Class KryptonContextMenuColorColumns
        Inherits Component
    End Class

    Public Class KryptonContextMenuHeading
        Inherits Component
        Public Property ExtraText As String
    End Class

    Public Class KryptonContextMenuCheckButton
        Inherits Component
        Public Property Text As String
    End Class

    Public Class KryptonContextMenuItem
        Inherits Component
        Public Property Text As String
    End Class

End Namespace
