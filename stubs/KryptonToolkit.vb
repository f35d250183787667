' Stand-in for the Krypton Toolkit (ComponentFactory.Krypton.Toolkit), which no registry here serves.
' Each control is a thin subclass of the Windows Forms control it stands for, so the standard Windows
' Forms look stands in for Krypton's palettes. Only the members that valsaLin's forms call are here;
' values that only style the look (borders, rounding, back styles, headings) are kept as values.

Namespace ComponentFactory.Krypton.Toolkit

    <Flags()>
    Public Enum PaletteDrawBorders
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum PaletteBackStyle
        PanelClient
        PanelAlternate
    End Enum

    Public Enum LabelStyle
        NormalPanel
    End Enum

    Public Enum PaletteRelativeAlign
        Center
    End Enum

    ''' <summary>Values.Text is the control's own text.</summary>
    Public Class ContentValues
        Private myOwner As Control

        Public Sub New(ByVal Owner As Control)
            myOwner = Owner
        End Sub

        Public Property Text As String
            Get
                Return myOwner.Text
            End Get
            Set(ByVal value As String)
                myOwner.Text = value
            End Set
        End Property

        Public Property Heading As String = ""
    End Class

    Public Class PaletteBorder
        Public Property DrawBorders As PaletteDrawBorders
        Public Property Rounding As Integer
        Public Property Width As Integer
    End Class

    Public Class PaletteInputControl
        Public ReadOnly Property Border As New PaletteBorder
    End Class

    Public Class PaletteComboBox
        Public ReadOnly Property ComboBox As New PaletteInputControl
    End Class

    ''' <summary>StateCommon.ShortText of a label: TextH aligns the label's text, Font is its font.</summary>
    Public Class PaletteShortText
        Private myOwner As Label

        Public Sub New(ByVal Owner As Label)
            myOwner = Owner
        End Sub

        Private myTextH As PaletteRelativeAlign

        Public Property TextH As PaletteRelativeAlign
            Get
                Return myTextH
            End Get
            Set(ByVal value As PaletteRelativeAlign)
                myTextH = value
                If value = PaletteRelativeAlign.Center Then
                    myOwner.TextAlign = ContentAlignment.MiddleCenter
                End If
            End Set
        End Property

        Public Property Font As Font
            Get
                Return myOwner.Font
            End Get
            Set(ByVal value As Font)
                myOwner.Font = value
            End Set
        End Property
    End Class

    Public Class PaletteLabel
        Public ReadOnly Property ShortText As PaletteShortText

        Public Sub New(ByVal Owner As Label)
            ShortText = New PaletteShortText(Owner)
        End Sub
    End Class

    Public Class KryptonLabel
        Inherits Label

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As PaletteLabel
        Public Property LabelStyle As LabelStyle

        ''' <summary>The control that the label's mnemonic moves the focus to.</summary>
        Public Property Target As Control

        Public Sub New()
            Values = New ContentValues(Me)
            StateCommon = New PaletteLabel(Me)
        End Sub

        Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
            If Target IsNot Nothing AndAlso Target.CanSelect AndAlso IsMnemonic(charCode, Text) Then
                Target.Select()
                Return True
            End If
            Return MyBase.ProcessMnemonic(charCode)
        End Function
    End Class

    ''' <summary>A label in link colours that raises LinkClicked when it is clicked.</summary>
    Public Class KryptonLinkLabel
        Inherits KryptonLabel

        Public Event LinkClicked As EventHandler

        Public Sub New()
            ForeColor = Color.Blue
            Cursor = Cursors.Hand
        End Sub

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent LinkClicked(Me, e)
        End Sub
    End Class

    Public Class KryptonButton
        Inherits Button

        Public ReadOnly Property Values As ContentValues

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub
    End Class

    Public Class KryptonCheckBox
        Inherits CheckBox

        Public ReadOnly Property Values As ContentValues

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub
    End Class

    Public Class KryptonComboBox
        Inherits ComboBox
        Implements ISupportInitialize

        Public ReadOnly Property StateCommon As New PaletteComboBox

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonTextBox
        Inherits TextBox

        Public ReadOnly Property StateCommon As New PaletteInputControl
    End Class

    ''' <summary>A bordered panel whose Panel holds the grouped controls.</summary>
    Public Class KryptonGroupBox
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property Panel As New Panel With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As New PaletteInputControl
        Public Property GroupBackStyle As PaletteBackStyle

        Public Sub New()
            Values = New ContentValues(Me)
            BorderStyle = BorderStyle.FixedSingle
            Controls.Add(Panel)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Krypton's global palette manager; the stand-in has no palettes to manage.</summary>
    Public Class KryptonManager
        Inherits Component

        Public Sub New(ByVal Container As IContainer)
            Container.Add(Me)
        End Sub
    End Class

End Namespace
