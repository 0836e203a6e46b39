' Stand-in for Gizmox.WebGUI.Forms (Visual WebGui), the web framework and renderer that the screens
' run in. It is not rebuilt: plain classes with only the members the screens call. They hold their
' values and raise the events a user's actions raise (a click, a changed text or value, an ended
' grid edit, a form's load and close); designer-only properties simply keep what they are given,
' and nothing is drawn.
Imports System.ComponentModel
Imports System.Drawing

Namespace Gizmox.WebGUI.Forms

    Public Enum DockStyle
        None
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    <Flags>
    Public Enum AnchorStyles
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    Public Enum BorderStyle
        None
        FixedSingle
    End Enum

    Public Enum AutoValidate
        Disable
        EnablePreventFocusChange
        EnableValidation
    End Enum

    Public Enum MaskFormat
        IncludeLiterals
        IncludePrompt
        IncludePromptAndLiterals
        ExcludePromptAndLiterals
    End Enum

    Public Enum FormStartPosition
        Manual
        CenterScreen
        CenterParent
    End Enum

    Public Enum FormBorderStyle
        None
        FixedSingle
        Sizable
    End Enum

    Public Enum HorizontalAlignment
        Left
        Right
        Center
    End Enum

    Public Enum FlatStyle
        Flat
        Standard
    End Enum

    Public Enum MessageBoxButtons
        OK
        YesNo
    End Enum

    Public Enum DataGridViewColumnHeadersHeightSizeMode
        EnableResizing
        AutoSize
    End Enum

    Public Enum DataGridViewAutoSizeColumnMode
        None
        Fill
    End Enum

    Public Enum DataGridViewTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum DataGridViewContentAlignment
        MiddleLeft
        MiddleRight
    End Enum

    Public Class BorderColor
        Public Sub New(color As Color)
            Me.Color = color
        End Sub
        Public ReadOnly Property Color As Color
    End Class

    Public Class BorderWidth
        Public Sub New(width As Integer)
            Me.Width = width
        End Sub
        Public ReadOnly Property Width As Integer
    End Class

    Public Structure Padding
        Public Sub New(left As Integer, top As Integer, right As Integer, bottom As Integer)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
        Public Left, Top, Right, Bottom As Integer
    End Structure

    Public Class Control
        Inherits Component

        Public Class ControlCollection
            Inherits List(Of Control)
        End Class

        Public Event Click As EventHandler
        Public Event TextChanged As EventHandler

        Public Property Name As String = ""
        Public Property CustomTemplate As String = ""
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Dock As DockStyle
        Public Property Anchor As AnchorStyles
        Public Property Location As Point
        Public Property Size As Size
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property BorderColor As BorderColor
        Public Property BorderStyle As BorderStyle
        Public Property BorderWidth As BorderWidth
        Public Property AutoValidate As AutoValidate
        Public ReadOnly Property Controls As New ControlCollection
        Public ReadOnly Property IsDisposed As Boolean

        Private _text As String = ""
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                If value = _text Then Return
                _text = value
                RaiseEvent TextChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>
        ''' Width and Height each rebuild Size, so setting one keeps the other as it was.
        ''' </summary>
        Public Property Width As Integer
            Get
                Return Size.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, Size.Height)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return Size.Height
            End Get
            Set(value As Integer)
                Size = New Size(Size.Width, value)
            End Set
        End Property

        Public ReadOnly Property HasChildren As Boolean
            Get
                Return Controls.Count > 0
            End Get
        End Property

        ''' <summary>What the browser sends when the user clicks the control.</summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ' Layout and client-side registrations belong to the renderer, which this stand-in leaves out.
        Public Sub SuspendLayout()
        End Sub
        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub
        Public Sub Update()
        End Sub
        Public Sub UnregisterClientAction()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            _IsDisposed = True
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class Panel
        Inherits Control
    End Class

    Public Class UserControl
        Inherits Control
    End Class

    Public Class GroupBox
        Inherits Control
        Public Property FlatStyle As FlatStyle
    End Class

    Public Class Button
        Inherits Control
    End Class

    Public Class Label
        Inherits Control
        Public Property AutoSize As Boolean
        Public Property TextAlign As ContentAlignment
    End Class

    Public Class LinkLabelLinkClickedEventArgs
        Inherits EventArgs
    End Class

    Public Class LinkLabel
        Inherits Label
        Public Event LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Public Property LinkColor As Color

        ''' <summary>What the browser sends when the user follows the link.</summary>
        Public Sub ClickLink()
            RaiseEvent LinkClicked(Me, New LinkLabelLinkClickedEventArgs())
        End Sub
    End Class

    Public Class TextBox
        Inherits Control
        Public Property TextAlign As HorizontalAlignment
    End Class

    ''' <summary>
    ''' Text is set to what the user types; each digit fills the next "0" of Mask and other
    ''' characters are dropped. Text then reads according to TextMaskFormat.
    ''' </summary>
    Public Class MaskedTextBox
        Inherits TextBox
        Public Property CustomStyle As String
        ''' <summary>
        ''' Only "0" marks an input position in this stub. Windows Forms also takes characters such
        ''' as 9, L, A and # as positions.
        ''' </summary>
        Public Property Mask As String = ""
        Public Property TextMaskFormat As MaskFormat = MaskFormat.IncludeLiterals

        Public Shadows Property Text As String
            Get
                Dim digits = New Queue(Of Char)(MyBase.Text.Where(Function(c) Char.IsDigit(c)))
                Dim r As New System.Text.StringBuilder
                For Each m In Mask
                    If m <> "0"c Then
                        If TextMaskFormat <> MaskFormat.ExcludePromptAndLiterals AndAlso TextMaskFormat <> MaskFormat.IncludePrompt Then r.Append(m)
                    ElseIf digits.Count > 0 Then
                        r.Append(digits.Dequeue())
                    ElseIf TextMaskFormat = MaskFormat.IncludePrompt OrElse TextMaskFormat = MaskFormat.IncludePromptAndLiterals Then
                        r.Append("_"c)
                    End If
                Next
                Return r.ToString()
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
    End Class

    Public Class NumericUpDown
        Inherits Control
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler
        Public Property CurrentValue As Decimal
        Public Property Maximum As Decimal = 100
        Public Property HideButtons As Boolean
        Public Property TextAlign As HorizontalAlignment

        Private _value As Decimal
        Public Property Value As Decimal
            Get
                Return _value
            End Get
            Set(value As Decimal)
                If value = _value Then Return
                _value = value
                ' No range check: a value above Maximum is kept as given, whereas Windows Forms
                ' NumericUpDown throws ArgumentOutOfRangeException for a value outside Minimum and
                ' Maximum.
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ToolTip
        Private ReadOnly _tips As New Dictionary(Of Control, String)
        Public Sub SetToolTip(control As Control, caption As String)
            ' The caption is only stored and never shown.
            _tips(control) = caption
        End Sub
    End Class

    Public Class FormClosingEventArgs
        Inherits CancelEventArgs
    End Class

    Public Class FormClosedEventArgs
        Inherits EventArgs
    End Class

    Public Class Form
        Inherits Control

        Public Event Load As EventHandler
        Public Event FormClosing(sender As Object, e As FormClosingEventArgs)
        Public Event FormClosed(sender As Object, e As FormClosedEventArgs)
        Public Property FormBorderStyle As FormBorderStyle
        Public Property StartPosition As FormStartPosition

        ''' <summary>Opens the form as the host opens a popup: it loads and becomes visible.</summary>
        Public Sub Show()
            ' Load is raised on every Show in this stub, whereas Windows Forms raises Load only
            ' before a form is first displayed.
            RaiseEvent Load(Me, EventArgs.Empty)
            Visible = True
        End Sub

        ''' <summary>FormClosing may cancel the close; otherwise the form hides and FormClosed follows.</summary>
        Public Sub Close()
            Dim e As New FormClosingEventArgs()
            RaiseEvent FormClosing(Me, e)
            If e.Cancel Then Return
            ' The form is only hidden and can be shown again, whereas Windows Forms disposes a
            ' modelessly shown form when it closes.
            Visible = False
            RaiseEvent FormClosed(Me, New FormClosedEventArgs())
        End Sub
    End Class

    Public Class MessageBox
        ''' <summary>The renderer would show a modal box; here the title and text go to the console.</summary>
        Public Shared Sub Show(text As String, caption As String, buttons As MessageBoxButtons, modal As Boolean)
            Console.WriteLine($"[{caption}] {text}")
        End Sub
    End Class

#Region "DataGridView"

    Public Class DataGridViewCellStyle
        Public Property Alignment As DataGridViewContentAlignment
        Public Property FormatProvider As IFormatProvider
        Public Property Padding As Padding
    End Class

    Public Class DataGridViewCell
        Public Property Value As Object
    End Class

    Public Class DataGridViewRow
        Public ReadOnly Property Cells As New List(Of DataGridViewCell)
        Public Property DefaultCellStyle As New DataGridViewCellStyle
    End Class

    Public Class DataGridViewColumn
        Public Property Index As Integer = -1
        Public Property Name As String
        Public Property HeaderText As String
        Public Property [ReadOnly] As Boolean
        Public Property Resizable As DataGridViewTriState
        Public Property Width As Integer
        Public Property AutoSizeMode As DataGridViewAutoSizeColumnMode
        Public Property DefaultCellStyle As DataGridViewCellStyle
    End Class

    Public Class DataGridViewTextBoxColumn
        Inherits DataGridViewColumn
    End Class

    Public Class DataGridViewColumnCollection
        Inherits List(Of DataGridViewColumn)

        Public Overloads Sub AddRange(columns As DataGridViewColumn())
            For Each c In columns
                ' Only AddRange numbers the columns. A column added with the inherited Add keeps
                ' Index -1, whereas Windows Forms sets Index on every add.
                c.Index = Count
                Add(c)
            Next
        End Sub
    End Class

    Public Class DataGridViewRowCollection
        Inherits List(Of DataGridViewRow)

        ''' <summary>Adds a row holding one cell per given value.</summary>
        Public Overloads Function Add(ParamArray values As Object()) As Integer
            Dim row As New DataGridViewRow
            row.Cells.AddRange(values.Select(Function(v) New DataGridViewCell With {.Value = v}))
            Add(row)
            Return Count - 1
        End Function
    End Class

    Public Class DataGridViewCellEventArgs
        Inherits EventArgs
        Public Sub New(columnIndex As Integer, rowIndex As Integer)
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
        End Sub
        Public ReadOnly Property ColumnIndex As Integer
        Public ReadOnly Property RowIndex As Integer
    End Class

    Public Class DataGridViewCellValidatingEventArgs
        Inherits CancelEventArgs
        Public Sub New(columnIndex As Integer, rowIndex As Integer, formattedValue As Object)
            Me.ColumnIndex = columnIndex
            Me.RowIndex = rowIndex
            Me.FormattedValue = formattedValue
        End Sub
        Public ReadOnly Property ColumnIndex As Integer
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property FormattedValue As Object
    End Class

    Public Class DataGridView
        Inherits Control
        Implements ISupportInitialize

        Public Event CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs)
        Public Event CellEndEdit(sender As Object, e As DataGridViewCellEventArgs)
        Public Property AllowDrag As Boolean
        Public Property ColumnHeadersHeightSizeMode As DataGridViewColumnHeadersHeightSizeMode
        Public Property RowHeadersVisible As Boolean = True
        Public ReadOnly Property RowTemplate As New DataGridViewRow
        Public ReadOnly Property Columns As New DataGridViewColumnCollection
        Public ReadOnly Property Rows As New DataGridViewRowCollection

        Default Public ReadOnly Property Item(columnIndex As Integer, rowIndex As Integer) As DataGridViewCell
            Get
                ' Row first, then column, so a missing cell raises the List index error rather
                ' than a grid-specific one.
                Return Rows(rowIndex).Cells(columnIndex)
            End Get
        End Property

        ''' <summary>
        ''' What the browser sends when a user ends an edit of a cell: CellValidating may refuse the
        ''' value, which then is not kept; otherwise the cell takes it and CellEndEdit follows.
        ''' </summary>
        Public Function EndUserEdit(columnIndex As Integer, rowIndex As Integer, typed As String) As Boolean
            Dim e As New DataGridViewCellValidatingEventArgs(columnIndex, rowIndex, typed)
            RaiseEvent CellValidating(Me, e)
            If e.Cancel Then Return False
            Item(columnIndex, rowIndex).Value = typed
            RaiseEvent CellEndEdit(Me, New DataGridViewCellEventArgs(columnIndex, rowIndex))
            Return True
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

#End Region

End Namespace

Namespace Gizmox.WebGUI.Forms.Style
    ' The renderer's styling, which WarningOnDirty imports; nothing of it is called here.
End Namespace
